' Imports product lines into the sales contract grid, works out each row's prices and amounts, and
' keeps the total labels below the grid current. Both import paths, the dialog and the sales
' quotation, hand a Class_MyInData to 导入增加行. That method fills rows through DGV.YwDjTable.Add_row,
' runs Re_Cmp_RowVal on each filled row as if its quantity had changed, and ends in Re_Cmp_HjVal
' from its Finally block, so the totals follow the grid even after a failure. The remaining
' handlers move or clear rows, page through neighbouring contracts, recompute after barcode entry
' or merging, and export the grid with product pictures.
Imports NPOI.xssf.UserModel
Imports NPOI.ss.UserModel
Imports System.IO
Imports NPOI.hssf.UserModel
Imports System.Management
Imports lanrinia.MyExcel

Imports System.IO.File
Imports System.Exception
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MainWindow_Menu

Imports lanrinia.MyDJ
Imports lanrinia.Mdl_数据库相关
Imports lanrinia.MyProg.Mdl_公共控件
Imports lanrinia.ExcelProc
Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

#Region "导入导出"

    ''' <summary>
    ''' My_TmpIn_Data is handed to the import dialog and, only when the dialog returns OK, passed on
    ''' to 导入增加行 as the record source, starting at the current row.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim My_TmpIn_Data As New Class_MyInData
        Dim fin As frmIn_Data = New frmIn_Data("销售合同", My_TmpIn_Data)
        fin.Left = MousePosition.X
        fin.Top = MousePosition.Y - 30

        ' Lifts the dialog so its bottom sits 50 pixels above the screen edge, e.g. screen height
        ' 1080, dialog height 400 and top 900 give 1300 > 1080, so top becomes 630.
        If (fin.Top + fin.Height) > Screen.PrimaryScreen.Bounds.Height Then fin.Top = Screen.PrimaryScreen.Bounds.Height - fin.Height - 50
        Dim Dlg_Result As DialogResult = fin.ShowDialog
        ' The result is already held in Dlg_Result, so the form can be disposed before it is
        ' tested.
        fin.Dispose()
        If Dlg_Result <> DialogResult.OK Then Exit Sub


        导入增加行(DGV.CurrentRow.Index, My_TmpIn_Data, True)


    End Sub
    ''' <summary>
    ''' Writes records 0 to IN_Rec_num into consecutive rows from Start_Row, one record per row. j
    ''' advances only when Add_row succeeds, so a rejected record does not use up a row. Returns
    ''' False for an empty source or an exception, otherwise True. Prompt_Flag decides whether the
    ''' error report is shown.
    ''' </summary>
    Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Prog_IO As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last record index, so -1 means there is nothing to import; the
            ' Finally block still refreshes the totals.
            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving the current cell and calling EndEdit commits any edit in progress before rows
            ' are inserted and filled.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress range runs from 1 to IN_Rec_num + 1, one step per record.
            Prog_IO = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Prog_IO.Show(Me)

            MyInData.InData_Err_Init()

            ' Header fields are set from the source only when they carry a value: the customer
            ' only for a 客户 source with a code, and the other two only when neither empty nor
            ' -987654321.
            If MyInData.IN_Ret_Dwlx = "客户" And MyInData.IN_Ret_Dwbh <> "" Then Uc_kh1.SetBh(MyInData.IN_Ret_Dwbh)
            If (MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321") Then cmbdjbz.Text = MyInData.IN_Ret_djbz
            If (MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321") Then cmbxs_type.Text = MyInData.IN_Ret_inck




            Dim j As Integer = Start_Row



            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num
                ' The progress form can stop the import; the loop then exits with i at the first
                ' record not read, which the clamp below relies on.
                If Prog_IO.Get_End_Flag = True Then Exit For
                Prog_IO.Add_1()
                ' DoEvents lets the progress form repaint and register a stop request during the
                ' loop.
                Application.DoEvents()
                ' Past the last row, an empty row is appended at the end (position -1).
                If j > DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                ' When the target row already holds a product, an empty row is inserted there, so
                ' existing lines are pushed down instead of overwritten.
                If DGV.Rows(j).Cells("产品编号").Value.ToString <> "" Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, j, 1)
                End If
                ' A rejected record is logged with its source text and its 1-based record number,
                ' and j stays put, so the next record tries the same row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(i), j, "销售合同", Uc_kh1.GetBh()) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    ' Quantity is always written; price, discount and tax rate only when not
                    ' -987654321, so otherwise whatever Add_row put in those cells stays.
                    DGV.Rows(j).Cells("数量").Value = MyInData.IN_SL(i)
                    If MyInData.IN_DJ(i) <> -987654321 Then
                        DGV.Rows(j).Cells("不含税单价").Value = MyInData.IN_DJ(i)
                    End If
                    If MyInData.IN_ZK(i) <> -987654321 Then
                        DGV.Rows(j).Cells("折扣").Value = MyInData.IN_ZK(i)
                    End If
                    If MyInData.IN_SuiLi(i) <> -987654321 Then
                        DGV.Rows(j).Cells("税率").Value = MyInData.IN_SuiLi(i)
                    End If

                    ' Recomputing as a quantity change derives 数量2 and the amounts from the unit
                    ' price now in the row.
                    Re_Cmp_RowVal(j, "数量")
                    j = j + 1
                End If


            Next
            If Prog_IO.Visible = True Then Prog_IO.Close()
            ' After the loop j may point one past the last row; only then is the current cell
            ' moved to the last row, keeping the same column.
            If j > DGV.Rows.Count - 1 Then
                j = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(j).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' A For loop that runs to the end leaves i one past IN_Rec_num. Clamping keeps the
            ' index passed to the report within the records. After a stop, i is the first record not
            ' read, so it steps back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(i, "")
            Return True
        Catch ex As Exception
            ' The progress form is closed here too, since an exception skips the normal close
            ' above.
            If Prog_IO IsNot Nothing AndAlso Prog_IO.Visible Then Prog_IO.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on every exit path, including the early Return and the Catch, so the total
            ' labels match the grid.
            Re_Cmp_HjVal()
        End Try

    End Function
#End Region
#Region "比较行数值"
    ''' <summary>
    ''' Sums quantity, both amounts and weight over rows that have a product code; non-numeric cells
    ''' are skipped rather than counted as errors. Quantity and weight use OC_format_Num, the money
    ''' totals LOA_Str_dj_xsd.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim hjsl, hjbhsje, hjhsje, hjzl As Decimal
            hjsl = 0
            hjbhsje = 0
            hjhsje = 0
            hjzl = 0
            For i As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(i).Cells("数量").Value) Then hjsl = hjsl + CDec(DGV.Rows(i).Cells("数量").Value)
                    If IsNumeric(DGV.Rows(i).Cells("含税金额").Value) Then hjhsje = hjhsje + CDec(DGV.Rows(i).Cells("含税金额").Value)
                    If IsNumeric(DGV.Rows(i).Cells("不含税金额").Value) Then hjbhsje = hjbhsje + CDec(DGV.Rows(i).Cells("不含税金额").Value)
                    If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) Then hjzl = hjzl + CDec(DGV.Rows(i).Cells("重量小计").Value)
                End If

            Next


            LBhjsl.Text = hjsl.ToString(OC_format_Num)
            lbhjsqje.Text = hjbhsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = hjhsje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = hjzl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Recomputes one row after the column named in ChgSouColName has changed. First it converts
    ''' between the two quantity units, then re-reads every cell, since that step may have rewritten
    ''' 数量 or 数量2, and then derives prices and amounts from the changed value. Any non-numeric cell
    ''' counts as 0.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try

            Dim CpBh As String = ""
            Dim SL, SL2, DpZl, ChengBenDj, BhsDj, HsDj, ZK, SuiLV, HsJe, BhsJE As Decimal

            DpZl = 0
            HsDj = 0
            BhsDj = 0
            ChengBenDj = 0
            SL = 0
            SL2 = 0
            BhsJE = 0
            HsJe = 0
            CpBh = DGV.Rows(R).Cells("产品编号").Value.ToString
            SL = 0
            ' The cell text is assigned to a Decimal through Visual Basic's implicit string
            ' conversion, guarded by IsNumeric.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then SL = DGV.Rows(R).Cells("数量").Value.ToString
            SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = DGV.Rows(R).Cells("数量2").Value.ToString

            DpZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then DpZl = DGV.Rows(R).Cells("单品重量").Value.ToString


            ChengBenDj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then ChengBenDj = DGV.Rows(R).Cells("成本单价").Value.ToString

            BhsDj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then BhsDj = DGV.Rows(R).Cells("不含税单价").Value.ToString

            HsDj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then HsDj = DGV.Rows(R).Cells("含税单价").Value.ToString

            ZK = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then ZK = DGV.Rows(R).Cells("折扣").Value.ToString

            SuiLV = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then SuiLV = DGV.Rows(R).Cells("税率").Value.ToString

            HsJe = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then HsJe = DGV.Rows(R).Cells("含税金额").Value.ToString


            BhsJE = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then BhsJE = DGV.Rows(R).Cells("不含税金额").Value.ToString


            ChengBenDj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then ChengBenDj = DGV.Rows(R).Cells("成本单价").Value.ToString

            ' Only a change in one quantity column rewrites the other; -987654321 is passed
            ' through to Cmp_DwSL_To_Dw2SL for its last two arguments.
            Select Case ChgSouColName
                Case "数量"

                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CpBh, SL, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CpBh, SL2)
            End Select

            ' Values are read again because the Select above may have just changed 数量 or 数量2.
            SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then SL = DGV.Rows(R).Cells("数量").Value.ToString
            SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = DGV.Rows(R).Cells("数量2").Value.ToString

            DpZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then DpZl = DGV.Rows(R).Cells("单品重量").Value.ToString


            ChengBenDj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then ChengBenDj = DGV.Rows(R).Cells("成本单价").Value.ToString

            BhsDj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then BhsDj = DGV.Rows(R).Cells("不含税单价").Value.ToString

            HsDj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then HsDj = DGV.Rows(R).Cells("含税单价").Value.ToString

            ZK = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then ZK = DGV.Rows(R).Cells("折扣").Value.ToString

            SuiLV = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then SuiLV = DGV.Rows(R).Cells("税率").Value.ToString

            HsJe = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then HsJe = DGV.Rows(R).Cells("含税金额").Value.ToString


            BhsJE = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then BhsJE = DGV.Rows(R).Cells("不含税金额").Value.ToString

            Select Case ChgSouColName
                Case "含税金额"
                    Dim DJ_ys As Decimal = 0
                    ' Works back from the tax-inclusive amount: SL 10, ZK 1, SuiLV 0.13 and HsJe
                    ' 113 give DJ_ys 11.3 and a unit price of 10, then 含税单价 11.3 and 不含税金额 100.
                    ' With DJ_ys 0 the existing 不含税单价 is kept.
                    DJ_ys = SL * ZK * (1 + SuiLV)
                    If DJ_ys <> 0 Then
                        Dim ys As Decimal = HsJe / DJ_ys
                        ' Formatting with LOA_Str_dj_xsd and converting back rounds the unit price
                        ' to the configured number of decimals.
                        BhsDj = ys.ToString(LOA_Str_dj_xsd)
                    End If

                    DGV.Rows(R).Cells("含税单价").Value = BhsDj * (1 + SuiLV)
                    DGV.Rows(R).Cells("不含税单价").Value = BhsDj
                    DGV.Rows(R).Cells("不含税金额").Value = BhsDj * SL * ZK
                Case "不含税金额"
                    Dim DJ_ys As Decimal = 0
                    ' Same as the case above without the tax factor, e.g. BhsJE 90, SL 10, ZK 0.9
                    ' give a unit price of 10.
                    DJ_ys = SL * ZK

                    If DJ_ys <> 0 Then
                        Dim ys As Decimal = BhsJE / DJ_ys
                        BhsDj = ys.ToString(LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("含税单价").Value = BhsDj * (1 + SuiLV)
                    DGV.Rows(R).Cells("不含税单价").Value = BhsDj
                    DGV.Rows(R).Cells("含税金额").Value = BhsDj * SL * ZK * (1 + SuiLV)
                Case "含税单价"
                    ' Splits tax out of the inclusive price, e.g. 11.3 at rate 0.13 gives 10. The
                    ' inclusive amount uses the unrounded HsDj, the exclusive amount the rounded
                    ' BhsDj.
                    Dim ys As Decimal = HsDj / (1 + SuiLV)
                    BhsDj = ys.ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = BhsDj
                    DGV.Rows(R).Cells("含税金额").Value = HsDj * SL * ZK
                    DGV.Rows(R).Cells("不含税金额").Value = BhsDj * SL * ZK

                Case "不含税单价"
                    Dim ys As Decimal = BhsDj * (1 + SuiLV)
                    HsDj = ys.ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = HsDj
                    DGV.Rows(R).Cells("含税金额").Value = HsDj * SL * ZK
                    DGV.Rows(R).Cells("不含税金额").Value = BhsDj * SL * ZK

                Case "税率"
                    ' A rate change keeps 含税单价 fixed and recalculates only the tax-exclusive side;
                    ' 含税金额 is not rewritten here.
                    Dim ys As Decimal = HsDj / (1 + SuiLV)
                    BhsDj = ys.ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = BhsDj
                    DGV.Rows(R).Cells("不含税金额").Value = BhsDj * SL * ZK
                Case Else

                    ' Every other column, quantities and discount included, works forward from
                    ' 不含税单价: BhsDj 10, SuiLV 0.13, SL 5, ZK 0.9 give 含税单价 11.3, 含税金额 50.85 and
                    ' 不含税金额 45.
                    Dim ys As Decimal = BhsDj * (1 + SuiLV)
                    HsDj = ys.ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = HsDj
                    DGV.Rows(R).Cells("含税金额").Value = HsDj * SL * ZK
                    DGV.Rows(R).Cells("不含税金额").Value = BhsDj * SL * ZK
            End Select

            ' Weight and cost totals are refreshed for every change, from the quantity read after
            ' the unit conversion.
            DGV.Rows(R).Cells("重量小计").Value = SL * DpZl
            DGV.Rows(R).Cells("成本金额").Value = SL * ChengBenDj

            ' Applies display formatting to this row's cells after the values are written.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
#End Region
#Region "表格的一些操作"
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)

    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)

    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Dgv_init runs only after the user confirms.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub
