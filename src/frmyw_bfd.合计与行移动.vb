' Handles the bill's item grid: it fills rows from imported records, recomputes each row's
' quantity, weight and cost figures, and sums them into the total labels. Per-row figures come
' from Re_Cmp_RowVal. Re_Cmp_HjVal reads those figures back to set the totals, so it must run
' after any row change, and every path that edits many rows here ends with it. The remaining
' handlers move or clear rows, refresh stock data when the warehouse changes, and open
' neighbouring, related or history views of the bill by its number in TxtDjbh.
Imports lanrinia.MyProg

Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes imported records into the grid from Start_Row onward, one row per record that Add_row
    ''' accepts. A rejected record is logged with its 1-based position and does not use up a row.
    ''' Returns False when there are no records or an exception is caught, and True otherwise, even
    ''' if some records failed.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last record index, so -1 means nothing to import.
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and ending the edit commits any pending edit in the grid
            ' before rows start being inserted beneath it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress window is sized for IN_Rec_num + 1 steps, one per record.
            frm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frm.Show(Me)
            MyInData.InData_Err_Init()
            Dim I As Integer = Start_Row
            Dim J As Integer
            For J = 0 To MyInData.IN_Rec_num
                ' The progress window's end flag stops the import early; the rows already written
                ' stay in the grid.
                If frm.Get_End_Flag = True Then Exit For
                frm.Add_1()
                ' DoEvents keeps the progress window responsive so that the stop flag can be set
                ' during the loop.
                Application.DoEvents()
                If I > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                '检查当前行是否append记录
                If DGV.Rows(I).Cells("产品编号").Value.ToString() <> "" Then
                    '如果不是空行则添加一行.."
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I, 1)
                End If
                '开始导入数据....
                Dim Ret As Boolean
                Ret = DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(J), I, "报废单", "")
                If Ret = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(J), J + 1)
                    ' Skipping the I = I + 1 step means the next record reuses the same row
                    ' position.
                    GoTo Next_Loop
                End If
                DGV.Rows(I).Cells("数量").Value = MyInData.IN_SL(J)
                ' Recomputing the row derives 数量2, the weight subtotal and the cost from the new
                ' quantity.
                Re_Cmp_RowVal(I, "数量")
                I = I + 1
Next_Loop:
            Next
            If frm.Visible = True Then frm.Close()
            If I > DGV.Rows.Count - 1 Then
                I = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a complete loop J is IN_Rec_num + 1. It is clamped back to the last index for
            ' the report. After a stop, J is the first record not read, so it steps back one.
            If J > MyInData.IN_Rec_num Then J = MyInData.IN_Rec_num Else J = J - 1
            ' The report is built from the error list started by InData_Err_Init. It is only shown
            ' when the caller asks for it.
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(J, "")
            Return True
        Catch ex As Exception
            ' The progress window is closed here too, because an exception skips the normal close.
            If frm IsNot Nothing AndAlso frm.Visible Then frm.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are recomputed in Finally, so the labels match the grid after both success
            ' and failure.
            Re_Cmp_HjVal()
        End Try
    End Function
    ''' <summary>
    ''' Sums quantity, weight subtotal and cost over the rows that have a product code. Non-numeric
    ''' cells add nothing. For example, rows with 数量 2 and 3, plus one row without a product code,
    ''' give a total of 5.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ_SL As Decimal = 0 '总数量
            Dim HJ_Zl As Decimal = 0 '总重量
            Dim HJ_Cb As Decimal = 0 '总成本
            Dim I As Integer
            For I = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString() = "" Then Continue For
                If IsNumeric(DGV.Rows(I).Cells("数量").Value) = True Then HJ_SL = HJ_SL + CDec(DGV.Rows(I).Cells("数量").Value)
                If IsNumeric(DGV.Rows(I).Cells("重量小计").Value) = True Then HJ_Zl = HJ_Zl + CDec(DGV.Rows(I).Cells("重量小计").Value)
                If IsNumeric(DGV.Rows(I).Cells("成本金额").Value) = True Then HJ_Cb = HJ_Cb + CDec(DGV.Rows(I).Cells("成本金额").Value)
            Next
            LBhjsl.Text = HJ_SL.ToString(OC_format_Num)
            lbhjzl.Text = HJ_Zl.ToString(OC_format_Num)
            ' Cost uses a different number format from quantity and weight.
            lbhjcb.Text = HJ_Cb.ToString(LOA_Str_dj_xsd)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    '*********************************************************************************************************************************************************
    '计算行数值
    '*********************************************************************************************************************************************************
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim CP_Bh As String = ""
        Dim CP_DwZl As Decimal = 0
        Dim CP_SL As Decimal = 0
        Dim CP_SL2 As Decimal = 0
        Dim CP_DJ As Decimal = 0
        Try
            CP_Bh = DGV.Rows(R).Cells("产品编号").Value.ToString()
            CP_SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = DGV.Rows(R).Cells("数量").Value.ToString()
            CP_SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString()) Then CP_SL2 = DGV.Rows(R).Cells("数量2").Value.ToString()
            CP_DwZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = DGV.Rows(R).Cells("单品重量").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()

            ' Only the column that did not change is overwritten, so the value the user typed is
            ' kept.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CP_Bh, CP_SL, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CP_Bh, CP_SL2)
            End Select

            ' The values are read again because the conversion above may have replaced 数量, which
            ' both products depend on.
            CP_SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = DGV.Rows(R).Cells("数量").Value.ToString()
            CP_SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString()) Then CP_SL2 = DGV.Rows(R).Cells("数量2").Value.ToString()
            CP_DwZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = DGV.Rows(R).Cells("单品重量").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()
            '开始计算数值.....
            DGV.Rows(R).Cells("重量小计").Value = CP_SL * CP_DwZl
            DGV.Rows(R).Cells("成本金额").Value = CP_SL * CP_DJ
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
        ' Clearing only happens after the user confirms with Yes.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' An empty result from the lookup means there is no earlier bill of this type.
        Dim Up_Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "报废单")
        If Up_Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Up_Djbh, "报废单", False, "", False)
        ' This window closes after opening the other bill unless the setting asks for a new
        ' window.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        Dim NextDjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "报废单")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "报废单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("报废单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        ' The chosen task-order number is written into the text box, which BtnLook_scrwd then uses
        ' to open that order.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        If txtscrwdh.Text <> "" Then MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    ''' <summary>
    ''' When the warehouse changes, the grid's current warehouse is updated. Each row with a product
    ''' code then gets that warehouse's stock level and the batch's production, expiry and
    ''' shelf-life values. Rows without a code are skipped.
    ''' </summary>
    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each Row As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
            If Cpbh = "" Then Continue For
            Row.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
            Dim Scrq As String = ""
            Dim Dqrq As String = ""
            Dim Bzq As String = ""
            Dim Kcsl As Decimal = 0
            Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(Row.Cells("批次").Value), Scrq, Dqrq, Bzq, Kcsl)
            Row.Cells("保质期").Value = Bzq
            Row.Cells("生产日期").Value = Scrq
            Row.Cells("到期日期").Value = Dqrq
        Next
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim frm As New frmInput_txm("报废单", "", DGV, "数量", "")
        ' The barcode dialog edits the grid directly. Because it is modal, every row and the
        ' totals are recomputed only after it closes.
        frm.ShowDialog()
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes the quantities, so every row's derived figures and the totals are
        ' rebuilt afterwards.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_报废单查询()
    End Sub
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Edits are refused when the bill's date fails Check_JZ_Date. The bill is reloaded only
        ' when the change dialog reports success.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim djbh(0) As String
        djbh(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(djbh, "报废单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim djbh(0) As String
        djbh(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(djbh, "报废单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The menu opens at the current mouse position, usually just over the button.
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

End Class
