' Lets the user pick a warehouse name for each material row of DGVkcyl and then opens one
' outsourced-processing issue form per distinct warehouse. The warehouse can be set by a combo box
' laid over the grid cell or for many rows at once through a selection dialog. It also flattens
' the TVkcyl tree, depth first, into DT_tvkcyl_prn and shows it in a report grid with outline
' numbering per level. Two pieces of state are shared: cmbLB mirrors the current warehouse cell,
' and DT_tvkcyl_prn must be recreated by btntvkcyl_prn_Click before prn_tvkcyl fills it.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plain value record of one product's descriptive attributes plus a Boolean flag and a decimal
    ''' quantity; being a Structure, assigning it copies all fields.
    ''' </summary>
    Public Structure _CP_Pre_Load
        Public cpbh As String
        Public cpmc As String
        Public ggxh As String
        Public dw As String
        Public lb As String
        Public gys As String
        Public dpzl As Decimal
        Public hjh As String
        Public cd As String
        Public pp As String
        Public cz As String
        Public qtsx As String
        Public fzbh1 As String
        Public fzbh2 As String
        Public zz_flag As Boolean
        Public Xql As Decimal
    End Structure

    ''' <summary>
    ''' On the warehouse column, cmbLB is placed over the cell, preloaded with its text and focused,
    ''' so typing happens in the combo; on any other column it is hidden. Exceptions such as a null
    ''' CurrentCell or Value during grid rebuilds are swallowed.
    ''' </summary>
    Private Sub DGVkcyl_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGVkcyl.CurrentCellChanged

        If DGVkcyl.ReadOnly = True Then Exit Sub
        Try
            If DGVkcyl.Columns(DGVkcyl.CurrentCell.ColumnIndex).Name = "进出仓库名称" Then
                ' With cutOverflow True only the visible part of a partly scrolled cell is
                ' returned, so the overlay shrinks to match.
                Dim cellRectangle As Rectangle = Me.DGVkcyl.GetCellDisplayRectangle(DGVkcyl.CurrentCell.ColumnIndex, DGVkcyl.CurrentCell.RowIndex, True)
                Dim OldStr As String = DGVkcyl.CurrentCell.Value.ToString()
                Me.cmbLB.Text = DGVkcyl.CurrentCell.Value.ToString()
                Me.cmbLB.Location = New Point(cellRectangle.Left, cellRectangle.Top)
                Me.cmbLB.Width = cellRectangle.Width
                Me.cmbLB.Height = cellRectangle.Height
                Me.cmbLB.Visible = True
                Me.cmbLB.Focus()
            Else
                Me.cmbLB.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmbLB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLB.LostFocus
    End Sub

    ''' <summary>
    ''' Every text change, typed or set in code, is written straight into the current row's
    ''' warehouse cell, so the grid follows the combo before validation runs.
    ''' </summary>
    Private Sub cmbLB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLB.TextChanged
        If IsNothing(Me.DGVkcyl.CurrentRow) = False Then Me.DGVkcyl.CurrentRow.Cells.Item("进出仓库名称").Value = Me.cmbLB.Text
    End Sub

    ''' <summary>
    ''' On leaving the warehouse cell, a non-empty value must equal one of cmbLB's items. Otherwise
    ''' the message is shown, the combo is cleared and the edit is cancelled so focus stays. An
    ''' empty value passes.
    ''' </summary>
    Private Sub DGVkcyl_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVkcyl.CellValidating
        If DGVkcyl.ReadOnly = True Then Exit Sub
        Dim Hd_Text As String = Me.DGVkcyl.Columns(e.ColumnIndex).Name.ToString
        Dim OC_Str As String
        If Hd_Text = "进出仓库名称" Then
            OC_Str = OC_DbFiledVal_Ret_StrVal(Me.DGVkcyl.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            If OC_Str <> "" Then
                If Check_CMB_samp_strval(Me.cmbLB, OC_Str) = False Then
                    MessageBox.Show("您录入的仓库不存在")
                    Me.cmbLB.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If

            End If
            ' Copies the combo text back into the cell, so an empty cell takes whatever the combo
            ' currently holds.
            Me.DGVkcyl.CurrentCell.Value = Me.cmbLB.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns -1 (with an optional message) when the grid is missing or empty, otherwise the
    ''' selection dialog's DialogResult as an Integer. Callers read 1 (OK) as all rows and 2
    ''' (Cancel) as stop.
    ''' </summary>
    Private Function Select_gys_Proc(ByVal Prompt_Flag As Boolean) As Integer
        If Me.DGVkcyl.Rows Is Nothing Then
            If Prompt_Flag = True Then MessageBox.Show("请先组装预览!")
            Return -1
        End If

        If Me.DGVkcyl.Rows.Count = 0 Then
            If Prompt_Flag = True Then MessageBox.Show("请先组装预览!")
            Return -1
        End If

        Dim Aa As New Frmselect_window
        Aa.btnall.Text = "所有产品"
        Aa.btnselect.Text = "选中的产品"
        Return Aa.ShowDialog

    End Function
    Private Sub btnset_jc_ckname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnset_jc_ckname.Click
        Dim ReturnValue As Integer
        ReturnValue = Select_gys_Proc(True)
        If ReturnValue = 2 Or ReturnValue = -1 Then Exit Sub
        ' count is both the last used index and the found flag: it stays -1 when nothing matches.
        ' The one-slot initial array is overwritten by the first match. Example: rows 1 and 3
        ' selected, result not 1, gives Row_Array {1,3}.
        Dim count As Integer = -1 '要填充多少行
        Dim Row_Array() As Integer = New Integer(0) {}
        For row1 As Integer = 0 To Me.DGVkcyl.Rows.Count - 1
            If ReturnValue = 1 Or (Me.DGVkcyl.Rows(row1).Selected = True) Then
                count = count + 1
                ReDim Preserve Row_Array(count)
                Row_Array(count) = row1
            End If
        Next
        If count = -1 Then
            MessageBox.Show("没有符合条件的产品需要设置进出仓库名称！")
        Else
            Dim frmselectckd As New frmselect_cmb
            With frmselectckd
                ' The dialog's combo is filled with warehouse names by Fill_Ck; a non-OK close or
                ' blank choice leaves every row unchanged.
                Fill_Ck(.cmbmc, "", False, False)
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                If .cmbmc.Text = "" Then Exit Sub
                For row1 As Integer = 0 To Row_Array.GetUpperBound(0)
                    Me.DGVkcyl.Rows(Row_Array(row1)).Cells("进出仓库名称").Value = .cmbmc.Text
                Next

                ' Setting this text raises cmbLB_TextChanged, which also writes the same name into
                ' the current row.
                Me.cmbLB.Text = .cmbmc.Text
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens the grid settings menu at the cursor, keyed by "formname.gridname". If construction
    ''' already disposed it, nothing happens. After it closes, Check_Qx is reapplied to the grid.
    ''' </summary>
    Private Sub BtnDgvkcylSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvKcylSet.Click
        Dim frm_DGV_Menu As frmDgvMenu
        frm_DGV_Menu = New frmDgvMenu(Me, Me.DGVkcyl, Me.Name & "." & Me.DGVkcyl.Name, Nothing, Nothing)
        If frm_DGV_Menu Is Nothing OrElse frm_DGV_Menu.IsDisposed = True Then
            Exit Sub
        End If
        frm_DGV_Menu.Left = MousePosition.X
        frm_DGV_Menu.Top = MousePosition.Y
        frm_DGV_Menu.ShowDialog()
        frm_DGV_Menu.Dispose()
        Me.Check_Qx(Me.DGVkcyl)
    End Sub

    Private Sub btncreat_wjgckd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_wjgckd.Click
        If Me.DGVkcyl.Rows.Count = 0 Or Me.DGVCP.Rows.Count = 0 Then
            MessageBox.Show("请先进行预览！")
            Exit Sub
        End If

        ' Either save right is enough; only when both are missing does it stop.
        If OC_Check_Ygqx("外加工出库单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工出库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有领料单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        ' First pass: every visible row must have a warehouse, and focus jumps to the first blank
        ' one. Distinct names are kept in first-seen order; names A, B, A give gys_str {A,B} and
        ' gys_count 1.
        Dim gys_str() As String = Nothing
        Dim gys_count As Integer = -1
        Dim Dr As DataGridViewRow
        For Each Dr In Me.DGVkcyl.Rows
            If Dr.Visible = False Then Continue For
            If Dr.Cells("进出仓库名称").Value.ToString = "" Then
                MessageBox.Show("第 " & (Dr.Index + 1).ToString & " 行的进出仓库名称还没有选择！")
                Me.DGVkcyl.CurrentCell = Dr.Cells("进出仓库名称")
                Me.DGVkcyl.Focus()
                Exit Sub
            End If
            If Check_arr_samp_strval(gys_str, Dr.Cells("进出仓库名称").Value.ToString) = False Then
                gys_count = gys_count + 1
                ReDim Preserve gys_str(gys_count)
                gys_str(gys_count) = Dr.Cells("进出仓库名称").Value.ToString
            End If
        Next

        ' Second pass: product numbers in DGVCP whose 数量 is numeric and non-zero form a list of
        ' products excluded from issuing.
        Dim ZZCP_Count As Integer = -1
        ' Starting as an empty array gives GetUpperBound(0) = -1, so the exclusion loop below is
        ' skipped when no product qualifies.
        Dim ZZCP_id() As String = New String() {}
        Dim ZZCP_SL() As Decimal
        For Each Dr In Me.DGVCP.Rows
            If IsNumeric(Dr.Cells("数量").Value) = False Then Continue For


            If CDec(Dr.Cells("数量").Value) = 0 Then Continue For
            ZZCP_Count = ZZCP_Count + 1
            ReDim Preserve ZZCP_id(ZZCP_Count)
            ReDim Preserve ZZCP_SL(ZZCP_Count)
            ZZCP_id(ZZCP_Count) = Dr.Cells("产品编号").Value
            ZZCP_SL(ZZCP_Count) = Dr.Cells("数量").Value
        Next


        Dim CkmcDr As DataGridViewRow
        Dim tmp_DB As New Class_MyInData
        ' One pass per distinct warehouse; here all rows are walked, hidden ones included, and
        ' matched by warehouse name.
        For tmp_ck_r = 0 To gys_count
            Dim ckp_cpbh() As String = Nothing
            Dim ckp_sl() As Decimal = Nothing
            Dim ckp_dj() As Decimal = Nothing
            Dim ckp_zk() As Decimal = Nothing
            Dim ckp_sl_num() As Decimal = Nothing
            Dim sl_Allow As Decimal
            Dim ckp_count As Integer = -1 '要填充多少行
            For Each CkmcDr In Me.DGVkcyl.Rows
                If CkmcDr.Cells("进出仓库名称").Value.ToString = gys_str(tmp_ck_r) Then
                    sl_Allow = 0
                    ' Issued quantity is the smaller of 本次需求 and 组装可用 + 欠缺量. Need 10, usable 6,
                    ' shortage 3 gives 9; usable 8, shortage 5 gives 13 > 10, so 10; a sum of
                    ' exactly 10 also gives 10.
                    If OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("欠缺量").Value) > OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("本次需求").Value) Then sl_Allow = OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("本次需求").Value) Else sl_Allow = OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(CkmcDr.Cells("欠缺量").Value)
                    ' Rows with nothing to issue add no line.
                    If sl_Allow = 0 Then Continue For

                    For tmp11 = 0 To ZZCP_id.GetUpperBound(0)
                        ' A material that is also in the exclusion list jumps past the array
                        ' growth, so it never reaches the issue form.
                        If ZZCP_id(tmp11) = CkmcDr.Cells("产品编号").Value Then GoTo Next_Row
                    Next
                    ckp_count = ckp_count + 1
                    ReDim Preserve ckp_cpbh(ckp_count)
                    ReDim Preserve ckp_sl(ckp_count)
                    ReDim Preserve ckp_dj(ckp_count)
                    ReDim Preserve ckp_sl_num(ckp_count)
                    ReDim Preserve ckp_zk(ckp_count)

                    ' Price, discount and the third numeric array all get the same fixed value
                    ' -987654321; only product number and quantity come from the row.
                    ckp_dj(ckp_count) = -987654321
                    ckp_zk(ckp_count) = -987654321
                    ckp_sl_num(ckp_count) = -987654321
                    ckp_cpbh(ckp_count) = CkmcDr.Cells("产品编号").Value
                    ckp_sl(ckp_count) = sl_Allow
Next_Row:
                End If
            Next
            ' A warehouse whose rows all qualified for nothing opens no form.
            If ckp_count = -1 Then Continue For
            tmp_DB = New Class_MyInData
            tmp_DB.IN_spbh = ckp_cpbh
            tmp_DB.IN_SL = ckp_sl
            ' IN_Rec_num is the upper bound, not the count: three lines give 2.
            tmp_DB.IN_Rec_num = ckp_cpbh.GetUpperBound(0)
            tmp_DB.IN_DJ = ckp_dj
            tmp_DB.IN_ZK = ckp_zk
            tmp_DB.IN_SuiLi = ckp_sl_num
            tmp_DB.IN_Sou_Text = ckp_cpbh


            ' Each warehouse gets its own non-modal form, so several may be open at once. The
            ' warehouse text is set after Show and before the lines are imported from index 0.
            Dim Frm As New frmyw_wjgckd(True)
            Frm.Show()
            Frm.cmbck.Text = gys_str(tmp_ck_r)

            Frm.Dj_TH_Flag = False

            Frm.导入增加行(0, tmp_DB, False)
            Frm.WindowState = FormWindowState.Normal

        Next
    End Sub

    ''' <summary>
    ''' The current DGVCP product number is passed on, or an empty string when there is no current
    ''' row.
    ''' </summary>
    Private Sub Btnsetzzqd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnsetzzqd.Click
        Dim Rec_Id As String
        If Me.DGVCP.CurrentRow Is Nothing Then
            Rec_Id = ""
        Else
            Rec_Id = Me.DGVCP.Rows(Me.DGVCP.CurrentRow.Index).Cells("产品编号").Value.ToString
        End If
        Menu_产品组装关系(Rec_Id)
    End Sub

    Private Sub btncmp_zzcp_kzzs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncmp_zzcp_kzzs.Click
        SP.CMP_CP_KCSL_Allow_ZZSL("")
    End Sub

    Private Sub btntvkcyl_dispitem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntvkcyl_dispitem.Click
        ContextMenuStrip_tvkcyl_dispitem.Show(MousePosition.X, MousePosition.Y)

    End Sub

    ''' <summary>
    ''' One handler for all attribute items: it flips the clicked item's check mark and then passes
    ''' the tree's root nodes to up_tvkcyl_text.
    ''' </summary>
    Private Sub 产品名称ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        产品名称ToolStripMenuItem.Click, 规格型号ToolStripMenuItem.Click, 单位ToolStripMenuItem.Click, _
        库存ToolStripMenuItem.Click, 组装率ToolStripMenuItem.Click, 需求ToolStripMenuItem.Click, 欠缺ToolStripMenuItem.Click, 类别ToolStripMenuItem.Click, _
        供应商ToolStripMenuItem.Click, 单品重量ToolStripMenuItem.Click, 货架号ToolStripMenuItem.Click, 产地ToolStripMenuItem.Click, _
        品牌ToolStripMenuItem.Click, 材质ToolStripMenuItem.Click, 其它属性ToolStripMenuItem.Click, 辅助编号1ToolStripMenuItem.Click, _
        辅助编号2ToolStripMenuItem.Click
        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        up_tvkcyl_text(Me.TVkcyl.Nodes)
    End Sub

    ''' <summary>
    ''' Recreates the print table each time, fills it from the tree, binds it to a new report grid
    ''' and then rewrites the numbering columns in the grid.
    ''' </summary>
    Private Sub btntvkcyl_prn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btntvkcyl_prn.Click
        DT_tvkcyl_prn = New DataTable
        DT_tvkcyl_prn.Columns.Add("序号", GetType(Integer))
        DT_tvkcyl_prn.Columns.Add("序号2", GetType(String))
        DT_tvkcyl_prn.Columns.Add("序号3", GetType(String))
        DT_tvkcyl_prn.Columns.Add("级别", GetType(Integer))
        DT_tvkcyl_prn.Columns.Add("产品", GetType(String))
        prn_tvkcyl(Me.TVkcyl.Nodes)

        Dim Frmtmp As New frmprn_report_dgv
        Frmtmp.Show()
        Frmtmp.DGV.DataSource = DT_tvkcyl_prn
        Frmtmp.DGV.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Frmtmp.DGV.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
        Frmtmp.DGV.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Frmtmp.DGV.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        Const aNodeid As Integer = 1
        ' Outline numbering in 序号2. The first row is 1; same level as the previous row adds 1; a
        ' deeper level restarts at 1. A shallower level continues from the nearest earlier row at
        ' that level, or 1 if none. Levels 0,1,1,0 give 1,1,2,2.
        For N1 = 0 To Frmtmp.DGV.Rows.Count - 1
            Dim tmp11 As Integer = Frmtmp.DGV.Rows(N1).Cells("级别").Value
            Dim tmp_I As Integer = 0
            If N1 = 0 Then
                tmp_I = 1
            Else
                Dim tmp_Prev As Integer = N1 - 1
                Dim tmp_Level_Val As Integer = Frmtmp.DGV.Rows(tmp_Prev).Cells("级别").Value
                ' Reads back the number written in an earlier iteration; the column is
                ' String-typed, so it is converted to an integer.
                Dim tmp_ID_Column_Value As Integer = OC_DbFiledVal_Ret_IntegetVal(Frmtmp.DGV.Rows(tmp_Prev).Cells("序号2").Value)
                If tmp_Level_Val = tmp11 Then
                    tmp_I = tmp_ID_Column_Value + 1
                ElseIf tmp_Level_Val < tmp11 Then
                    tmp_I = 1
                Else
                    For A1 = N1 - 1 To 0 Step -1
                        If Frmtmp.DGV.Rows(A1).Cells("级别").Value = tmp11 Then
                            tmp_I = OC_DbFiledVal_Ret_IntegetVal(Frmtmp.DGV.Rows(A1).Cells("序号2").Value)
                            Exit For
                        End If
                    Next
                    tmp_I = tmp_I + 1
                End If
            End If

            Frmtmp.DGV.Rows(N1).Cells("序号2").Value = tmp_I

        Next
        ' Runs after all numbering. 序号3 gets a "|" guide prefix for levels 0 to 5 (none above 5)
        ' plus the number, and 序号2 gets two spaces per level. Level 2 number 3 becomes "    3".
        For Nn As Integer = 0 To Frmtmp.DGV.Rows.Count - 1
            Dim tmp_Sour1 As String = ""
            Dim tmp_Sour2 As String = ""
            Dim tmp11 As Integer = Frmtmp.DGV.Rows(Nn).Cells("级别").Value
            Select Case tmp11
                Case 0
                    tmp_Sour1 = Space(1)

                Case 1
                    tmp_Sour1 = Space(1) & "|" & Space(2)
                Case 2
                    tmp_Sour1 = Space(1) & "|" & Space(2) & "|" & Space(2)
                Case 3
                    tmp_Sour1 = Space(1) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2)
                Case 4
                    tmp_Sour1 = Space(1) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2)
                Case 5
                    tmp_Sour1 = Space(1) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2) & "|" & Space(2)
            End Select
            Frmtmp.DGV.Rows(Nn).Cells("序号3").Value = tmp_Sour1 & Frmtmp.DGV.Rows(Nn).Cells("序号2").Value
            Frmtmp.DGV.Rows(Nn).Cells("序号2").Value = Space(tmp11 * 2) & Frmtmp.DGV.Rows(Nn).Cells("序号2").Value
        Next
        ' Both helper columns are removed from the grid only, after their last use; the bound
        ' DataTable keeps them.
        Frmtmp.DGV.Columns.RemoveAt(Frmtmp.DGV.Columns.Item("级别").Index)
        Frmtmp.DGV.Columns.RemoveAt(Frmtmp.DGV.Columns.Item("序号3").Index)
    End Sub

    ''' <summary>
    ''' Preorder recursion: each node is appended before its children. 序号 is the running row count
    ''' plus one, and the text is indented four spaces per level; root A with child B, then root C,
    ''' gives 1, 2, 3 in that order. DT_tvkcyl_prn must already exist with these columns, and
    ''' exceptions end the walk silently.
    ''' </summary>
    Sub prn_tvkcyl(ByVal nds As TreeNodeCollection)
        Dim Myread_tmp As OleDbDataReader = Nothing
        Try

            For Each N1 As TreeNode In nds
                Dim DR_tmp As DataRow = DT_tvkcyl_prn.NewRow
                DR_tmp.Item("序号") = DT_tvkcyl_prn.Rows.Count + 1
                DR_tmp.Item("级别") = N1.Level
                Dim tmp_Text As String = N1.Text
                DR_tmp.Item("产品") = Space(N1.Level * 4) & tmp_Text
                DT_tvkcyl_prn.Rows.Add(DR_tmp)
                prn_tvkcyl(N1.Nodes)

            Next
            Exit Sub
        Catch ex As Exception
        Finally
            If IsNothing(Myread_tmp) = False Then Myread_tmp.Close()

        End Try

    End Sub
End Class
