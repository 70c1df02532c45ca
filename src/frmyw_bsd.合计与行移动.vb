' Handles grid recalculation and the menu and button actions for the 报损单 form. Re_Cmp_RowVal keeps
' a row's 数量 and 数量2 in step through shared conversion routines, then rederives 重量小计 and 成本金额. The
' scanning-dialog and merge handlers run it over every row and then call Re_Cmp_HjVal for the
' totals. Other handlers move rows, clear the grid through Dgv_init, and step to neighbouring
' documents from the number in TxtDjbh. Changing the warehouse refreshes each row's stock and
' batch dates, and remark or status edits are gated by Check_JZ_Date and followed by Load_Dj.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.Util
Imports NPOI.POIFS.FileSystem
Imports NPOI.Util

Partial Public Class frmyw_bsd
    Inherits System.Windows.Forms.Form

#Region "表格重新计算指定行某列数值小计"

    ''' <summary>
    ''' Returns False after showing a message if any read or conversion throws, for example when a
    ''' cell value is Nothing and .ToString fails; otherwise it returns True. Non-numeric cells
    ''' count as 0. ChgSouColName picks the direction: "数量" writes 数量2 from 数量, "数量2" writes 数量 from
    ''' 数量2, and any other name skips conversion and only recomputes the subtotals.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Cpbh As String = ""
        Dim Cp_sl As Decimal = 0.0
        Dim Cp_zl As Decimal = 0.0
        Dim Dj As Decimal = 0.0
        Dim Je As Decimal = 0.0
        Re_Cmp_RowVal = True
        Try
            Cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            Cp_sl = 0.0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Cp_sl = DGV.Rows(R).Cells("数量").Value.ToString
            Dim mysl2 As Decimal = 0.0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then mysl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            Cp_zl = 0.0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Cp_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Dj = 0.0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dj = DGV.Rows(R).Cells("成本单价").Value.ToString
            Je = 0.0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Je = DGV.Rows(R).Cells("成本单价").Value.ToString
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, Cp_sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, mysl2)
            End Select
            ' Cells are read again after the conversion so the subtotals use the quantity just
            ' written rather than the value read before the Select.
            Cp_sl = 0.0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Cp_sl = DGV.Rows(R).Cells("数量").Value.ToString
            mysl2 = 0.0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then mysl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            Cp_zl = 0.0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Cp_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Je = 0.0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Je = DGV.Rows(R).Cells("成本单价").Value.ToString
            ' Worked example: 数量 3 and 单品重量 1.5 give 重量小计 4.5, and a 成本单价 of 2.4 gives 成本金额 7.2.
            DGV.Rows(R).Cells("重量小计").Value = Cp_sl * Cp_zl
            DGV.Rows(R).Cells("成本金额").Value = Cp_sl * Je
            ' Formatting runs last so it applies to the freshly written values.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function

#End Region


    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' The grid is cleared only after an explicit Yes; No returns and leaves the rows
        ' untouched.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then
            Return
        End If
        Dgv_init()
    End Sub


    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        Dim Frmdjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "报损单")
        ' An empty number from the lookup means there is no neighbouring document, so nothing is
        ' opened and this form stays.
        If Frmdjbh = "" Then MessageBox.Show("没有找到上一张单据!") : Exit Sub
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Frmdjbh, "报损单", False, "", False)
        ' When the flag is 0, the opened document replaces this window instead of sitting beside
        ' it.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub


    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        Dim Frmdjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "报损单")
        If Frmdjbh = "" Then MessageBox.Show("没有找到下一张单据!") : Exit Sub
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Frmdjbh, "报损单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub


    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("报损单", TxtDjbh.Text)
    End Sub



    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        ' With no task number entered there is nothing to look up, so the handler does nothing.
        If txtscrwdh.Text = "" Then Exit Sub
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub


    ''' <summary>
    ''' Runs on every text change, not only on selection. It sets the grid's current warehouse and
    ''' then refreshes each row that has a non-empty 产品编号. Stock comes from Get_SP_KCSL, and the
    ''' dates come from PC_Read_scrq_dqrq for that product, warehouse and 批次.
    ''' </summary>
    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each dr As DataGridViewRow In DGV.Rows
            Dim MyCPbh As String = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr.Cells("产品编号").Value)
            If MyCPbh <> "" Then
                dr.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(MyCPbh, cmbck.Text, 0)
                Dim scrq As String = ""
                Dim dqrq As String = ""
                Dim bzq As String = ""
                Dim Cur_Kcsl As Decimal = 0.0
                Sp.PC_Read_scrq_dqrq(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr.Cells("产品编号").Value), cmbck.Text, MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr.Cells("批次").Value), scrq, dqrq, bzq, Cur_Kcsl)
                ' The values left in bzq, scrq and dqrq by the call above are copied into the row.
                dr.Cells("保质期").Value = bzq
                dr.Cells("生产日期").Value = scrq
                dr.Cells("到期日期").Value = dqrq
            End If
        Next
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim CurFrm As New frmInput_txm("报损单", "", DGV, "数量", "")
        CurFrm.ShowDialog()
        ' Once the dialog returns, every row is recalculated from 数量 and then the totals are
        ' rebuilt.
        For R As Int32 = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        ' Rows are recalculated over the grid as the merge left it, with the row count read after
        ' the merge.
        For R As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub


    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        MyProg.Mdl_公共子程序.Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报损单查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' The edit stops when Check_JZ_Date rejects the document date. The form reloads only when
        ' the edit window returns True.
        If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim MyArry(0) As String
        MyArry(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(MyArry, "报损单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        ' Uses the same date gate and reload rule as the remark edit, applied to the single
        ' current document number.
        If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim Myarr(0) As String
        Myarr(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Myarr, "报损单") = True Then Load_Dj(TxtDjbh.Text)

    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The change menu opens at the current mouse position instead of at the button.
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

End Class
