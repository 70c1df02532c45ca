' Lists and picks customers from the [客户信息] table. Find_kh builds one SQL query from one of three
' sources: the search control, the category tree, or a condition passed in by a caller. It adds
' the debt-status combo and the three region combos, and limits the rows by employee region unless
' the current user has the all-access flag. The reader goes to the shared grid helper, which fills
' a table, adds the 选取 column and a totals row, and binds DGV. Set_Window_Work_State switches the
' form between single pick, multi pick and a list mode with add and delete. Picked codes and names
' return through Select_kh_2 and Select_khmc_2 with DialogResult OK.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu


Partial Public Class frmkh_Find
    ''' <summary>
    ''' Side menu control, placed into panmenu once during Load.
    ''' </summary>
    Dim UClefttree As New UC_LeftTree
    ''' <summary>
    ''' One helper instance serves every search. Find_kh resets its T_ properties before each fill,
    ''' and the same instance also handles header sorting and renumbering rows after a delete.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV '通用库存查找模块
    ''' <summary>
    ''' Replaced with a new builder at the start of every Find_kh, so no query text carries over
    ''' between searches.
    ''' </summary>
    Dim SqlStr As New Text.StringBuilder
    ''' <summary>
    ''' Replaced on each search, then pointed at DGV.DataSource once binding is done.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Category kind passed to the tree loader and to OC_Get_lb_Son, so the tree and the category
    ''' IN filter use the same kind.
    ''' </summary>
    Dim Item_Type As String = "客户类别"
    ''' <summary>
    ''' Picked customer codes (客户编号 values). Ret_sp fills one element; BtnSelect_kh_2_Click fills
    ''' one element per checked row. The index matches Select_khmc_2.
    ''' </summary>
    Public Select_kh_2() As String
    ''' <summary>
    ''' Picked customer names (客户 values), kept in step with Select_kh_2 by index.
    ''' </summary>
    Public Select_khmc_2() As String
    ''' <summary>
    ''' Totals settings handed to the grid helper: the totals row label goes under 类别, and the three
    ''' listed money columns are summed.
    ''' </summary>
    Dim Sumcol_Text = "类别"
    Dim Sumcol_hjcols() As String = New String() {"总金额", "已收款", "应收款"}
    ''' <summary>
    ''' Remembers which source fed the last search: "sql", "tvlb" or "outform_in_sqlstr". The batch
    ''' category change re-runs Find_kh with this value.
    ''' </summary>
    Dim Cur_Find_Type As String = "sql" ' "tvlb","sql"  查找类型  treeview 单击 , sql结果
    ''' <summary>
    ''' Set by the grid focus events; the digit-key quick pick works only while this is True.
    ''' </summary>
    Dim Dgv_Select_Focust_Flag As Boolean = False

    ''' <summary>
    ''' The 查看客户 permission is checked before anything else. Each import and export menu item is
    ''' then enabled from its own permission check, so users without rights see them disabled.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("查看客户", True, "") Then Me.Close() : Ret_sp()
        Me.从excel文件导入ToolStripMenuItem.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导入客户", False, "")
        Me.从mdb文件导入ToolStripMenuItem.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导入客户", False, "")
        Me.导出为mdb文件ToolStripMenuItem.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导出客户", False, "")
        Me.导出为excel文件ToolStripMenuItem.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导出客户", False, "")
    End Sub

    ''' <summary>
    ''' Returns True for every mode. Find_kh copies DGV.MultiSelect to the visibility of the 选取
    ''' column, so call this before searching or search again afterward. Which pick button is
    ''' visible also decides what double-click and Enter do in BtnSelect_kh_1_Click. Any
    ''' unrecognized mode leaves DGV selection settings as designed and shows add and delete.
    ''' </summary>
    Public Function Set_Window_Work_State(_Work_State_str As String) As Boolean
        Select Case _Work_State_str
            Case "单选"  '窗体用于单选状态（不能使用（列表工作界面）的其他功能）
                BtnAdd.Visible = False
                BtnDel.Visible = False
                DGV.MultiSelect = False
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect   '允许选择整行
                BtnSelect_kh_1.Visible = True
                BtnSelect_kh_2.Visible = False
            Case "多选"
                BtnAdd.Visible = False
                BtnDel.Visible = False
                DGV.MultiSelect = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                BtnSelect_kh_1.Visible = False
                BtnSelect_kh_2.Visible = True
            Case Else
                BtnAdd.Visible = True
                BtnDel.Visible = True
                BtnSelect_kh_1.Visible = False
                BtnSelect_kh_2.Visible = False
                BtnSelect_kh_1.Visible = False
                BtnSelect_kh_2.Visible = False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Fills the category tree, the search control's category list and the three region combos,
    ''' then the debt-status options. The debt combo starts at 所有, which Find_kh treats as no debt
    ''' filter.
    ''' </summary>
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
        UC_find_windows_kh1.CmbLb.fill_data("客户类别", False)
        Fill_PQ_GB(cmbpq_gb, True)
        Fill_PQ_SF(cmbpq_sf, True)
        Fill_PQ_DQ(cmbpq_dq, True)
        UC_find_windows_kh1.lbf1.Visible = True

        ' These texts must match the Case labels in Find_kh exactly; any other text adds no debt
        ' condition.
        cmbqk.Items.Clear()
        cmbqk.Items.Add("所有")
        cmbqk.Items.Add("已结清")
        cmbqk.Items.Add("未结清")
        cmbqk.Items.Add("未结清且超出了欠款上限")
        cmbqk.Text = "所有"
        Load_UCleftTree(UClefttree, panmenu)
    End Sub
    Private Sub DGV_GotFocus(sender As Object, e As EventArgs) Handles DGV.GotFocus
        Dgv_Select_Focust_Flag = True
    End Sub

    Private Sub DGV_LostFocus(sender As Object, e As EventArgs) Handles DGV.LostFocus
        Dgv_Select_Focust_Flag = False
    End Sub
    ''' <summary>
    ''' F1 focuses the search number box whenever the search control is usable. Digits 1 to 9 on
    ''' either keyboard pick row n, but only while the grid has focus.
    ''' </summary>
    Private Sub frmDoc_Find_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim influ_index As Integer = 0
        Select Case e.KeyCode
            Case Is = Windows.Forms.Keys.F1
                If UC_find_windows_kh1.Enabled = True And UC_find_windows_kh1.Visible = True Then UC_find_windows_kh1.Txtbh.Focus()
        End Select
        If Dgv_Select_Focust_Flag = False Then Exit Sub
        Select Case e.KeyCode
            Case Is = Windows.Forms.Keys.D1, Keys.NumPad1
                influ_index = 1
            Case Is = Windows.Forms.Keys.D2, Keys.NumPad2
                influ_index = 2
            Case Is = Windows.Forms.Keys.D3, Keys.NumPad3
                influ_index = 3
            Case Is = Windows.Forms.Keys.D4, Keys.NumPad4
                influ_index = 4
            Case Is = Windows.Forms.Keys.D5, Keys.NumPad5
                influ_index = 5
            Case Is = Windows.Forms.Keys.D6, Keys.NumPad6
                influ_index = 6
            Case Is = Windows.Forms.Keys.D7, Keys.NumPad7
                influ_index = 7
            Case Is = Windows.Forms.Keys.D8, Keys.NumPad8
                influ_index = 8
            Case Is = Windows.Forms.Keys.D9, Keys.NumPad9
                influ_index = 9

        End Select
        If influ_index = 0 Then Exit Sub
        ' Row n is picked only when Rows.Count - 1 is at least n, so the last row can never be
        ' picked this way. With 4 rows, keys 1 to 3 pick rows 0 to 2, and key 4 does nothing.
        If DGV.Rows.Count - 1 < influ_index Then Exit Sub
        DGV.CurrentCell = DGV.Rows(influ_index - 1).Cells(0)
        Ret_sp()
    End Sub
    ''' <summary>
    ''' Every KeyDown the search control raises runs a search from its conditions. Focus moves to
    ''' the grid only when it is bound and has more than one row. Otherwise focus goes back to the
    ''' control's last focused field, and any error doing so is ignored.
    ''' </summary>
    Private Sub UC_find_windows_kh1_KeyDown(sender As Object, e As KeyEventArgs) Handles UC_find_windows_kh1.KeyDown
        Cur_Find_Type = "sql"
        Find_kh(Cur_Find_Type)  '调出表格(窗体右侧)
        If Not (DGV.DataSource Is Nothing) Then
            If DGV.Rows.Count > 1 Then
                DGV.Focus() : Exit Sub
            End If
        End If
        Try
            If Not IsNothing(UC_find_windows_kh1.Cur_Focus_Object) Then
                UC_find_windows_kh1.Cur_Focus_Object.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The layout key Me.Name &amp; "." &amp; DGV.Name matches the one Find_kh gives the helper.
    ''' The dialog's export button follows the 导出客户 permission.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim frmDGV As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "客户信息", "")
        If frmDGV Is Nothing OrElse frmDGV.IsDisposed Then Exit Sub
        frmDGV.btnoutxls.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导出客户", False, "")
        frmDGV.ShowDialog() : frmDGV.Dispose()
    End Sub

    ''' <summary>
    ''' Searches by the selected tree node; with no node selected, no category filter is applied.
    ''' </summary>
    Private Sub TVLB_DoubleClick(sender As Object, e As EventArgs) Handles TVLB.DoubleClick
        Cur_Find_Type = "tvlb"
        Find_kh(Cur_Find_Type)
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Cur_Find_Type = "sql"
        Find_kh(Cur_Find_Type)
    End Sub
    ''' <summary>
    ''' The caller passes a bare condition without the word "where", and it becomes strwhere. When
    ''' the hide flag is set, the search panel, tree and splitter are hidden so the grid fills the
    ''' form. Searches of this type show no progress prompt.
    ''' </summary>
    Public Sub Set_Window_Findsql(ByVal Outform_in_Sqlstr As String, ByVal Find_btn_Hide_Flag As Boolean)
        If Find_btn_Hide_Flag = True Then
            Me.BtnFind.Visible = False
            Me.Pan_find.Visible = False
            Me.PanTv.Visible = False
            Me.Splitter1.Visible = False
            Me.DGV.Left = 0
            Me.DGV.Dock = DockStyle.Fill
        End If
        Cur_Find_Type = "outform_in_sqlstr"
        Find_kh(Cur_Find_Type, Outform_in_Sqlstr)
    End Sub

    ''' <summary>
    ''' Query assembly order: fixed column list, the source condition, the debt condition, the
    ''' region and employee conditions, then the sort. Each later part joins with " and " when a
    ''' where clause already exists and opens " where " otherwise. Any error shows a message;
    ''' Finally still closes the reader, restores the cursor and closes the prompt.
    ''' </summary>
    Sub Find_kh(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim strwhere As String = "", strwhere_In_sql As String = ""
        Dim reader As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            Select Case Find_Type.ToLower
                Case "outform_in_sqlstr"
                    '不显示处理窗体
                Case Else
                    Prompt_Proc_Disp("软件正在处理，请稍等。。。")
                    ' Gives the progress prompt a chance to paint before the query blocks the UI
                    ' thread.
                    Application.DoEvents()
            End Select

            SqlStr = New Text.StringBuilder
            SqlStr.Append("select [客户编号],[客户],[类别], [电话], [手机], [传真],[地址],国别,省份,地区")
            ' 应收款 is computed in the query, not stored; it is also one of the summed totals
            ' columns.
            SqlStr.Append(",[总金额],[已收款],[预收款],[总金额]-[已收款]-[预收款] as [应收款],[货款结算方式],[欠款上限],[欠款期限] ")
            SqlStr.Append(",[邮编],[Email],[http],qq,[开户行1],[帐号1],[开户行2],[帐号2],[税号]")
            SqlStr.Append(",[发货方式],[经营范围],[信用等级], [联系人1], [联系人职务1], [联系人电话1], [联系人手机1], [联系人qq1], [联系人email1], [联系人2], [联系人职务2], [联系人电话2], [联系人手机2], [联系人qq2], [联系人email2], [联系人3], [联系人职务3], [联系人电话3], [联系人手机3], [联系人qq3], [联系人email3]")
            SqlStr.Append(" from [客户信息] ")

            Select Case Find_Type.ToLower
                Case "sql"
                    strwhere = UC_find_windows_kh1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    strwhere = Outform_in_Sqlstr
                Case Else
                    If TVLB.SelectedNode Is Nothing Then
                        strwhere = ""
                    Else
                        ' Category IN list built from the text OC_Get_lb_Son returns for the
                        ' selected node's text under Item_Type.
                        strwhere = " [类别] in (" & OC_Get_lb_Son(TVLB.SelectedNode.Text, Item_Type) & ")"
                    End If
            End Select
            If Not (strwhere = "") Then SqlStr.Append(" where " & strwhere)

            ' 所有 adds nothing. Each other option starts with " and " when strwhere was non-empty,
            ' or " where " otherwise.
            Select Case cmbqk.Text
                Case "所有"
                Case "已结清"
                    ' The debt filters compare [总金额]-[已收款]-[预收款], the same amount shown as 应收款.
                    ' With 1000, 800 and 200, 应收款 shows 0 and the row counts as 已结清.
                    SqlStr.Append(IIf(strwhere <> "", " and ", " where ") & " ([总金额]-[已收款]-[预收款]) = 0")
                Case "未结清"
                    SqlStr.Append(IIf(strwhere <> "", " and ", " where ") & " ([总金额]-[已收款]-[预收款]) <>0 ")
                Case "未结清且超出了欠款上限"
                    ' Example: with 总金额 1000, 已收款 300 and 预收款 0, the balance is 700; a 欠款上限 of 500
                    ' matches, while one of 800 does not.
                    SqlStr.Append(IIf(strwhere <> "", " and ", " where ") & " ([总金额]-[已收款]-[预收款]) > [欠款上限]")
            End Select
            ' Each region part starts with " and ", and embedded single quotes are doubled. An
            ' empty combo or 所有 adds nothing.
            strwhere_In_sql = ""
            If cmbpq_gb.Text <> "" And cmbpq_gb.Text <> "所有" Then strwhere_In_sql = strwhere_In_sql & " and 国别='" & Replace(cmbpq_gb.Text, "'", "''") & "'"
            If cmbpq_sf.Text <> "" And cmbpq_sf.Text <> "所有" Then strwhere_In_sql = strwhere_In_sql & " and 省份='" & Replace(cmbpq_sf.Text, "'", "''") & "'"
            If cmbpq_dq.Text <> "" And cmbpq_dq.Text <> "所有" Then strwhere_In_sql = strwhere_In_sql & " and 地区='" & Replace(cmbpq_dq.Text, "'", "''") & "'"
            ' Without all-access, rows are limited to the 地区 values listed in [员工客户] for the
            ' current 工号, through a subquery.
            If OC_Curr_Gh_Khqx_ALL_Flag = False Then
                Dim Ygkhqx_sql = "select  地区 from [员工客户] where [工号]='" & Replace(OC_Curr_Gh & "", "'", "''") & "'"
                strwhere_In_sql = strwhere_In_sql & " and 地区 in (" & Ygkhqx_sql & ")"
            End If

            ' If the query already has a where clause, the parts are appended as they are.
            ' Otherwise the first four characters " and" are cut and " where " is put in front.
            ' For example, " and 国别='X'" becomes " where  国别='X'".
            If InStr(SqlStr.ToString, " where ") > 0 Then
                SqlStr.Append(strwhere_In_sql)
            Else
                If strwhere_In_sql <> "" Then
                    strwhere_In_sql = strwhere_In_sql.Substring(4, strwhere_In_sql.Length - 4) '去掉最前面的“ and”
                    SqlStr.Append(" where " & strwhere_In_sql)
                End If
            End If
            SqlStr.Append(" order by [客户编号] ")


            ' The reader filled here goes to the helper and is closed in Finally.
            CNmain.RunSql(SqlStr.ToString, reader)

            ' The helper methods run in this order: fill the table from the reader, add the select
            ' column, add the totals row, bind to DGV.
            Dt = New DataTable
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = reader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_Add_Select()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The checkbox column shows only in multi-select mode.
            DGV.Columns("选取").Visible = DGV.MultiSelect

            ' Runs after binding, so it acts on the grid's final columns.
            Set_DGV_YgQx(DGV, Nothing, Nothing)

            Dt = DGV.DataSource
            If DGV.Rows.Count > 0 Then DGV.Focus()
        Catch ex As Exception
            MsgBox("查找客户出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical) : Exit Sub
        Finally
            If Not (IsNothing(reader)) Then reader.Close()
            Me.Cursor = Cursors.Default
            Select Case Find_Type.ToLower
                Case "outform_in_sqlstr"
                    '不显示处理窗体
                Case Else
                    Prompt_Proc_Close()
            End Select
        End Try
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    ''' <summary>
    ''' Shared by the pick button and grid double-click. In either pick mode it returns the current
    ''' row. In list mode, where both pick buttons are hidden, it opens the viewer instead.
    ''' </summary>
    Private Sub BtnSelect_kh_1_Click(sender As Object, e As EventArgs) Handles BtnSelect_kh_1.Click, DGV.DoubleClick
        If BtnSelect_kh_1.Visible = True Or BtnSelect_kh_2.Visible = True Then Ret_sp()
        If BtnSelect_kh_1.Visible = False And BtnSelect_kh_2.Visible = False Then Look_kh()
    End Sub
    Private Sub DGV_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        DgvSelect.DgvSelect.DGV_CellMouseClick(DGV, sender, e)
    End Sub
    ''' <summary>
    ''' Enter behaves like a double-click; Space goes to the shared row-selection handler.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        Select Case e.KeyCode
            Case Is = Windows.Forms.Keys.Enter
                BtnSelect_kh_1_Click(Me, Nothing)
            Case Is = Windows.Forms.Keys.Space
                DgvSelect.DgvSelect.DGV_KeyDown(DGV, sender, e)
        End Select

    End Sub
    ''' <summary>
    ''' Collects checked rows with a non-empty 客户编号. ReDim Preserve grows both arrays from index 0,
    ''' so they hold only this pick. If nothing is checked, a message appears and the arrays and
    ''' DialogResult stay unchanged.
    ''' </summary>
    Private Sub BtnSelect_kh_2_Click(sender As Object, e As EventArgs) Handles BtnSelect_kh_2.Click
        Dim I As Integer = 0
        Dim r_kh As String = ""
        Dim r_khmc As String = ""
        For i1 = 0 To DGV.Rows.Count - 1
            r_kh = DGV.Rows(i1).Cells("客户").Value.ToString
            r_khmc = DGV.Rows(i1).Cells("客户编号").Value.ToString
            If r_khmc <> "" Then
                If DGV.Rows(i1).Cells("选取").Value = True Then
                    ReDim Preserve Select_kh_2(I)
                    ReDim Preserve Select_khmc_2(I)
                    Select_khmc_2(I) = r_kh
                    Select_kh_2(I) = r_khmc
                    I = I + 1
                End If
            End If
        Next i1
        If I = 0 Then
            MsgBox("请先选择表格中的客户！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Single pick: both arrays shrink to one element taken from the current row. Setting
    ''' DialogResult OK closes the form when it is shown modally.
    ''' </summary>
    Private Sub Ret_sp()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的客户！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ReDim Select_kh_2(0)
        ReDim Select_khmc_2(0)
        Select_kh_2(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("客户编号").Value.ToString
        Select_khmc_2(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("客户").Value.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' After confirmation, the checked rows' codes are collected and the rows removed from the
    ''' grid. The codes then go to KH_Del, and the row numbers are rewritten through the helper.
    ''' </summary>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        If MsgBox("您确认要删除这些选中的客户吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim Del_kh_id() As String
        ' An upper bound of -1 gives an empty array, so indexes start from jid = -1.
        ReDim Del_kh_id(-1)
        Dim jid As Integer = -1
        Dim del_flag As Boolean = False

        ' Walks backward from the second-to-last row, so RemoveAt never shifts rows still to be
        ' visited, and the last row is never examined.
        For i2 As Integer = DGV.Rows.Count - 2 To 0 Step -1
            If DGV.Rows(i2).Cells("选取").Value = True Then
                jid = jid + 1
                ReDim Preserve Del_kh_id(jid)
                Del_kh_id(jid) = DGV.Rows(i2).Cells("客户编号").Value.ToString
                DGV.Rows.RemoveAt(i2)
                del_flag = True
            End If
        Next
        ' With no checked row, the current row is deleted instead, as long as it is not the last
        ' row.
        If del_flag = False Then
            If Not DGV.CurrentRow Is Nothing AndAlso DGV.CurrentRow.Index < DGV.Rows.Count - 1 Then
                jid = jid + 1
                ReDim Preserve Del_kh_id(jid)
                Del_kh_id(jid) = DGV.CurrentRow.Cells("客户编号").Value.ToString
                DGV.Rows.Remove(DGV.CurrentRow)
            End If
        End If
        Dim Cls_Kh As New Class_Kh
        Me.Cursor = Cursors.WaitCursor
        Cls_Kh.KH_Del(Del_kh_id)
        CLass_Dgv.OC_Dgv_XH_rewrite()
        Me.Cursor = Cursors.Default
        If del_flag = True Then
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
        Else
            MsgBox("您还没有选中客户，请点击表格选择客户", MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' The tree is reloaded after the add window, so any new category appears.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Dim Cls_Kh = New Class_Kh
        Cls_Kh.OPEN_window_KH_Add()
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
    End Sub
    Private Sub BtnLook_Click(sender As Object, e As EventArgs) Handles BtnLook.Click
        Look_kh()
    End Sub
    ''' <summary>
    ''' Opens the viewer for the current row's code, or with "" when no row is current. Categories
    ''' are reloaded only when the viewer returns True.
    ''' </summary>
    Private Sub Look_kh()
        If DGV.CurrentRow Is Nothing Then
            Dim Cls_Kh = New Class_Kh
            If Cls_Kh.OPEN_window_KH_Look("") Then Re_Read_Khlb()
        Else
            Dim Cls_Kh = New Class_Kh
            If Cls_Kh.OPEN_window_KH_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("客户编号").Value.ToString) Then Re_Read_Khlb()
        End If
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim frmDGV = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        frmDGV.Left = MousePosition.X
        frmDGV.Top = MousePosition.Y
        frmDGV.ShowDialog()
        frmDGV.Dispose()
    End Sub

    Private Sub btntool_Click(sender As Object, e As EventArgs) Handles btntool.Click
        Me.ContextMenuStripChgLB.Show(MousePosition.X, MousePosition.Y)
    End Sub
    ''' <summary>
    ''' Once DgvSelect_row_proc returns True, every row then in DGV gets the category chosen in
    ''' frmselect_lb, one UPDATE per code. The count shown is DGV.Rows.Count. The search then
    ''' re-runs with Cur_Find_Type.
    ''' </summary>
    Private Sub 批量更改类别ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 批量更改类别ToolStripMenuItem.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "客户", "客户编号", True) = False Then Exit Sub    '选取 DGV选定行
        Dim FRMselect As New frmselect_lb
        If Not (FRMselect.Set_Window_Work_State("客户")) Then FRMselect.Dispose() : Exit Sub
        If FRMselect.ShowDialog() = Windows.Forms.DialogResult.Cancel Then FRMselect.Dispose() : Exit Sub
        Dim i As Integer
        For i = 0 To DGV.Rows.Count - 1
            CNmain.RunSql("update 客户信息 set 类别='" & Replace(FRMselect.cmblb.Text, "'", "''") & "' where 客户编号='" & Replace(DGV.Rows(i).Cells("客户编号").Value & "", "'", "''") & "'")
        Next i
        FRMselect.Dispose()

        MsgBox("操作完成！" + vbCrLf + "共有:" & DGV.Rows.Count.ToString & " 个客户被更改", MsgBoxStyle.Information)
        Find_kh(Cur_Find_Type)
    End Sub

    ''' <summary>
    ''' A return of -1 stops before reloading categories.
    ''' </summary>
    Private Sub 从excel文件导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 从excel文件导入ToolStripMenuItem.Click
        Dim Cls_Kh = New Class_Kh
        If Cls_Kh.从文件导入客户("Excel", True) = -1 Then Exit Sub
        Re_Read_Khlb()
    End Sub

    Private Sub 从mdb文件导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 从mdb文件导入ToolStripMenuItem.Click
        Dim Cls_Kh = New Class_Kh
        If Cls_Kh.从文件导入客户("mdb", True) = -1 Then Exit Sub
        Re_Read_Khlb()
    End Sub
    ''' <summary>
    ''' Reloads category values, then refills the combo. The previous combo text is restored only if
    ''' it still exists in SysVal_Khlb_name. The tree is rebuilt and its previous node reselected by
    ''' text.
    ''' </summary>
    Private Sub Re_Read_Khlb()
        SysVal_read("客户类别")
        Dim tmp_select_str = UC_find_windows_kh1.CmbLb.Text
        UC_find_windows_kh1.CmbLb.fill_data("客户类别", False) '读取有关选取条件
        If Check_arr_samp_strval(SysVal_Khlb_name, tmp_select_str) Then UC_find_windows_kh1.CmbLb.Text = tmp_select_str
        If TVLB.SelectedNode Is Nothing Then
            tmp_select_str = ""
        Else
            tmp_select_str = TVLB.SelectedNode.Text
        End If
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
        OC_Treeview_Select_Text(TVLB, tmp_select_str)
    End Sub
    ''' <summary>
    ''' Exports the 客户编号 of every row remaining in DGV after DgvSelect_row_proc.
    ''' </summary>
    Private Sub 导出为mdb文件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出为mdb文件ToolStripMenuItem.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "客户", "客户编号", True) = False Then Exit Sub    '选取 DGV选定行
        Dim v As Integer = -1
        Dim khbhs() As String
        ReDim khbhs(0)

        For i1 = 0 To DGV.Rows.Count - 1
            v = v + 1
            ReDim Preserve khbhs(v)
            khbhs(v) = DGV.Rows(i1).Cells("客户编号").Value
        Next i1
        ' v stays -1 only when the grid has no rows.
        If v = -1 Then
            MessageBox.Show("没有符合条件的客户需要导出！")
            Exit Sub
        End If
        Dim Cls_Kh = New Class_Kh
        Cls_Kh.导出客户到MDB(khbhs, True)

    End Sub

    ''' <summary>
    ''' Excel export goes through the print dialog, whose export button carries the permission
    ''' check.
    ''' </summary>
    Private Sub 导出为excel文件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出为excel文件ToolStripMenuItem.Click
        BtnPrn_Click(Me, Nothing)

    End Sub
    ''' <summary>
    ''' Puts focus in the search control when the form appears; errors are ignored.
    ''' </summary>
    Private Sub frmkh_Find_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If UC_find_windows_kh1.Visible Then UC_find_windows_kh1.Focus() : Exit Sub
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BtnPrnbq_Click(sender As Object, e As EventArgs) Handles BtnPrnbq.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "客户", "客户编号", True) = False Then Exit Sub    '选取 DGV选定行
        ' Prints labels for the grid rows left after DgvSelect_row_proc, using the label file path
        ' in LOC_Str_PrnFile_khbq.
        Prn_bq(DGV, "客户标签", "", False, LOC_Str_PrnFile_khbq)
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If

    End Sub

    ''' <summary>
    ''' The picked node's path runs from the deepest level up. Index 0 goes to the 地区 combo, 1 to 省份
    ''' and 2 to 国别, so a path needs at least three entries. Cancel resets all three to 所有, which
    ''' Find_kh ignores.
    ''' </summary>
    Private Sub btnselect_pq_Click(sender As Object, e As EventArgs) Handles btnselect_pq.Click
        Dim frmKHTree As New frmlb(True)

        If frmKHTree Is Nothing OrElse frmKHTree.IsDisposed Then Exit Sub ':对象不存在或已经被清理
        frmKHTree.Set_Item_Type = "片区"
        frmKHTree.Allow_Edit = False
        If (frmKHTree.ShowDialog() = DialogResult.OK) Then
            If IsNothing(frmKHTree.select_nodes) Then frmKHTree.Dispose() : Exit Sub
            If IsNothing(frmKHTree.select_nodes(0).node_path) Then frmKHTree.Dispose() : Exit Sub
            If frmKHTree.select_nodes(0).node_path.GetUpperBound(0) < 2 Then frmKHTree.Dispose() : Exit Sub
            cmbpq_gb.Text = frmKHTree.select_nodes(0).node_path(2)
            cmbpq_sf.Text = frmKHTree.select_nodes(0).node_path(1)
            cmbpq_dq.Text = frmKHTree.select_nodes(0).node_path(0)
        Else
            cmbpq_gb.Text = "所有"
            cmbpq_sf.Text = "所有"
            cmbpq_dq.Text = "所有"
        End If
        frmKHTree.Dispose()
    End Sub
End Class
