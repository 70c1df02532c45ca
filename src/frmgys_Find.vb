' Looks up suppliers and, depending on the mode set by the caller, lets the user browse them or
' pick one or several. Find_gys builds a SELECT over [供应商信息] from one of three condition sources:
' the search control, the double-clicked category node, or a condition handed in through
' Set_Window_Findsql. It then adds the settlement-state and per-employee category filters and
' fills DGV through the shared Class_SQLRD_DT_DGV helper. In the pick modes set by
' Set_Window_Work_State, the chosen numbers and names go into Select_gys_2 and Select_gysmc_2 and
' DialogResult becomes OK, so a caller reads them after ShowDialog. Cur_Find_Type keeps the last
' condition source so later refreshes repeat it.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel.TypeDescriptor
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MainWindow_Menu
Imports lanrinia.DgvSelect
Public Class frmgys_Find

    Dim UClefttree As New UC_LeftTree

    ''' <summary>
    ''' One helper instance serves the whole form: Find_gys reconfigures it on every search, and the
    ''' header-click sort and the row renumbering after a delete reuse that configuration.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New System.Text.StringBuilder
    Dim Dt As New DataTable

    ''' <summary>
    ''' Category kind passed both to the tree loader and to OC_Get_lb_Son when a tree node becomes a
    ''' filter.
    ''' </summary>
    Public Item_Type As String = "供应商类别"

    ''' <summary>
    ''' Output arrays for the calling form, kept parallel: index i of Select_gys_2 is the supplier
    ''' number whose name is at index i of Select_gysmc_2.
    ''' </summary>
    Public Select_gys_2() As String
    Public Select_gysmc_2() As String

    ''' <summary>
    ''' Handed to the helper for the row built by OC_DT_Add_SumRow; the three listed columns are the
    ''' money columns of the query, with 应付款 being the computed alias.
    ''' </summary>
    Dim Sumcol_Text = "类别"
    Dim Sumcol_hjcols() As String = {"总金额", "已付款", "应付款"}

    ''' <summary>
    ''' Holds "sql", "tvlb" or "outform_in_sqlstr"; Find_gys lower-cases it before matching, and any
    ''' value other than the first and last falls into the tree-node branch.
    ''' </summary>
    Dim Cur_Find_Type As String = "sql"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        If Not OC_Check_Ygqx("查看供应商", True, "") Then
            Me.Close()
        Else
            从excel文件导入ToolStripMenuItem.Enabled = OC_Check_Ygqx("导入供应商", False, "")
            从mdb文件导入ToolStripMenuItem.Enabled = OC_Check_Ygqx("导入供应商", False, "")
            导出为mdb文件ToolStripMenuItem.Enabled = OC_Check_Ygqx("导出供应商", False, "")
            导出为excel文件ToolStripMenuItem.Enabled = OC_Check_Ygqx("导出供应商", False, "")
        End If
    End Sub

    ''' <summary>
    ''' "单选" and "多选" are pick modes that hide add and delete and set full-row selection; any other
    ''' text gives browse mode. Always returns True. Call it before any search, because Find_gys
    ''' shows the 选取 checkbox column only when DGV.MultiSelect is True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean


        Select Case _Work_State_str
            Case "单选"
                BtnAdd.Visible = False
                BtnDel.Visible = False

                DGV.MultiSelect = False
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                BtnSelect_gys_1.Visible = True
                BtnSelect_gys_2.Visible = False
            Case "多选"
                BtnAdd.Visible = False
                BtnDel.Visible = False

                DGV.MultiSelect = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                BtnSelect_gys_1.Visible = False
                BtnSelect_gys_2.Visible = True
            ' Browse mode leaves DGV's MultiSelect and SelectionMode as they were, so the 选取
            ' column follows whatever the grid already had.
            Case Else
                BtnAdd.Visible = True
                BtnDel.Visible = True
                BtnSelect_gys_1.Visible = False
                BtnSelect_gys_2.Visible = False

                BtnSelect_gys_1.Visible = False
                BtnSelect_gys_2.Visible = False
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Fills the category tree and the search control's category list. It sets the settlement
    ''' filter to "所有", which Find_gys treats as no settlement condition.
    ''' </summary>
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
        UC_find_windows_gys1.CmbLb.fill_data("供应商类别", False)
        UC_find_windows_gys1.lbf1.Visible = True

        cmbqk.Items.Clear()
        cmbqk.Items.Add("所有")
        cmbqk.Items.Add("已结清")
        cmbqk.Items.Add("未结清")
        cmbqk.Text = "所有"

        Load_UCleftTree(UClefttree, panmenu)

    End Sub
    ''' <summary>
    ''' Tracks grid focus so the form-level digit shortcuts pick rows only while the grid is
    ''' focused.
    ''' </summary>
    Dim Dgv_Select_Focust_Flag As Boolean = False
    Private Sub DGV_GotFocus(sender As Object, e As System.EventArgs) Handles DGV.GotFocus

        Dgv_Select_Focust_Flag = True
    End Sub

    Private Sub DGV_LostFocus(sender As Object, e As System.EventArgs) Handles DGV.LostFocus

        Dgv_Select_Focust_Flag = False
    End Sub
    ''' <summary>
    ''' F1 jumps to the search control's number box. Digits 1 to 9 (main row or keypad) pick the nth
    ''' grid row and return it at once through Ret_sp.
    ''' </summary>
    Private Sub frmDoc_Find_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Dim n As Integer = 0
        Select Case e.KeyCode
            Case Keys.F1
                If UC_find_windows_gys1.Enabled And UC_find_windows_gys1.Visible Then
                    UC_find_windows_gys1.Txtbh.Focus()
                End If
                Exit Sub
            Case Keys.D1, Keys.NumPad1
                n = 1
            Case Keys.D2, Keys.NumPad2
                n = 2
            Case Keys.D3, Keys.NumPad3
                n = 3
            Case Keys.D4, Keys.NumPad4
                n = 4
            Case Keys.D5, Keys.NumPad5
                n = 5
            Case Keys.D6, Keys.NumPad6
                n = 6
            Case Keys.D7, Keys.NumPad7
                n = 7
            Case Keys.D8, Keys.NumPad8
                n = 8
            Case Keys.D9, Keys.NumPad9
                n = 9
        End Select


        If Not Me.Dgv_Select_Focust_Flag Then Exit Sub


        If n = 0 Then Exit Sub
        ' The last grid row is never counted as a supplier, the same as in BtnDel_Click. With 3
        ' suppliers plus that row, Count - 1 = 3, so pressing 4 does nothing and pressing 3
        ' selects Rows(2).
        If Me.DGV.Rows.Count - 1 < n Then Exit Sub

        ' Ret_sp reads CurrentRow, so moving CurrentCell first makes the pressed row the one
        ' returned.
        Me.DGV.CurrentCell = Me.DGV.Rows(n - 1).Cells(0)
        Call Ret_sp()

    End Sub

    ''' <summary>
    ''' Runs a condition search. If the grid shows more than one row, meaning at least one supplier
    ''' beyond the last row, focus moves to the grid. Otherwise focus goes back to the search field
    ''' last used, and any failure there is ignored.
    ''' </summary>
    Private Sub UC_find_windows_gys1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles UC_find_windows_gys1.KeyDown
        Cur_Find_Type = "sql"

        Call Find_gys(Cur_Find_Type)
        If Me.DGV.DataSource IsNot Nothing Then
            If Me.DGV.Rows.Count > 1 Then
                Me.DGV.Focus()
                Exit Sub
            End If
        End If


        Try
            If Not IsNothing(UC_find_windows_gys1.Cur_Focus_Object) Then
                UC_find_windows_gys1.Cur_Focus_Object.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The grid and a key built from the form and grid names are handed to the print form. The
        ' export permission decides whether its Excel button is usable.
        Dim frmobj As frmprndgv = New frmprndgv(DGV, Me.Name & "." & DGV.Name, "供应商信息", "")

        If frmobj Is Nothing OrElse frmobj.IsDisposed Then Exit Sub

        frmobj.btnoutxls.Enabled = OC_Check_Ygqx("导出供应商", False, "")
        frmobj.ShowDialog()
        frmobj.Dispose()
    End Sub

    Private Sub TVLB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TVLB.DoubleClick
        Cur_Find_Type = "tvlb"
        Find_gys(Cur_Find_Type)
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Cur_Find_Type = "sql"
        Find_gys(Cur_Find_Type)
    End Sub
    ''' <summary>
    ''' Entry point for calling forms: the condition is a WHERE body without the keyword. With the
    ''' hide flag set, the search panel and tree are hidden and the grid fills the form. The search
    ''' runs immediately and skips the progress prompt.
    ''' </summary>
    Public Sub Set_Window_Findsql(ByVal Outform_in_Sqlstr As String, ByVal Find_btn_Hide_Flag As Boolean)

        If Find_btn_Hide_Flag Then
            BtnFind.Visible = False
            Pan_find.Visible = False

            PanTv.Visible = False
            Splitter1.Visible = False

            DGV.Left = 0
            DGV.Dock = DockStyle.Fill

        End If
        Cur_Find_Type = "outform_in_sqlstr"
        Call Find_gys(Cur_Find_Type, Outform_in_Sqlstr)

    End Sub
    ''' <summary>
    ''' Builds the query, then reads it into a new DataTable through CLass_Dgv and binds it to DGV.
    ''' The progress prompt opened here for interactive searches is closed in Finally, and the
    ''' reader is closed there on every path.
    ''' </summary>
    Private Sub Find_gys(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sql_In_str As String = ""
        Dim rd As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Select Case Find_Type.ToLower
                Case "outform_in_sqlstr"
                Case Else
                    Prompt_Proc_Disp("软件正在处理，请稍等。。。")
                    Application.DoEvents()
            End Select

            SqlStr = New StringBuilder
            SqlStr.Append("select [供应商编号],[供应商],[类别], [电话], [手机], [传真],[地址]")
            ' 应付款 is derived, not stored: 总金额 1000, 已付款 600 and 预付款 100 give 300.
            SqlStr.Append(",[总金额],[已付款],[预付款],[总金额]-[已付款]-[预付款] as [应付款],[货款结算方式],[付款期限] ")
            SqlStr.Append(",[邮编],[Email],[http],qq,[开户行1],[帐号1],[开户行2],[帐号2],[税号]")
            SqlStr.Append(",[发货方式],[经营范围],[信用等级], [联系人1], [联系人职务1], [联系人电话1], [联系人手机1], [联系人qq1], [联系人email1], [联系人2], [联系人职务2], [联系人电话2], [联系人手机2], [联系人qq2], [联系人email2], [联系人3], [联系人职务3], [联系人电话3], [联系人手机3], [联系人qq3], [联系人email3]")
            SqlStr.Append(" from [供应商信息] ")
            Select Case Find_Type.ToLower
                Case "sql"
                    Sql_In_str = UC_find_windows_gys1.Get_SQLstr
                Case "outform_in_sqlstr"
                    Sql_In_str = Outform_in_Sqlstr
                Case Else
                    If TVLB.SelectedNode Is Nothing Then
                        Sql_In_str = ""
                    Else
                        ' OC_Get_lb_Son supplies the IN list for the selected category, so that
                        ' node and the categories it returns are all matched.
                        Sql_In_str = " [类别] in (" & OC_Get_lb_Son(TVLB.SelectedNode.Text, Item_Type) & ")"
                    End If

            End Select

            ' An empty condition writes no WHERE clause, so every supplier passes this stage.
            If Sql_In_str <> "" Then
                SqlStr.Append(" where " & Sql_In_str)
            End If

            Select Case cmbqk.Text
                Case "所有"
                Case "已结清"
                    ' The settled filters compare 总金额 - 已付款 - 预付款, the amount shown as 应付款. The
                    ' joiner is " and " only when a where clause was already written.
                    SqlStr.Append(IIf(Sql_In_str <> "", " and ", " where ") & " ([总金额]-[已付款]-[预付款]) = 0")
                Case "未结清"
                    SqlStr.Append(IIf(Sql_In_str <> "", " and ", " where ") & " ([总金额]-[已付款]-[预付款]) <>0 ")
            End Select

            '添加判断语句
            If OC_Curr_Gh_Khqx_ALL_Flag = False Then
                Dim MySql_val As String = "select  类别 from [员工供应商] where [工号]='" & Replace(OC_Curr_Gh, "'", "''") & "'"
                ' Looks for " where " in the text built so far, which is present if either the
                ' condition or the settlement filter wrote one.
                If SqlStr.ToString.IndexOf(" where ") < 0 Then
                    SqlStr.Append(" where ")
                Else
                    SqlStr.Append(" and ")
                End If
                SqlStr.Append(" 类别 in (" & MySql_val & ")")
            End If

            SqlStr.Append(" order by [供应商编号] ")


            Call CNmain.RunSql(SqlStr.ToString, rd)


            ' A new DataTable is created on each search, and the reader, table and grid are handed
            ' to the helper before the fill calls.
            Dt = New DataTable
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = rd
            CLass_Dgv.T_Dgv = Me.DGV

            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name

            ' Order matters: fill the table from the reader, add the 选取 column, append the total
            ' row, then bind. The next line needs 选取 to exist in the grid.
            CLass_Dgv.OC_SQLreader_fill_DT()

            CLass_Dgv.OC_Dt_Add_Select()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Me.DGV.Columns("选取").Visible = Me.DGV.MultiSelect
            Call Check_Qx()

            If DGV.Rows.Count > 0 Then DGV.Focus()
        Catch ex As Exception
            ' On failure only a message is shown; Finally still closes the reader, resets the
            ' cursor and closes the prompt.
            MsgBox("查找供应商出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Select Case Find_Type.ToLower
                Case "outform_in_sqlstr"
                Case Else
                    Prompt_Proc_Close()
            End Select
        End Try


    End Sub
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, Nothing, Nothing)
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick

        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)

    End Sub

    ''' <summary>
    ''' Shared by the select button and grid double-click. In either pick mode it returns the
    ''' current row, since the multi-pick checkboxes are handled by BtnSelect_gys_2; in browse mode
    ''' it opens the detail view.
    ''' </summary>
    Private Sub BtnSelect_gys_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_gys_1.Click, DGV.DoubleClick
        If BtnSelect_gys_1.Visible Or BtnSelect_gys_2.Visible Then Call Ret_sp()
        If Not BtnSelect_gys_1.Visible And Not BtnSelect_gys_2.Visible Then Call Look_Gys()

    End Sub

    Private Sub DGV_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        DgvSelect.DgvSelect.DGV_CellMouseClick(DGV, sender, e)
    End Sub
    ''' <summary>
    ''' Enter behaves like a double-click, and Space is passed to DgvSelect to toggle the row's
    ''' checkbox.
    ''' </summary>
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                BtnSelect_gys_1_Click(Me, Nothing)
                Exit Sub
            Case Keys.Space
                DgvSelect.DgvSelect.DGV_KeyDown(DGV, sender, e)
        End Select
    End Sub
    ''' <summary>
    ''' Collects every checked row with a non-empty number, growing both output arrays together.
    ''' With nothing checked it shows a message and leaves DialogResult unchanged, so the form stays
    ''' open.
    ''' </summary>
    Private Sub BtnSelect_gys_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_gys_2.Click
        Dim I As Integer = 0, MC As String = "", BH As String = ""

        '形成新表
        For J = 0 To DGV.Rows.Count - 1
            MC = DGV.Rows(J).Cells("供应商").Value.ToString
            BH = DGV.Rows(J).Cells("供应商编号").Value.ToString
            If BH <> "" Then
                ' Rows whose 选取 value is not True, including unset ones, are skipped.
                If DGV.Rows(J).Cells("选取").Value = True Then

                    ReDim Preserve Select_gys_2(I)
                    ReDim Preserve Select_gysmc_2(I)

                    Select_gysmc_2(I) = MC
                    Select_gys_2(I) = BH
                    I = I + 1
                End If
            End If
        Next

        If I = 0 Then
            MsgBox("请先选择表格中的供应商！", MsgBoxStyle.Information)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub
    ''' <summary>
    ''' Single pick: both arrays are resized to one element holding the current row's number and
    ''' name.
    ''' </summary>
    Private Sub Ret_sp()
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的供应商！", MsgBoxStyle.Information)
        Else
            ReDim Select_gys_2(0)
            ReDim Select_gysmc_2(0)

            Select_gys_2(0) = DGV.Rows(Me.DGV.CurrentRow.Index).Cells("供应商编号").Value.ToString
            Select_gysmc_2(0) = DGV.Rows(Me.DGV.CurrentRow.Index).Cells("供应商").Value.ToString

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        If MsgBox("您确认要删除这些选中的供应商吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim iY As Integer = -1, arrStr() As String = {}
        Dim FlagSelect As Boolean = False

        ' Walks from the second-to-last row upward, so each RemoveAt leaves the indexes still to
        ' be visited unchanged, and the last row is never deleted.
        For I = Me.DGV.Rows.Count - 2 To 0 Step -1
            If Me.DGV.Rows(I).Cells("选取").Value = True Then

                iY += 1
                ReDim Preserve arrStr(iY)

                arrStr(iY) = Me.DGV.Rows(I).Cells("供应商编号").Value.ToString
                DGV.Rows.RemoveAt(I)
                FlagSelect = True
            End If
        Next


        ' If nothing is checked, the current row is deleted instead, provided it is not the last
        ' row.
        If Not FlagSelect Then
            If Me.DGV.CurrentRow IsNot Nothing AndAlso Me.DGV.CurrentRow.Index < Me.DGV.Rows.Count - 1 Then
                iY += 1
                ReDim Preserve arrStr(iY)

                arrStr(iY) = Me.DGV.CurrentRow.Cells("供应商编号").Value.ToString
                Me.DGV.Rows.Remove(DGV.CurrentRow)
            End If
        End If


        Dim obj As New Class_GYS

        Me.Cursor = Cursors.WaitCursor
        ' The database delete runs after the grid rows are removed, and the row numbers are then
        ' rewritten to close the gaps.
        obj.Gys_Del(arrStr)
        CLass_Dgv.OC_Dgv_XH_rewrite()
        Me.Cursor = Cursors.Default
        If FlagSelect Then
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
        Else
            MsgBox("您还没有选中供应商，请点击表格选择供应商", MsgBoxStyle.OkOnly)

        End If

    End Sub
    Private Sub BtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdd.Click

        Dim obj As New Class_GYS
        ' The tree is reloaded afterwards so that categories introduced by the new supplier
        ' appear.
        obj.OPEN_window_GYS_Add()

        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)

    End Sub
    Private Sub BtnLook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook.Click
        Look_Gys()
    End Sub
    ''' <summary>
    ''' With no current row the view window opens with an empty number. When it returns True, the
    ''' category lists are reloaded.
    ''' </summary>
    Private Sub Look_Gys()
        If Me.DGV.CurrentRow Is Nothing Then
            Dim obj As New Class_GYS
            If obj.OPEN_window_GYS_Look("") Then Re_Read_gyslb()

        Else
            Dim obj As New Class_GYS
            If obj.OPEN_window_GYS_Look(DGV.Rows(Me.DGV.CurrentRow.Index).Cells("供应商编号").Value.ToString) Then Re_Read_gyslb()

        End If

    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim frmobj As frmDgvMenu
        frmobj = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        frmobj.Left = MousePosition.X
        frmobj.Top = MousePosition.Y
        frmobj.ShowDialog()
        frmobj.Dispose()

    End Sub


    Private Sub btntool_Click(sender As Object, e As EventArgs) Handles btntool.Click
        Me.ContextMenuStripChgLB.Show(MousePosition.X, MousePosition.Y)


    End Sub


    ''' <summary>
    ''' Stops if DgvSelect_row_proc returns False or the category dialog is cancelled. Then every
    ''' row left in DGV is updated one UPDATE at a time, and the count reported is DGV.Rows.Count.
    ''' </summary>
    Private Sub 批量更改类别ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 批量更改类别ToolStripMenuItem.Click
        If Not DgvSelect_row_proc(DGV, "供应商", "供应商编号", True) Then Exit Sub

        Dim frmobj As New frmselect_lb
        If Not frmobj.Set_Window_Work_State("供应商") Then
            frmobj.Dispose()
            Exit Sub
        End If
        If frmobj.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        '形成新表

        For J = 0 To DGV.Rows.Count - 1
            ' Value & "" turns an empty cell into text, and quotes are doubled in both the
            ' category and the number.
            CNmain.RunSql("update 供应商信息 set 类别='" & Replace(frmobj.cmblb.Text, "'", "''") & "' where 供应商编号='" & Replace(DGV.Rows(J).Cells("供应商编号").Value & "", "'", "''") & "'")
        Next

        MsgBox("操作完成！" & vbCrLf & "共有:" & DGV.Rows.Count.ToString & " 个供应商被更改", MsgBoxStyle.Information)

        ' Repeats the last search source to refresh the grid after the update.
        Call Find_gys(Cur_Find_Type)

    End Sub

    Private Sub 从excel文件导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 从excel文件导入ToolStripMenuItem.Click
        Dim Class_GYSobj As New Class_GYS


        ' Any result other than -1 refreshes the category lists.
        If Class_GYSobj.从文件导入供应商("Excel", True) <> -1 Then
            Re_Read_gyslb()
        End If
    End Sub
    Private Sub 从mdb文件导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 从mdb文件导入ToolStripMenuItem.Click
        Dim Class_GYSobj As New Class_GYS


        If Class_GYSobj.从文件导入供应商("mdb", True) <> -1 Then
            Re_Read_gyslb()
        End If
    End Sub
    ''' <summary>
    ''' Reloads categories while keeping the user's place: the combo keeps its previous text if that
    ''' name is still in SysVal_Gyslb_name, and the tree reselects the node with the old text.
    ''' </summary>
    Private Sub Re_Read_gyslb()

        SysVal_read("供应商类别")
        Dim SelectLbname As String = UC_find_windows_gys1.CmbLb.Text

        UC_find_windows_gys1.CmbLb.fill_data("供应商类别", False)

        If Check_arr_samp_strval(SysVal_Gyslb_name, SelectLbname) Then
            UC_find_windows_gys1.CmbLb.Text = SelectLbname
        End If

        Dim sm As String
        If TVLB.SelectedNode Is Nothing Then
            sm = ""
        Else
            sm = TVLB.SelectedNode.Text
        End If
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
        OC_Treeview_Select_Text(TVLB, sm)
    End Sub
    Private Sub 导出为mdb文件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出为mdb文件ToolStripMenuItem.Click
        If Not DgvSelect_row_proc(DGV, "供应商", "供应商编号", True) Then Exit Sub

        Dim iY As Integer = -1, arrStr(0) As String


        ' Gathers the 供应商编号 of every row in DGV; the empty check below fires only when the grid
        ' has no rows.
        For I = 0 To Me.DGV.Rows.Count - 1
            iY += 1
            ReDim Preserve arrStr(iY)

            arrStr(iY) = DGV.Rows(I).Cells("供应商编号").Value
        Next
        If iY = -1 Then
            MessageBox.Show("没有符合条件的供应商需要导出！")
            Exit Sub
        End If


        Dim Class_GYSobj As New Class_GYS
        Class_GYSobj.导出供应商到MDB(arrStr, True)


    End Sub
    Private Sub 导出为excel文件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出为excel文件ToolStripMenuItem.Click
        ' Excel export goes through the print form, whose export button carries the permission
        ' check.
        BtnPrn_Click(Me, Nothing)
    End Sub
    Private Sub frmgys_Find_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            ' Focuses the search control once the form is shown, ignoring any failure.
            If UC_find_windows_gys1.Visible Then UC_find_windows_gys1.Focus()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub DGV_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-clicks on the grid are passed to proc_dgv_mouse_right together with the mouse
            ' position.
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

End Class
