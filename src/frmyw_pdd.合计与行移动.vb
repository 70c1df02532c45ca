' Handles the stock-count document grid: importing records into rows, recalculating each row's
' differences, weight and costs, and showing column totals in labels. Both import paths, the data
' dialog and the product picker, fill a Class_MyInData and pass it to 导入增加行. That function inserts
' rows, writes 盘点数量, recalculates each inserted row and ends by recalculating totals. The editing
' handlers (warehouse change, barcode dialog, merge, uniform quantity) follow the same order:
' change cells, run Re_Cmp_RowVal on the rows, then run Re_Cmp_HjVal. Totals read the columns that
' Re_Cmp_RowVal writes, so row recalculation must come first. The remaining handlers move rows,
' clear the grid, step to the previous or next document, show history and help, and toggle the
' picture panel.
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MainWindow_Menu


Partial Public Class frmyw_pdd
    Inherits System.Windows.Forms.Form

#Region "         "
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' The import starts only when Check_input returns True. The same MyInData object goes to
        ' the dialog and later to 导入增加行, so whatever the dialog stores in it is what gets
        ' inserted.
        If Check_input() = False Then Return
        Dim MyInData As New Class_MyInData
        Dim frmIn As New frmIn_Data("盘点单", MyInData)

        '设置窗体位置
        frmIn.Left = MousePosition.X
        ' The dialog opens at the mouse, 30 px higher. If its bottom would pass the screen height,
        ' it is moved up to end 50 px above the bottom. For example, with a 1080 screen, height
        ' 400 and mouse Y 900, Top is 870, and since 1270 > 1080, Top becomes 630.
        frmIn.Top = MousePosition.Y - 30
        If frmIn.Top + frmIn.Height > Screen.PrimaryScreen.Bounds.Height Then
            frmIn.Top = Screen.PrimaryScreen.Bounds.Height - frmIn.Height - 50
        End If

        Dim In_Result As DialogResult = frmIn.ShowDialog
        ' The result is read before Dispose, so the check below does not use the disposed form.
        frmIn.Dispose()
        ' Anything but OK cancels. Otherwise records are inserted from the current grid row, or
        ' from row 0 when no row is current, and the error report is shown.
        If In_Result <> Windows.Forms.DialogResult.OK Then Return

        '读取成功将数据导入到单据

        导入增加行(If(DGV.CurrentRow Is Nothing, 0, DGV.CurrentRow.Index), MyInData, True)
    End Sub
    '导入增加行
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        ' Records are written downward from Start_Row. frmP is declared outside Try so that Catch
        ' can close the progress form.
        Dim frmP As frmproc_in = Nothing
        Try
            Dim R_Cnt As Integer
            Dim Start_Row_Old As Integer
            ' IN_Rec_num is the upper array index, so -1 means there are no records. The Return
            ' still runs Finally, so the totals are recalculated.
            If MyInData.IN_Rec_num = -1 Then Return False

            ' The progress form is sized for IN_Rec_num + 1 records and advanced once per record.
            ' When Get_End_Flag is True, the loop stops early.
            frmP = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frmP.Show(Me)

            ' Errors are reset here so that only the failures of this run are collected by
            ' InData_Err_AddRec.
            MyInData.InData_Err_Init()

            Start_Row_Old = Start_Row
            For R_Cnt = 0 To MyInData.IN_Rec_num
                If frmP.Get_End_Flag = True Then Exit For

                frmP.Add_1()
                ' DoEvents lets the progress form repaint and respond while the loop holds the UI
                ' thread.
                Application.DoEvents()
                ' When Start_Row is past the last row, an empty row is appended (index -1) so that
                ' the cell lookups below have a row.
                If Start_Row > DGV.Rows.Count - 1 Then  '拆分的行已经超过表格行
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If
                ' An occupied row is never overwritten. A blank row is inserted at Start_Row, so
                ' with a product already in row 2 the new line becomes row 2 and the old one moves
                ' to row 3.
                If DGV.Rows(Start_Row).Cells("产品编号").Value.ToString <> "" Then '假如指定行已经有值了，则在指定行前增加空行
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Start_Row, 1)
                End If

                ' On failure, the source text and the 1-based record number are logged, and
                ' Start_Row stays where it is, so the next record reuses the same empty row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(R_Cnt), Start_Row, "盘点单", "") = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(R_Cnt), R_Cnt + 1)
                Else
                    DGV.Rows(Start_Row).Cells("盘点数量").Value = MyInData.IN_SL(R_Cnt)
                    ' Running the row recalculation with "盘点数量" fills 盘点数量2 by unit conversion,
                    ' along with the difference, weight and cost cells.
                    Call Re_Cmp_RowVal(Start_Row, "盘点数量")

                    Start_Row = Start_Row + 1
                End If
            Next
            If frmP.Visible = True Then frmP.Close()

            ' For example, starting at row 3 with three rows added, Start_Row ends at 6 and row 5
            ' is scrolled to the top.
            If Start_Row > Start_Row_Old Then   '有增加行，滚动到增加的行
                DGV.FirstDisplayedScrollingRowIndex = Start_Row - 1
            Else '没有增加行，显示到原来的位置
                DGV.FirstDisplayedScrollingRowIndex = Start_Row_Old
            End If

            ' When the loop runs to the end, the For counter stops one past the last index, so it
            ' is pulled back. For example, 5 records give an IN_Rec_num of 4 and a counter of 5,
            ' and the report then gets 4. After a stop the counter is the first record not read,
            ' so it steps back one.
            If R_Cnt > MyInData.IN_Rec_num Then R_Cnt = MyInData.IN_Rec_num Else R_Cnt = R_Cnt - 1

            ' The product-picker import passes False here, so its failures are collected but no
            ' report is shown.
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(R_Cnt, "")

            Return True

        Catch ex As Exception
            ' On an exception, the progress form is closed and False is returned. Finally still
            ' recalculates totals over the rows inserted before the error.
            If frmP IsNot Nothing AndAlso frmP.Visible = True Then frmP.Close()
            MessageBox.Show("导入记录数据失败!" & vbNewLine & ex.Message)
            Return False
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Function
    '重新计算合计数值
    Private Function Re_Cmp_HjVal() As Boolean
        ' Only rows whose 产品编号 text is non-empty are summed. A blank or non-numeric cell is
        ' skipped, so a row adds only the values it has.
        Try
            Dim HjSl_pdq As Decimal = 0  '盘点前数量
            Dim HjSl_pd As Decimal = 0  '盘点数量
            Dim HjSl_yk As Decimal = 0  '盈亏数量
            Dim HjZl As Decimal = 0  '重量
            Dim HjCb_pdq As Decimal = 0 '成本
            Dim HjCb_pd As Decimal = 0 '成本
            Dim HjCb_yk As Decimal = 0 '成本
            For R = 0 To DGV.Rows.Count - 1
                If DGV.Rows(R).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(R).Cells("盘点前数量").Value) Then HjSl_pdq = HjSl_pdq + CDec(DGV.Rows(R).Cells("盘点前数量").Value)
                    If IsNumeric(DGV.Rows(R).Cells("盘点数量").Value) Then HjSl_pd = HjSl_pd + CDec(DGV.Rows(R).Cells("盘点数量").Value)
                    If IsNumeric(DGV.Rows(R).Cells("盈亏数量").Value) Then HjSl_yk = HjSl_yk + CDec(DGV.Rows(R).Cells("盈亏数量").Value)
                    If IsNumeric(DGV.Rows(R).Cells("重量小计").Value) Then HjZl = HjZl + CDec(DGV.Rows(R).Cells("重量小计").Value)
                    If IsNumeric(DGV.Rows(R).Cells("盘点前成本金额").Value) Then HjCb_pdq = HjCb_pdq + CDec(DGV.Rows(R).Cells("盘点前成本金额").Value)
                    If IsNumeric(DGV.Rows(R).Cells("盘点成本金额").Value) Then HjCb_pd = HjCb_pd + CDec(DGV.Rows(R).Cells("盘点成本金额").Value)
                    If IsNumeric(DGV.Rows(R).Cells("盈亏成本金额").Value) Then HjCb_yk = HjCb_yk + CDec(DGV.Rows(R).Cells("盈亏成本金额").Value)
                End If
            Next
            ' Quantity and weight totals use OC_format_Num, while the three cost totals use
            ' LOA_Str_dj_xsd.
            LBhjsl_pdqsl.Text = HjSl_pdq.ToString(OC_format_Num)
            Lbhjsl_PdSl.Text = HjSl_pd.ToString(OC_format_Num)
            Lbhjsl_yksl.Text = HjSl_yk.ToString(OC_format_Num)
            lbhjzl.Text = HjZl.ToString(OC_format_Num)
            LBhjcb_pdq.Text = HjCb_pdq.ToString(LOA_Str_dj_xsd)
            Lbhjcb_Pd.Text = HjCb_pd.ToString(LOA_Str_dj_xsd)
            lbhjcb_yk.Text = HjCb_yk.ToString(LOA_Str_dj_xsd)
            Return True

        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''重新计算行小计
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        ' Recalculates one row. It takes differences as counted minus pre-count in both units,
        ' converts the unit named by ChgSouColName into the other unit, then re-reads the cells
        ' and derives weight and cost amounts.
        Dim Cpbh As String = ""
        Try
            Cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString

            Dim SlPdq_Dw1, SlPdq_Dw2, SL_Pd_Dw1, SL_Pd_Dw2, YkSl_Dw1, YkSl_Dw2 As Decimal
            SlPdq_Dw1 = 0
            SlPdq_Dw2 = 0
            SL_Pd_Dw1 = 0
            SL_Pd_Dw2 = 0
            YkSl_Dw1 = 0
            YkSl_Dw2 = 0

            If IsNumeric(DGV.Rows(R).Cells("盘点前数量").Value.ToString) Then SlPdq_Dw1 = CDec(DGV.Rows(R).Cells("盘点前数量").Value.ToString)
            If IsNumeric(DGV.Rows(R).Cells("盘点前数量2").Value.ToString) Then SlPdq_Dw2 = CDec(DGV.Rows(R).Cells("盘点前数量2").Value.ToString)
            If IsNumeric(DGV.Rows(R).Cells("盘点数量").Value.ToString) Then SL_Pd_Dw1 = CDec(DGV.Rows(R).Cells("盘点数量").Value.ToString)
            If IsNumeric(DGV.Rows(R).Cells("盘点数量2").Value.ToString) Then SL_Pd_Dw2 = CDec(DGV.Rows(R).Cells("盘点数量2").Value.ToString)


            ' For example, a pre-count of 10 and a count of 8 give a difference of -2.
            YkSl_Dw1 = SL_Pd_Dw1 - SlPdq_Dw1
            YkSl_Dw2 = SL_Pd_Dw2 - SlPdq_Dw2
            DGV.Rows(R).Cells("盈亏数量").Value = YkSl_Dw1
            DGV.Rows(R).Cells("盈亏数量2").Value = YkSl_Dw2

            Dim Dpzl As Decimal = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dpzl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)

            Dim Cbdj As Decimal = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Cbdj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)


            Cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Cbdj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            ' ChgSouColName decides which unit is converted into the other. Any other column name
            ' converts nothing, and the row is still recalculated below.
            Select Case ChgSouColName
                Case "盘点前数量"
                    '数量1到数量2
                    DGV.Rows(R).Cells("盘点前数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, SlPdq_Dw1, "-987654321", "-987654321")
                Case "盘点前数量2"
                    ' Editing the second unit replaces the first-unit value through
                    ' Cmp_Dw2SL_To_DwSL, and the reverse cases use Cmp_DwSL_To_Dw2SL.
                    DGV.Rows(R).Cells("盘点前数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, SlPdq_Dw2)
                Case "盘点数量"
                    DGV.Rows(R).Cells("盘点数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, SL_Pd_Dw1, "-987654321", "-987654321")
                Case "盘点数量2"
                    DGV.Rows(R).Cells("盘点数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, SL_Pd_Dw2)
                ' For the 盈亏 columns, the conversion uses YkSl_Dw1 or YkSl_Dw2 as computed above
                ' from the count columns.
                Case "盈亏数量"
                    DGV.Rows(R).Cells("盈亏数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, YkSl_Dw1, "-987654321", "-987654321")
                Case "盈亏数量2"
                    DGV.Rows(R).Cells("盈亏数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, YkSl_Dw2)

            End Select

            ' The cells are read again because the Select may have rewritten one of them. The
            ' differences are then taken from the converted values.
            SlPdq_Dw1 = 0
            If IsNumeric(DGV.Rows(R).Cells("盘点前数量").Value.ToString) Then SlPdq_Dw1 = CDec(DGV.Rows(R).Cells("盘点前数量").Value.ToString)
            SlPdq_Dw2 = 0
            If IsNumeric(DGV.Rows(R).Cells("盘点前数量2").Value.ToString) Then SlPdq_Dw2 = CDec(DGV.Rows(R).Cells("盘点前数量2").Value.ToString)
            SL_Pd_Dw1 = 0
            If IsNumeric(DGV.Rows(R).Cells("盘点数量").Value.ToString) Then SL_Pd_Dw1 = CDec(DGV.Rows(R).Cells("盘点数量").Value.ToString)
            SL_Pd_Dw2 = 0
            If IsNumeric(DGV.Rows(R).Cells("盘点数量2").Value.ToString) Then SL_Pd_Dw2 = CDec(DGV.Rows(R).Cells("盘点数量2").Value.ToString)


            YkSl_Dw1 = SL_Pd_Dw1 - SlPdq_Dw1
            YkSl_Dw2 = SL_Pd_Dw2 - SlPdq_Dw2
            DGV.Rows(R).Cells("盈亏数量").Value = YkSl_Dw1
            DGV.Rows(R).Cells("盈亏数量2").Value = YkSl_Dw2


            Dpzl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dpzl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)

            Cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Cbdj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            ' Weight and all three costs use unit-1 quantities. For example, with 成本单价 2.5, a
            ' count of 8 gives 20, and a difference of -2 gives -5.
            DGV.Rows(R).Cells("重量小计").Value = SL_Pd_Dw1 * Dpzl
            DGV.Rows(R).Cells("盘点前成本金额").Value = SlPdq_Dw1 * Cbdj
            DGV.Rows(R).Cells("盘点成本金额").Value = SL_Pd_Dw1 * Cbdj
            DGV.Rows(R).Cells("盈亏成本金额").Value = YkSl_Dw1 * Cbdj
            ' The row's cell values are reformatted after they are written.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)

            Return True

        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbNewLine & ex.Message)

            Return False
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Row moves are handled by the table object, and no recalculation is done here.
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return
        ' The grid is reset only after the user confirms. Answering No leaves it untouched.
        Call Dgv_init()
    End Sub


    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        ' An empty document number means there is no previous 盘点单, so nothing is opened.
        Dim Djbh As String = Get_Up_Djbh(TxtDjbh.Text, "盘点单")
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Return
        End If
        Ywdj_Look_DJ(Djbh, "盘点单", False, "", False)
        ' When LOC_Int_LookNextDj_New_Window_Open is 0, this form closes after the other document
        ' is opened.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        ' Works the same as the previous-document button, looking in the other direction.
        Dim Djbh As String = Get_Down_Djbh(TxtDjbh.Text, "盘点单")
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Return
        End If
        Ywdj_Look_DJ(Djbh, "盘点单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        ' History is looked up by the document number currently shown in TxtDjbh.
        Dj_Operation_History_Look("盘点单", TxtDjbh.Text)
    End Sub

    Private Sub cmbck_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbck.TextChanged
        ' On a warehouse change, each product row gets that warehouse's stock and batch dates,
        ' then the totals are recalculated once.
        DGV.YwDjTable.Cur_CK = cmbck.Text   '主要用于查询

        For Each R As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(R.Cells("产品编号").Value)
            If Cpbh <> "" Then
                R.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
                ' The pre-count quantity is replaced by the chosen warehouse's stock, and the row
                ' is recalculated from 盘点前数量 so that unit 2 and the differences follow.
                R.Cells("盘点前数量").Value = R.Cells("当前仓库库存").Value
                Re_Cmp_RowVal(R.Index, "盘点前数量")


                Dim Scrq As String = ""
                Dim Dqrq As String = ""
                Dim Baozhiqi As String = ""
                Dim Pc_kcsl As Decimal = 0
                ' Batch details are looked up by product, warehouse and the row's 批次, and the
                ' three date strings are written to the row afterwards.
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(R.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(R.Cells("批次").Value), Scrq, Dqrq, Baozhiqi, Pc_kcsl)
                R.Cells("保质期").Value = Baozhiqi
                R.Cells("生产日期").Value = Scrq
                R.Cells("到期日期").Value = Dqrq
            End If
        Next
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        If Check_input() = False Then Return


        ' The barcode dialog works directly on DGV with 盘点数量 as its target column. Afterwards
        ' every row is recalculated and then the totals.
        Dim frm As New frmInput_txm("盘点单", "", DGV, "盘点数量", "")
        frm.ShowDialog()

        For R = 0 To DGV.Rows.Count - 1
            Call Re_Cmp_RowVal(R, "盘点数量")
        Next
        Call Re_Cmp_HjVal()

    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After rows with the same product are combined on 盘点数量, each remaining row is
        ' recalculated, followed by the totals.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "盘点数量")

        For R = 0 To DGV.Rows.Count - 1
            Call Re_Cmp_RowVal(R, "盘点数量")
        Next

        Call Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Call Show_Help("仓库管理")
    End Sub

    Private Sub 筛选产品导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 筛选产品导入ToolStripMenuItem.Click
        If Check_input() = False Then Return

        ' Nothing returned from the product picker means the import is cancelled.
        Dim Select_Sp() As String = Select_cpbh("多选", "")
        If IsNothing(Select_Sp) = True Then Return

        ' The dialog chooses between one typed quantity for all products (optinputsl) and each
        ' product's current stock in cmbck.
        Dim querysl As New frmyw_pd_select_sl
        If querysl.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        Dim MyInData As New Class_MyInData
        ' GetUpperBound follows the upper-index convention of IN_Rec_num. For example, 3 products
        ' give 2, and both arrays are sized 0 to 2.
        MyInData.IN_Rec_num = Select_Sp.GetUpperBound(0)
        ReDim MyInData.IN_spbh(MyInData.IN_Rec_num)
        ReDim MyInData.IN_SL(MyInData.IN_Rec_num)
        For i = 0 To MyInData.IN_Rec_num
            MyInData.IN_spbh(i) = Select_Sp(i)
            If querysl.optinputsl.Checked = True Then
                MyInData.IN_SL(i) = CDec(querysl.txtsl.Text)
            Else
                MyInData.IN_SL(i) = Sp.Get_SP_KCSL(MyInData.IN_spbh(i), cmbck.Text, 0)
            End If
        Next

        ' Rows are inserted at the current row, or at 0 when none is current. The False argument
        ' suppresses the error report.
        Dim curRow As Integer = 0
        If DGV.CurrentRow Is Nothing = False Then curRow = DGV.CurrentRow.Index

        导入增加行(curRow, MyInData, False)
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        Menu_盘点单查询()
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Shows or hides the picture panel and updates the link text to match.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        ' The text describes the next click: hiding when the panel is shown, adding when it is
        ' hidden.
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

    Private Sub 统一数量ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 统一数量ToolStripMenuItem.Click


        ' When the input box is cancelled it returns an empty string, which fails IsNumeric and
        ' stops with a message.
        Dim s_pd_sl As String = InputBox("请输入盘点数量,表格中所有产品统一盘点数量", "统一盘点数量", "0.0000", -1, -1)
        If IsNumeric(s_pd_sl) = False Then
            MessageBox.Show("盘点数量要求录入数值!")
            Exit Sub
        End If

        Dim D_pd_sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(s_pd_sl)
        Dim i As Integer = 0
        ' Every row, empty ones included, gets the quantity. The counter i supplies the row index
        ' for Re_Cmp_RowVal because For Each gives none.
        For Each R As DataGridViewRow In DGV.Rows
            R.Cells("盘点数量").Value = D_pd_sl

            Call Re_Cmp_RowVal(i, "盘点数量")

            i = i + 1

        Next
        ' Totals are recalculated once, after all rows are set.
        Call Re_Cmp_HjVal()
    End Sub

#End Region

End Class
