' Code for the "销售报价" document form: importing rows, keeping each row's quantities, prices and
' amounts consistent, refreshing the totals labels, and handling the grid and navigation menu
' actions. An import runs from 导入ToolStripMenuItem_Click through the import dialog into 导入增加行.
' That method fills grid rows through DGV.YwDjTable, calls Re_Cmp_RowVal for each row it fills,
' and always ends with Re_Cmp_HjVal. The bulk actions (barcode dialog, merging rows with the same
' product) follow the same order: change the grid, recompute every row with "数量", then recompute
' the totals. The totals labels are the shared state, and the picture export reads the total
' amount from lbhjje's text.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ

Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A row must be selected, because the import always begins at the current row. The import
    ''' dialog fills MyInDataRet, and nothing is inserted unless the dialog returns OK.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInDataRet As New Class_MyInData
        Dim FrmInData As frmIn_Data
        FrmInData = New frmIn_Data("销售报价", MyInDataRet)
        FrmInData.Left = MousePosition.X
        FrmInData.Top = MousePosition.Y - 30
        ' Keeps the dialog on the primary screen. For example, with a screen height of 1080, a
        ' dialog height of 400 and a Top of 900, 900+400 exceeds 1080, so Top becomes
        ' 1080-400-50=630.
        If FrmInData.Top + FrmInData.Height > Screen.PrimaryScreen.Bounds.Height Then
            FrmInData.Top = Screen.PrimaryScreen.Bounds.Height - FrmInData.Height - 50
        End If
        Dim InDataRet As Windows.Forms.DialogResult = FrmInData.ShowDialog()
        FrmInData.Dispose()
        If InDataRet <> Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(Me.DGV.CurrentRow.Index, MyInDataRet, True)
    End Sub
    ''' <summary>
    ''' Returns False when IN_Rec_num is -1 or when an exception is caught, and True otherwise. The
    ''' Finally block recomputes the totals on every path, including the early return. IN_Rec_num is
    ''' the last record index, so the records run from 0 to IN_Rec_num and the progress maximum is
    ''' IN_Rec_num+1.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        '目标是用导入的前几条记录更新表格，如果表格不足，则插入行.并设置其他要素行。
        '粘贴最后一行能够导入的行,可能会形成纯删除插入的行
        Dim MyProc As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moves to the 规格型号 cell and ends any edit in progress, so the pending cell value is
            ' committed before rows are inserted or shifted.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()
            MyProc = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            MyProc.Show(Me)
            MyInData.InData_Err_Init()
            ' Header values are applied before the row loop, so Add_row below already receives the
            ' customer number from the import. A value of "" or -987654321 leaves the combo box
            ' text unchanged.
            If MyInData.IN_Ret_Dwlx = "客户" And MyInData.IN_Ret_Dwbh <> "" Then Uc_kh1.SetBh(MyInData.IN_Ret_Dwbh)
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then
                Me.cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then
                Me.cmbxs_type.Text = MyInData.IN_Ret_inck
            End If


            Dim j As Integer
            Dim i As Integer = Start_Row
            For j = 0 To MyInData.IN_Rec_num
                ' The progress window can set its end flag to stop the import. DoEvents lets that
                ' window repaint and respond while the loop runs.
                If MyProc.Get_End_Flag = True Then Exit For
                MyProc.Add_1()
                Application.DoEvents()
                ' When the target index is past the end of the grid, an empty row is appended at
                ' the end, so Rows(i) exists before it is read.
                If i > Me.DGV.Rows.Count - 1 Then  '增加的行超出大小 
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)
                End If
                ' A target row that already holds a product is pushed down by inserting an empty
                ' row at i, so existing lines are never overwritten. Imported records only fill
                ' empty rows.
                If Me.DGV.Rows(i).Cells("产品编号").Value.ToString <> "" Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, i, 1)
                End If
                ' When Add_row fails, the source text and the 1-based record number are logged,
                ' and i is not advanced, so the next record reuses the same empty row.
                If Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(j), i, "销售报价", Me.Uc_kh1.GetBh) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(j), j + 1)
                Else
                    Me.DGV.Rows(i).Cells("数量").Value = MyInData.IN_SL(j)
                    ' Price, discount and tax rate are written only when the imported value is not
                    ' -987654321; otherwise the value Add_row put there is kept.
                    If MyInData.IN_DJ(j) <> -987654321D Then Me.DGV.Rows(i).Cells("不含税单价").Value = MyInData.IN_DJ(j)
                    If MyInData.IN_ZK(j) <> -987654321D Then Me.DGV.Rows(i).Cells("折扣").Value = MyInData.IN_ZK(j)
                    If MyInData.IN_SuiLi(j) <> -987654321D Then Me.DGV.Rows(i).Cells("税率").Value = MyInData.IN_SuiLi(j)

                    ' Recomputing as a "数量" change derives 数量2 and then the prices and amounts
                    ' from the net unit price. i advances only after a successful row.
                    Re_Cmp_RowVal(i, "数量")
                    i = i + 1
                End If

            Next
            If MyProc.Visible = True Then
                MyProc.Close()
            End If
            ' After the loop, i points one past the last filled row. If that lies outside the
            ' grid, the current cell moves to the last row in the same column.
            If i > Me.DGV.Rows.Count - 1 Then
                i = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(i).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' A loop that finishes leaves j at IN_Rec_num+1, so j is clamped to IN_Rec_num. An
            ' early stop leaves j on a record that was never processed, so j-1 is the last one
            ' handled. For example, with five records and a stop at j=2, the report gets 1.
            If j > MyInData.IN_Rec_num Then
                j = MyInData.IN_Rec_num
            Else
                j = j - 1
            End If
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(j, "")
            End If

            Return True
        Catch ex As Exception
            ' The progress window is closed only if it is still open, because the error can happen
            ' after it was already closed.
            If MyProc IsNot Nothing AndAlso Not MyProc.IsDisposed Then MyProc.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try

    End Function
    ''' <summary>
    ''' Sums quantity, tax-inclusive amount, net amount and weight over rows with a product code.
    ''' Non-numeric cells are skipped, not counted as errors. For example, 数量 values 2 and 3 with
    ''' 含税金额 values 10 and "" give 5 and 10. Quantity and weight use OC_format_Num, and the amounts
    ''' use LOA_Str_dj_xsd.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim Hj_SL As Decimal = 0
            Dim Hj_SQ As Decimal = 0
            Dim Hj_JE As Decimal = 0
            Dim Hj_ZL As Decimal = 0
            Dim i As Integer
            For i = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("产品编号").Value.ToString <> "" Then

                    If IsNumeric(DGV.Rows(i).Cells("数量").Value) = True Then Hj_SL = Hj_SL + CDec(DGV.Rows(i).Cells("数量").Value)
                    If IsNumeric(DGV.Rows(i).Cells("含税金额").Value) = True Then Hj_JE = Hj_JE + CDec(DGV.Rows(i).Cells("含税金额").Value)
                    If IsNumeric(DGV.Rows(i).Cells("不含税金额").Value) = True Then Hj_SQ = Hj_SQ + CDec(DGV.Rows(i).Cells("不含税金额").Value)
                    If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) = True Then Hj_ZL = Hj_ZL + CDec(DGV.Rows(i).Cells("重量小计").Value)
                End If
            Next
            Me.LBhjsl.Text = Hj_SL.ToString(OC_format_Num)
            Me.lbhjsqje.Text = Hj_SQ.ToString(LOA_Str_dj_xsd)

            Me.lbhjje.Text = Hj_JE.ToString(LOA_Str_dj_xsd)
            Me.lbhjzl.Text = Hj_ZL.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Recomputes one row after column ChgSouColName changed. It reads each cell as a Decimal
    ''' (non-numeric gives 0), converts between 数量 and 数量2 if either changed, reads the cells again,
    ''' and derives prices and amounts from whichever value the user changed. It then sets the
    ''' weight and cost subtotals and formats the row. Errors are shown in a message box, and the
    ''' method returns False.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            Dim CpBh As String = ""
            Dim DwSL As Decimal = 0
            Dim Dw2SL As Decimal
            Dim CpZl As Decimal = 0
            Dim Djcb As Decimal = 0
            Dim Hjdj As Decimal = 0
            Dim Bhsdj As Decimal = 0
            Dim zk As Decimal
            Dim SuiLi As Decimal
            Dim Hsje As Decimal = 0
            Dim Bhsje As Decimal = 0

            CpBh = DGV.Rows(R).Cells("产品编号").Value.ToString
            DwSL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then DwSL = DGV.Rows(R).Cells("数量").Value.ToString
            Dw2SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then Dw2SL = DGV.Rows(R).Cells("数量2").Value.ToString

            CpZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then CpZl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Djcb = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then Djcb = DGV.Rows(R).Cells("成本单价").Value.ToString
            Bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) = True Then Bhsdj = DGV.Rows(R).Cells("不含税单价").Value.ToString
            Hjdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) = True Then Hjdj = DGV.Rows(R).Cells("含税单价").Value.ToString
            zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then zk = DGV.Rows(R).Cells("折扣").Value.ToString
            SuiLi = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then SuiLi = DGV.Rows(R).Cells("税率").Value.ToString
            Hsje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) = True Then Hsje = DGV.Rows(R).Cells("含税金额").Value.ToString
            Bhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) = True Then Bhsje = DGV.Rows(R).Cells("不含税金额").Value.ToString
            Djcb = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then Djcb = DGV.Rows(R).Cells("成本单价").Value.ToString
            ' The unit conversion must run before the amount formulas, because they use the
            ' quantity that results from it.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CpBh, DwSL, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CpBh, Dw2SL)
            End Select
            ' The cells are read again, since the Select above may have just written 数量 or 数量2.
            DwSL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then DwSL = DGV.Rows(R).Cells("数量").Value.ToString
            Dw2SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then Dw2SL = DGV.Rows(R).Cells("数量2").Value.ToString

            CpZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then CpZl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Djcb = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then Djcb = DGV.Rows(R).Cells("成本单价").Value.ToString
            Bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) = True Then Bhsdj = DGV.Rows(R).Cells("不含税单价").Value.ToString
            Hjdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) = True Then Hjdj = DGV.Rows(R).Cells("含税单价").Value.ToString
            zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then zk = DGV.Rows(R).Cells("折扣").Value.ToString
            SuiLi = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then SuiLi = DGV.Rows(R).Cells("税率").Value.ToString
            Hsje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) = True Then Hsje = DGV.Rows(R).Cells("含税金额").Value.ToString
            Bhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) = True Then Bhsje = DGV.Rows(R).Cells("不含税金额").Value.ToString

            Select Case ChgSouColName
                ' The tax-inclusive amount is kept and the unit prices are derived from it. For
                ' example, with quantity 10, discount 1, rate 0.13 and amount 113: Tmp_Val is
                ' 11.3, the net price is 10, the gross price is 11.3 and the net amount is 100.
                ' When Tmp_Val is 0, the net price already in the cell is used.
                Case "含税金额"
                    Dim Tmp_Val As Decimal = 0
                    Tmp_Val = (DwSL * zk * (1 + SuiLi))
                    If Tmp_Val <> 0 Then
                        ' Formatting with LOA_Str_dj_xsd and converting back to Decimal rounds the
                        ' net price to the display precision before it is used in the later
                        ' products.
                        Bhsdj = (Hsje / Tmp_Val).ToString(LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("含税单价").Value = Bhsdj * (1 + SuiLi)
                    DGV.Rows(R).Cells("不含税单价").Value = Bhsdj

                    DGV.Rows(R).Cells("不含税金额").Value = Bhsdj * DwSL * zk


                ' The net amount is kept. For example, 100/(10*1) gives a net price of 10, and the
                ' tax-inclusive amount becomes 10*10*1*1.13=113.
                Case "不含税金额"
                    Dim Tmp_Val2 As Decimal = 0
                    Tmp_Val2 = (DwSL * zk)
                    If Tmp_Val2 <> 0 Then
                        Bhsdj = (Bhsje / Tmp_Val2).ToString(LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("含税单价").Value = Bhsdj * (1 + SuiLi)
                    DGV.Rows(R).Cells("不含税单价").Value = Bhsdj

                    DGV.Rows(R).Cells("含税金额").Value = Bhsdj * DwSL * zk * (1 + SuiLi)
                ' The gross price the user typed is kept. The net price is 11.3/1.13=10, rounded.
                ' The tax-inclusive amount uses the unrounded gross price, and the net amount uses
                ' the rounded net price.
                Case "含税单价"
                    Bhsdj = (Hjdj / (1 + SuiLi)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = Bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = Hjdj * DwSL * zk

                    DGV.Rows(R).Cells("不含税金额").Value = Bhsdj * DwSL * zk
                ' The net price is kept. The gross price is net*(1+rate), rounded to
                ' LOA_Str_dj_xsd before it is written and multiplied.
                Case "不含税单价"
                    Hjdj = (Bhsdj * (1 + SuiLi)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = Hjdj
                    DGV.Rows(R).Cells("含税金额").Value = Hjdj * DwSL * zk

                    DGV.Rows(R).Cells("不含税金额").Value = Bhsdj * DwSL * zk
                ' A rate change keeps the gross price and re-derives the net price and net amount.
                ' 含税金额 is left as it was.
                Case "税率"
                    Bhsdj = (Hjdj / (1 + SuiLi)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = Bhsdj

                    DGV.Rows(R).Cells("不含税金额").Value = Bhsdj * DwSL * zk
                ' Covers "数量", "数量2" and any other column. The net price stays fixed, and the
                ' gross price and both amounts follow from it.
                Case Else
                    Hjdj = (Bhsdj * (1 + SuiLi)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = Hjdj

                    DGV.Rows(R).Cells("含税金额").Value = Hjdj * DwSL * zk
                    DGV.Rows(R).Cells("不含税金额").Value = Bhsdj * DwSL * zk
            End Select

            ' Subtotals come from the final quantity, for example 10 units × 0.5 unit weight = 5,
            ' and the same pattern gives the cost amount.
            DGV.Rows(R).Cells("重量小计").Value = (DwSL * (CpZl))

            DGV.Rows(R).Cells("成本金额").Value = (DwSL * (Djcb))
            Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Row moving is handled entirely by the grid's YwDjTable helper.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    ''' <summary>
    ''' Clears only after a Yes answer; Dgv_init resets the grid.
    ''' </summary>
    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Me.Dgv_init()
    End Sub

    ''' <summary>
    ''' The adjacent document number is looked up from the current number. If one is found, it is
    ''' opened, and this form closes only when LOC_Int_LookNextDj_New_Window_Open is 0; any other
    ''' value leaves both windows open.
    ''' </summary>
    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim NextDjbh As String
        NextDjbh = Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, "销售报价")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
        Else
            Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "销售报价", False, "", False)
            If Mdl_全局变量.LOC_Int_LookNextDj_New_Window_Open = 0 Then
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as BtnDj_Up_Click, but uses Get_Down_Djbh to find the following document.
    ''' </summary>
    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim NextDjbh As String
        NextDjbh = Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, "销售报价")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
        Else
            Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "销售报价", False, "", False)
            If Mdl_全局变量.LOC_Int_LookNextDj_New_Window_Open = 0 Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The finder opens with its select button shown, and its Ret_Bz result is copied into
    ''' TxtOther_ydsx only on OK.
    ''' </summary>
    Private Sub BtnRead_htfb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRead_htfb.Click
        Dim Mid_Frm As frmhtfb_find

        Mid_Frm = New frmhtfb_find
        Mid_Frm.BtnSelect.Visible = True
        If Mid_Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.TxtOther_ydsx.Text = Mid_Frm.Ret_Bz()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("销售报价", Me.TxtDjbh.Text)
    End Sub
    ''' <summary>
    ''' The barcode dialog writes into DGV directly, so afterwards every row is recomputed as a
    ''' quantity change and the totals are refreshed.
    ''' </summary>
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim FrmIn As frmInput_txm
        Dim i As Integer

        FrmIn = New frmInput_txm("销售报价", Me.Uc_kh1.GetBh, Me.DGV, "数量", "不含税单价")
        FrmIn.ShowDialog()
        FrmIn.Dispose()
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()

    End Sub
    ''' <summary>
    ''' Rows with the same product code are merged by summing 数量. Every row is then recomputed from
    ''' its new quantity, followed by the totals.
    ''' </summary>
    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer
        Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "数量")

        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub


    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("销售业务")
    End Sub

    ''' <summary>
    ''' Keeps the table helper's Dwbh in step with the customer control whenever that control loses
    ''' focus.
    ''' </summary>
    Private Sub Uc_kh1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_kh1.LostFocus
        Me.DGV.YwDjTable.Dwbh = Me.Uc_kh1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价查询()

    End Sub

    ''' <summary>
    ''' Picture paths are written into the grid first, so the export sees them. The total amount is
    ''' parsed back from lbhjje's text, so it reflects the last Re_Cmp_HjVal run.
    ''' </summary>
    Private Sub btnoutpic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnoutpic.Click

        Call cpbh_set_picpath_to_DGV(Me.DGV, True)

        ExcelProc.Mdl_npoi.xsbjd_T0_Xls_Pic(Me.TxtDjbh.Text, Me.CmbJsr.GetXm, OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text), Me.Uc_kh1.GetBh, DGV.DataSource)

    End Sub

    ''' <summary>
    ''' The picture export button is shown only when LOC_Str_gsmc equals one fixed name. The change
    ''' button is hidden while saving is both visible and enabled.
    ''' </summary>
    Private Sub frmyw_xsbj_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If LOC_Str_gsmc = "示范工贸集团" Then
            Me.btnoutpic.Visible = True
        End If
        If Me.BtnSave.Visible = True And Me.BtnSave.Enabled = True Then
            Me.btnchg.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Nothing changes unless Check_JZ_Date accepts the document date. After a successful edit, the
    ''' document is reloaded to show the stored remark.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub

        Dim DjList As String() = {Me.TxtDjbh.Text}
        If Chg_Djbz_Window(DjList, "销售报价") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text)
        End If
    End Sub


    ''' <summary>
    ''' Uses the same date check and reload as the remark change, but opens the status window.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim DjList As String() = {Me.TxtDjbh.Text}
        If Chg_DjZT_Window(DjList, "销售报价") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text)
        End If

    End Sub


    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click
        Me.ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Toggles the picture list and then refreshes the link caption so it matches the new
    ''' visibility.
    ''' </summary>
    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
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
End Class