#End Region
#Region "查看上几张下几张订单"
    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        ' An empty number means there is no earlier contract, and nothing is opened.
        Dim DJbh As String = Get_Up_Djbh(TxtDjbh.Text, "销售合同") '获取上一张单据编号
        If DJbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If

        Ywdj_Look_DJ(DJbh, "销售合同", False, "", False)

        ' The current form closes after opening the other contract unless
        ' LOC_Int_LookNextDj_New_Window_Open is non-zero.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If

    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim DJbh As String = Get_Down_Djbh(TxtDjbh.Text, "销售合同") '获取下一张单据编号
        If DJbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(DJbh, "销售合同", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub



#End Region

    Private Sub BtnRead_htfb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRead_htfb.Click


        ' The text returned by Ret_Bz replaces the content of TxtOther_ydsx; cancelling leaves it
        ' unchanged.
        Dim FindFrm As frmhtfb_find = New frmhtfb_find()
        FindFrm.BtnSelect.Visible = True
        If FindFrm.ShowDialog <> DialogResult.OK Then Exit Sub

        TxtOther_ydsx.Text = FindFrm.Ret_Bz()


    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("销售合同", TxtDjbh.Text)
    End Sub

    ''' <summary>
    ''' The barcode dialog works on DGV directly, so afterwards every row is recomputed as a
    ''' quantity change and the totals are refreshed.
    ''' </summary>
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim i As Integer
        Dim d As frmInput_txm = New frmInput_txm("销售合同", Uc_kh1.GetBh(), DGV, "数量", "不含税单价")
        d.ShowDialog()
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer
        ' After merging rows that share a product code on 数量, each row is recomputed because
        ' merged quantities change the amounts.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("销售业务")
    End Sub

    Private Sub DGV_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV.RowPostPaint

    End Sub

    Private Sub 从销售报价导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从销售报价导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim My_TmpIn_Data As New Class_MyInData
        If My_TmpIn_Data.InData_From_Djbh("销售合同", "销售报价", "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, My_TmpIn_Data, True)

    End Sub

    ''' <summary>
    ''' Keeps the table helper's Dwbh in step with the customer chosen in Uc_kh1.
    ''' </summary>
    Private Sub Uc_kh1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Uc_kh1.LostFocus
        DGV.YwDjTable.Dwbh = Uc_kh1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Menu_销售合同查询()
    End Sub

    ''' <summary>
    ''' For each row, the first product picture is fetched to a local file; the row gets its path
    ''' only when the file exists. The path, or an empty string, is then written to 产品信息 with single
    ''' quotes doubled. The header values and the grid's DataTable then go to Xshtd_T0_Xls_Pic, and
    ''' the table is assigned back as the data source.
    ''' </summary>
    Private Sub btnoutpic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnoutpic.Click
        Dim UIC As UC_imglist = New UC_imglist

        Dim cpbh As String

        For Each dr As DataGridViewRow In DGV.Rows
            cpbh = OC_DbFiledVal_Ret_StrVal(dr.Cells("产品编号").Value)
            Dim tmppath As String = UIC.down_first_pic_to_local_ret_fullpathlocalpic(cpbh)
            If IO.File.Exists(tmppath) Then
                dr.Cells("图片路径").Value = tmppath
            Else
                tmppath = ""
            End If
            CNmain.RunSql("update 产品信息 set 图片路径='" & Strings.Replace(tmppath, "'", "''") & "' where 产品编号='" & Strings.Replace(cpbh, "'", "''") & "'")
        Next
        Dim dh As String = Me.TxtDjbh.Text
        Dim xsry As String = Me.CmbJsr.GetXm()
        Dim hjje As Decimal = OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text)
        Dim dwbh As String = Me.Uc_kh1.GetBh()
        With DGV
            Dim dt As DataTable = .DataSource
            Xshtd_T0_Xls_Pic(dh, xsry, hjje, dwbh, dt)
            .DataSource = dt
        End With


    End Sub


    ''' <summary>
    ''' The picture export button is shown only when LOC_Str_gsmc equals one configured company
    ''' name, and btnchg is hidden whenever saving is visible and enabled.
    ''' </summary>
    Private Sub frmyw_xsbj_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        If LOC_Str_gsmc = "示例贸易有限公司" Then
            Me.btnoutpic.Visible = True
        End If
        If Me.BtnSave.Visible = True And Me.BtnSave.Enabled = True Then
            Me.btnchg.Visible = False
        End If
    End Sub
End Class
