' Row arithmetic and menu and button handlers for the 生产入库单 form. Re_Cmp_RowVal recalculates one
' row of DGV from its quantity, weight and price cells. Every handler that changes quantities
' calls it for each row and then calls Re_Cmp_HjVal, so totals are rebuilt only after all rows are
' current. The other handlers move between neighbouring documents, import product lines at the
' selected row, or refresh stock and batch dates when the warehouse changes.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu

Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False, after showing the exception message, when any step throws. A row whose 产品编号
    ''' cell holds Nothing throws on ToString and so ends up here.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Spbh As String = ""
        Dim Sl As Decimal = 0, Sl2 As Decimal = 0
        Dim Dj As Decimal = 0, Je As Decimal = 0
        Dim DW_dj As Decimal
        Try
            Spbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            Sl = 0
            ' A cell that is not numeric counts as 0. So a blank 数量 gives 0 for both subtotals
            ' instead of an error.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                Sl = CDec(DGV.Rows(R).Cells("数量").Value.ToString)
            End If
            Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Sl2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)
            End If
            Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Dj = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If
            DW_dj = 0
            If IsNumeric(DGV.Rows(R).Cells("入库单价").Value.ToString) = True Then
                DW_dj = CDec(DGV.Rows(R).Cells("入库单价").Value.ToString)
            End If
            ' The price is formatted with OC_format_Num, parsed back and written to the cell. Both
            ' the cell and the later 入库金额 then use that precision.
            DW_dj = 0
            If IsNumeric(DGV.Rows(R).Cells("入库单价").Value.ToString) = True Then
                Dim OBJ_CMP As Decimal
                OBJ_CMP = CDec(DGV.Rows(R).Cells("入库单价").Value.ToString)
                DW_dj = CDec(OBJ_CMP.ToString(OC_format_Num))
                DGV.Rows(R).Cells("入库单价").Value = DW_dj
            End If
            ' Only the column the user edited is taken as the source. The other quantity unit is
            ' derived from it by product 产品编号, so the two units stay consistent without one
            ' overwriting the other.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Spbh, Sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Spbh, Sl2)
            End Select
            ' The cells are read again because the conversion above may have just changed 数量 or
            ' 数量2.
            Sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                Sl = CDec(DGV.Rows(R).Cells("数量").Value.ToString)
            End If
            Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Sl2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)
            End If
            Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Dj = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If
            DW_dj = 0
            If IsNumeric(DGV.Rows(R).Cells("入库单价").Value.ToString) = True Then
                DW_dj = CDec(DGV.Rows(R).Cells("入库单价").Value.ToString)
            End If

            ' With 数量 3, 单品重量 2.5 and 入库单价 4, this gives 重量小计 7.5 and 入库金额 12.
            DGV.Rows(R).Cells("重量小计").Value = Sl * Dj
            DGV.Rows(R).Cells("入库金额").Value = Sl * DW_dj
            ' Date and display formatting run last, after all values in the row are final.
            DGV.YwDjTable.cmp_dqrq(DGV, R)
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Answering No leaves the grid untouched. Only Yes resets it through Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        Dim Str_updjbh As String
        ' An empty result means no earlier document of this type exists.
        Str_updjbh = Get_Up_Djbh(TxtDjbh.Text, "生产入库单")
        If Str_updjbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Str_updjbh, "生产入库单", False, "", False)
        ' When this flag is 0, the current form closes so the opened document replaces it instead
        ' of adding a window.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        Dim Str_updjbh As String, Int_upid As Integer
        ' Mirrors the previous-document button, looking for the next document number instead.
        Str_updjbh = Get_Down_Djbh(TxtDjbh.Text, "生产入库单")
        If Str_updjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Str_updjbh, "生产入库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("生产入库单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        ' The chosen task number only fills the box. Lines are imported later, by btnscrwd_in or
        ' btnscrwd_bcpin.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        ' With no task number there is nothing to open.
        If txtscrwdh.Text = "" Then Exit Sub
        Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged

        Dim DGVR As DataGridViewRow
        Dim CpBh As String
        Dim Scrq As String = "", Dqrq As String = "", BZQ As String = ""
        Dim YsDay As Decimal = 0
        ' The warehouse is stored on the table helper first, so later lookups made through it use
        ' the new warehouse.
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each DGVR In DGV.Rows
            CpBh = OC_DbFiledVal_Ret_StrVal(DGVR.Cells("产品编号").Value)
            If CpBh <> "" Then
                DGVR.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(CpBh, cmbck.Text, 0)
                ' Cleared for each row so that a previous row's dates and shelf life are not
                ' written into this one.
                Scrq = ""
                Dqrq = ""
                BZQ = ""
                YsDay = 0
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGVR.Cells("产品编号").Value),
                    cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGVR.Cells("批次").Value), Scrq, Dqrq, BZQ, YsDay)
                DGVR.Cells("保质期").Value = BZQ
                DGVR.Cells("生产日期").Value = Scrq
                DGVR.Cells("到期日期").Value = Dqrq
            End If
        Next


    End Sub
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim CurDjlx As String = "生产入库单"
        Dim CurDjbh As String = ""
        Dim Frm As frmInput_txm
        Frm = New frmInput_txm(CurDjlx, CurDjbh, DGV, "数量", "")
        Frm.ShowDialog()
        ' The dialog may have changed quantities on any row, so every row is recalculated before
        ' the totals.
        For i As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer
        ' Merging changes quantities and row positions, so every remaining row is recalculated
        ' from 数量.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入生产验收单的产品清单ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim InClass As Class_MyInData
        InClass = New Class_MyInData
        If InClass.InData_From_Djbh("生产入库单", "生产验收单", "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, InClass, True)
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        Menu_生产入库单查询()
    End Sub

    Private Sub btnscrwd_in_Click(sender As Object, e As EventArgs) Handles btnscrwd_in.Click
        ' Imported lines are inserted at the selected row's index, so a selection is required.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim InClass As Class_MyInData
        InClass = New Class_MyInData
        If InClass.InData_From_Djbh("生产入库单", "生产任务单", txtscrwdh.Text) = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, InClass, True)
        ' The task-number box is replaced with the number the import actually used.
        txtscrwdh.Text = InClass.IN_Ret_Djbh
    End Sub

    Private Sub 计算材料库存最多可组装的成品数量ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 计算材料库存最多可组装的成品数量ToolStripMenuItem.Click
        Dim Spbh As String = ""
        If DGV.CurrentRow IsNot Nothing Then
            ' With no selected row, Spbh stays "" and is still passed on.
            Spbh = DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString
        End If
        Sp.CMP_CP_KCSL_Allow_ZZSL(Spbh)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' The label text is refreshed right after the toggle so it matches the new visibility.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub 导入生产验收单的产品清单ToolStripMenuItem_Click1(sender As Object, e As EventArgs) Handles 导入生产验收单的产品清单ToolStripMenuItem.Click
        ' Same import as the unwired handler above, with a guard for a selected row added.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim InClass As Class_MyInData
        InClass = New Class_MyInData
        If InClass.InData_From_Djbh("生产入库单", "生产验收单", "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, InClass, True)
    End Sub

    Private Sub btnscrwd_bcpin_Click(sender As Object, e As EventArgs) Handles btnscrwd_bcpin.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim Ary_bcp() As String
        Dim Ary_SL() As Decimal
        Dim i As Integer, Cur_row_cnt As Integer
        ' The task number is required because the product list comes from that 生产任务单.
        If txtscrwdh.Text = "" Then
            MessageBox.Show("任务单号没有填写")
            Exit Sub
        End If
        Ary_bcp = Sp.get_all_bcp_from_ywdj(txtscrwdh.Text, "生产任务单")
        Ary_SL = Nothing
        Cur_row_cnt = -1
        ' Builds one zero quantity per product code. For 3 codes, Ary_SL ends up with three zeros
        ' at indexes 0 to 2.
        For i = 0 To Ary_bcp.GetUpperBound(0)
            Cur_row_cnt = Cur_row_cnt + 1
            ReDim Preserve Ary_SL(Cur_row_cnt)
            Ary_SL(Cur_row_cnt) = 0
        Next i
        Dim frm As frmselect_dgv_mult_select
        frm = New frmselect_dgv_mult_select
        frm.load_cpbh_and_sl(Ary_bcp, Ary_SL)
        ' Cancelling the selection dialog imports nothing.
        If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim ZJ_CPBH() As String
        Dim ZJ_SL() As Decimal
        Dim Mx_Class As Class_MyInData
        ZJ_CPBH = frm.Select_Cpbh
        ZJ_SL = frm.Select_SL
        If IsNothing(ZJ_CPBH) = True Then Exit Sub
        Mx_Class = New Class_MyInData
        ' IN_Rec_num holds the upper bound, not the count. Two selected products give 1.
        Mx_Class.IN_Rec_num = ZJ_CPBH.GetUpperBound(0)
        Mx_Class.IN_spbh = ZJ_CPBH
        Mx_Class.IN_SL = ZJ_SL
        导入增加行(DGV.CurrentRow.Index, Mx_Class, True)
    End Sub
    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

    Private Sub 统一数量ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles 统一数量ToolStripMenuItem6.Click
        Dim Dr As DataGridViewRow
        Dim Val As String
        Dim k As Integer = 0
        Dim Cur_sl As Decimal = 0
        ' The default text "0.0000" is numeric, so accepting it unchanged sets every row to 0.
        Val = InputBox("请输入数量,表格中所有产品统一数量", "统一数量", "0.0000")
        If IsNumeric(Val) = False Then
            MessageBox.Show("数量要求录入数值!")
            Exit Sub
        End If
        Cur_sl = OC_DbFiledVal_Ret_DecimalVal(Val)
        k = 0
        ' k counts alongside the For Each loop, so it equals each row's index for Re_Cmp_RowVal.
        For Each Dr In DGV.Rows
            Dr.Cells("数量").Value = Cur_sl
            Re_Cmp_RowVal(k, "数量")
            k = k + 1
        Next
        Re_Cmp_HjVal()
    End Sub
End Class
