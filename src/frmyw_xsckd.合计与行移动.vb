' Keeps the line grid DGV of a "销售出库单" document consistent and fills it from imported data.
' Re_Cmp_RowVal rebuilds one row after one of its cells changes: it converts between the two
' quantity columns, then derives unit prices and amounts, weight, cost, gross profit and margin.
' Re_Cmp_HjVal totals the rows into the footer labels. 导入增加行 writes each imported record into an
' empty row, calls Re_Cmp_RowVal on it with "数量", and calls Re_Cmp_HjVal once in its Finally
' block. The remaining handlers move or clear rows, step to the neighbouring document, and pick or
' open a linked "生产任务单".
Imports System.Data.DataRowCollection
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Color
Imports System.Math
Imports NPOI.SS
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.mdl_表格中的编码格式化
Imports lanrinia.MyDJ.MDL_Sj_Publ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.DataGridViewYwDj
Imports lanrinia.MyDJ.Class_printf_ywdj
Imports lanrinia.MyProg.Mdl_打印EXCEL
Imports lanrinia.Class_printf_locate
Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums quantity, both amounts, weight and cost over the grid and writes them to the footer
    ''' labels. Gross profit and margin are derived from those totals, not summed per row. Returns
    ''' False after showing the error if any step throws.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Dim Tol_sl As Decimal
        Dim Tol_hsje As Decimal
        Dim Tol_bhsje As Decimal
        Dim Tol_cbje As Decimal
        Dim Tol_zl As Decimal

        Tol_sl = 0
        Tol_hsje = 0
        Tol_bhsje = 0
        Tol_zl = 0
        Tol_cbje = 0
        Try
            For i = 0 To DGV.Rows.Count - 1
                ' Only rows with a product code count, so blank rows and the trailing empty row
                ' add nothing.
                If DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then
                    Continue For
                End If
                ' A non-numeric or empty cell adds nothing instead of failing the whole sum.
                If IsNumeric(DGV.Rows(i).Cells("数量").Value) Then Tol_sl = Tol_sl + CDec(DGV.Rows(i).Cells("数量").Value)
                If IsNumeric(DGV.Rows(i).Cells("含税金额").Value) Then Tol_hsje = Tol_hsje + CDec(DGV.Rows(i).Cells("含税金额").Value)
                If IsNumeric(DGV.Rows(i).Cells("不含税金额").Value) Then Tol_bhsje = Tol_bhsje + CDec(DGV.Rows(i).Cells("不含税金额").Value)
                If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) Then Tol_zl = Tol_zl + CDec(DGV.Rows(i).Cells("重量小计").Value)
                If IsNumeric(DGV.Rows(i).Cells("成本金额").Value) Then Tol_cbje = Tol_cbje + CDec(DGV.Rows(i).Cells("成本金额").Value)
            Next

            LBhjsl.Text = Tol_sl.ToString(OC_format_Num)
            lbhjsqje.Text = Tol_bhsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = Tol_hsje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = Tol_zl.ToString(OC_format_Num)
            lbhjcb.Text = Tol_cbje.ToString(LOA_Str_dj_xsd)
            Dim Tol_xsmll As Decimal
            Dim Xsmll As Decimal
            ' Example: an inclusive total of 200 and a cost total of 150 give a profit of 50.
            ' Cmp_Mll receives the amount first and the profit second.
            Tol_xsmll = Tol_hsje - Tol_cbje '--销售毛利润
            Xsmll = Cmp_Mll(Tol_hsje, Tol_xsmll)
            lbhjxsml.Text = Tol_xsmll.ToString(LOA_Str_dj_xsd)
            ' The value from Cmp_Mll is scaled by 100 for display, so a fraction of 0.25 shows as
            ' "25.00%".
            lbhjmll.Text = (Xsmll * 100).ToString("0.00") & "%"
            Re_Cmp_HjVal = True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Re_Cmp_HjVal = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns True when row R is updated and False after showing the error. Callers pass the
    ''' column the user or an import changed, and that column is taken as the fixed input. Every
    ''' other price and amount cell in the row is recomputed from it.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        '--当一个源数据列变化时，重新计算其它相关数据的函数
        '--ChgSouColName:改变的数值列的名称
        Dim Tol_sl As Decimal
        Dim Tol_dps_zl As Decimal
        Dim Tol_cbdj As Decimal
        Dim Tol_bhsdj As Decimal
        Dim Tol_hsdj As Decimal
        Dim Tol_zk As Decimal
        Dim Tol_sl_ As Decimal

        Dim Tol_sulv_row As Decimal
        Dim Tol_hsje_row As Decimal
        Dim Tol_bhsje_row As Decimal

        Dim Cpbh As String

        Try
            ' The product code drives the conversions between 数量 and 数量2 below.
            Cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            '--取单品重量:
            Tol_sl = 0
            ' The cell text converts implicitly to Decimal. A non-numeric cell leaves 0, so an
            ' empty 折扣 makes every amount below 0, because the discount is a plain multiplier.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Tol_sl = DGV.Rows(R).Cells("数量").Value.ToString
            Tol_sl_ = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then Tol_sl_ = DGV.Rows(R).Cells("数量2").Value.ToString
            Tol_dps_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Tol_dps_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Tol_cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Tol_cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString
            Tol_bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then Tol_bhsdj = DGV.Rows(R).Cells("不含税单价").Value.ToString
            Tol_hsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then Tol_hsdj = DGV.Rows(R).Cells("含税单价").Value.ToString
            Tol_zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Tol_zk = DGV.Rows(R).Cells("折扣").Value.ToString
            Tol_sulv_row = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Tol_sulv_row = DGV.Rows(R).Cells("税率").Value.ToString
            Tol_hsje_row = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then Tol_hsje_row = DGV.Rows(R).Cells("含税金额").Value.ToString
            Tol_bhsje_row = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then Tol_bhsje_row = DGV.Rows(R).Cells("不含税金额").Value.ToString
            Tol_cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Tol_cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString


            ' Only a change to one quantity rewrites the other one, through the product's
            ' conversion. Every other column leaves both quantities alone.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, Tol_sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, Tol_sl_)
                Case Else
            End Select

            ' The row is read again because the step above may have rewritten 数量 or 数量2, and every
            ' later formula uses Tol_sl.
            Tol_sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Tol_sl = DGV.Rows(R).Cells("数量").Value.ToString
            Tol_sl_ = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then Tol_sl_ = DGV.Rows(R).Cells("数量2").Value.ToString
            Tol_dps_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Tol_dps_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            Tol_cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Tol_cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString
            Tol_bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then Tol_bhsdj = DGV.Rows(R).Cells("不含税单价").Value.ToString
            Tol_hsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then Tol_hsdj = DGV.Rows(R).Cells("含税单价").Value.ToString
            Tol_zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Tol_zk = DGV.Rows(R).Cells("折扣").Value.ToString
            Tol_sulv_row = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Tol_sulv_row = DGV.Rows(R).Cells("税率").Value.ToString
            Tol_hsje_row = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then Tol_hsje_row = DGV.Rows(R).Cells("含税金额").Value.ToString
            Tol_bhsje_row = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then Tol_bhsje_row = DGV.Rows(R).Cells("不含税金额").Value.ToString

            ' Each derived unit price is rounded through the LOA_Str_dj_xsd format before it is
            ' multiplied. Amounts are therefore built from the rounded price.
            Select Case ChgSouColName
                Case "含税金额"
                    Dim C_jshsje As Decimal
                    ' Example: quantity 10, discount 1 and tax rate 0.13 give a divisor of 11.3.
                    ' An inclusive amount of 113 then yields an exclusive price of 10, an
                    ' inclusive price of 11.3 and an exclusive amount of 100.
                    C_jshsje = Tol_sl * Tol_zk * (1 + Tol_sulv_row)
                    ' With a zero quantity or discount the divisor is 0, so the previous exclusive
                    ' price is kept and the other cells are rebuilt from it.
                    If C_jshsje <> 0 Then
                        Tol_bhsdj = (Tol_hsje_row / C_jshsje).ToString(LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("含税单价").Value = Tol_bhsdj * (1 + Tol_sulv_row)
                    DGV.Rows(R).Cells("不含税单价").Value = Tol_bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk
                Case "不含税金额"
                    Dim C_jshsje As Decimal
                    ' The tax factor is left out here because the exclusive amount carries no tax.
                    C_jshsje = Tol_sl * Tol_zk
                    If C_jshsje <> 0 Then
                        Tol_bhsdj = (Tol_bhsje_row / C_jshsje).ToString(LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("含税单价").Value = Tol_bhsdj * (1 + Tol_sulv_row)
                    DGV.Rows(R).Cells("不含税单价").Value = Tol_bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk * (1 + Tol_sulv_row)
                Case "含税单价"
                    ' Example: an inclusive price of 11.3 at rate 0.13 gives an exclusive price of
                    ' 10.
                    Tol_bhsdj = (Tol_hsdj / (1 + Tol_sulv_row)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = Tol_bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = Tol_hsdj * Tol_sl * Tol_zk
                    DGV.Rows(R).Cells("不含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk '--销售的无数量2，应该没有问题
                Case "不含税单价"
                    Tol_hsdj = (Tol_bhsdj * (1 + (Tol_sulv_row))).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = Tol_hsdj
                    DGV.Rows(R).Cells("含税金额").Value = Tol_hsdj * Tol_sl * Tol_zk
                    DGV.Rows(R).Cells("不含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk
                ' A rate change keeps the inclusive price and the inclusive amount. Only the
                ' exclusive price and the exclusive amount move.
                Case "税率"
                    Tol_bhsdj = (Tol_hsdj / (1 + Tol_sulv_row)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = Tol_bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk
                ' Covers 数量, 数量2, 折扣 and any other column. The exclusive price is kept as the
                ' base. Example: price 10, rate 0.13, quantity 5 and discount 0.9 give an
                ' inclusive price of 11.3, an inclusive amount of 50.85 and an exclusive amount of
                ' 45.
                Case Else
                    Tol_hsdj = (Tol_bhsdj * (1 + (Tol_sulv_row))).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = Tol_hsdj
                    DGV.Rows(R).Cells("含税金额").Value = Tol_hsdj * Tol_sl * Tol_zk
                    DGV.Rows(R).Cells("不含税金额").Value = Tol_bhsdj * Tol_sl * Tol_zk '--不含銷售訂單時沒有數量2

            End Select


            ' Weight and cost always follow the current quantity, whatever column changed.
            DGV.Rows(R).Cells("重量小计").Value = Tol_sl * Tol_dps_zl

            DGV.Rows(R).Cells("成本金额").Value = Tol_sl * Tol_cbdj

            '--销售毛利=销售金额-成本
            DGV.Rows(R).Cells("销售毛利").Value = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("含税金额").Value) - OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("成本金额").Value)

            '--毛利率(前面是要取配置文件)"0.00%")=销售毛利/销售金额*100

            DGV.Rows(R).Cells("毛利率").Value = (Cmp_Mll(OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("含税金额").Value), OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("销售毛利").Value)) * 100).ToString("0.00") & "%"


            '-格式化表格行
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            ' Formatting runs last so it sees the final values of the row.
            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Re_Cmp_RowVal = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Writes the records held in MyInData into the grid from Start_Row on. Filled rows are pushed
    ''' down rather than overwritten. Failed records are collected for an optional report, and the
    ''' footer totals are refreshed in every outcome.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        '--从起始的行中查找第一个空行,新单导入,现时显示行的下一行,修改单,则是最后一行下一行
        '-查找一空行：即产品编号为空即可

        '-添加一进度条,数据量不会太高，就添加了哦
        Dim Frm_proc As frmproc_in
        Dim I_Start As Integer
        Dim I_Out As Integer

        Try
            ' IN_Rec_num is the last record index, so -1 means there is nothing to import. The
            ' Finally block still recomputes the totals.
            If MyInData.IN_Rec_num = -1 Then
                导入增加行 = False
                Exit Function
            End If
            ' Moving the current cell and ending the edit commits any pending cell value before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            ' The progress bar counts records from 1, which is why its range is IN_Rec_num + 1.
            Frm_proc = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Frm_proc.Show(Me)

            '--导入错误初始化
            MyInData.InData_Err_Init()
            ' The customer is set before the loop because Add_row receives Uc_kh1.GetBh for every
            ' product.
            If MyInData.IN_Ret_Dwlx = "客户" And MyInData.IN_Ret_Dwbh <> "" Then
                '--加入单位编号:
                Uc_kh1.SetBh(MyInData.IN_Ret_Dwbh)
            End If

            ' "-987654321" and the empty string both mean the value was not supplied, so the combo
            ' keeps its current text.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then
                Me.cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then
                Me.cmbxs_type.Text = MyInData.IN_Ret_inck
            End If
            I_Start = Start_Row
            For I_Out = 0 To MyInData.IN_Rec_num
                ' The progress form can stop the import. Records already written stay in the grid.
                If Frm_proc.Get_End_Flag = True Then Exit For
                Frm_proc.Add_1()
                ' DoEvents lets the progress form repaint and register a stop request during the
                ' loop.
                Application.DoEvents()
                ' Past the last row, one empty row is appended so that I_Start is always a valid
                ' index.
                If I_Start > DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If
                ' An occupied row gets an empty row inserted at its position, so existing lines
                ' shift down instead of being overwritten.
                If DGV.Rows(I_Start).Cells("产品编号").Value.ToString <> "" Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I_Start, 1)
                End If
                ' On failure the source text and the 1-based record number go to the error list.
                ' I_Start does not advance, so the next record reuses the same empty row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(I_Out), I_Start, "销售出库单", Uc_kh1.GetBh) = False Then

                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(I_Out), I_Out + 1)

                Else

                    DGV.Rows(I_Start).Cells("数量").Value = MyInData.IN_SL(I_Out)

                    ' -987654321 marks a missing price, discount or rate, and the cell then keeps
                    ' what Add_row put there.
                    If MyInData.IN_DJ(I_Out) <> -987654321 Then
                        DGV.Rows(I_Start).Cells("不含税单价").Value = MyInData.IN_DJ(I_Out)
                        '-不再根据配置采用什么法则，在下一行进行计算，在计算中会根据实际情况进行相应的折扣计算
                    End If

                    If MyInData.IN_ZK(I_Out) <> -987654321 Then
                        DGV.Rows(I_Start).Cells("折扣").Value = MyInData.IN_ZK(I_Out)
                    End If

                    If MyInData.IN_SuiLi(I_Out) <> -987654321 Then
                        DGV.Rows(I_Start).Cells("税率").Value = MyInData.IN_SuiLi(I_Out)
                    End If

                    If IsNothing(MyInData.IN_Mxbz) = False Then
                        If MyInData.IN_Mxbz(I_Out) <> "-987654321" Then
                            DGV.Rows(I_Start).Cells("备注").Value = MyInData.IN_Mxbz(I_Out)
                        End If
                    End If
                    ' Passing "数量" rebuilds 数量2, then the inclusive price and both amounts from
                    ' the exclusive price set above.
                    Re_Cmp_RowVal(I_Start, "数量")
                    If MyInData.IN_Read_ywlx = "销售订单" Then
                        DGV.Rows(I_Start).Cells("销售订单编号").Value = MyInData.IN_Ret_Djbh
                    End If

                    ' For rows linked to an order, the ordered quantity and the quantity already
                    ' shipped are looked up by order number and product code.
                    If DGV.Rows(I_Start).Cells("销售订单编号").Value <> "" Then
                        Dim Cv_dds As Decimal
                        Dim Cv_ksds As Decimal
                        Dim Cv_ycjs As Decimal
                        Dim Cv_yrks As Decimal
                        Dim Cv_yycks As Decimal
                        Dim Cv_pdqsl As Decimal
                        Cv_dds = 0
                        Cv_ksds = 0
                        Cv_ycjs = 0
                        Cv_yrks = 0
                        Cv_yycks = 0
                        Cv_pdqsl = 0

                        If Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("销售订单", "销售出库单", DGV.Rows(I_Start).Cells("销售订单编号").Value, DGV.Rows(I_Start).Cells("产品编号").Value, _
                                                                                                      Cv_dds, Cv_ksds, Cv_ycjs, Cv_yrks, Cv_yycks, Cv_pdqsl) Then
                            DGV.Rows(I_Start).Cells("订单数").Value = Cv_dds
                            DGV.Rows(I_Start).Cells("已出库数").Value = Cv_ycjs
                        Else
                            ' A failed lookup shows zeros rather than stale figures.
                            DGV.Rows(I_Start).Cells("订单数").Value = 0
                            DGV.Rows(I_Start).Cells("已出库数").Value = 0
                        End If
                    End If

                    DGV.Rows(I_Start).Cells("id").Value = 0

                    ' The target row advances only after a successful record.
                    I_Start = I_Start + 1

                End If
            Next
            If Frm_proc.Visible = True Then Frm_proc.Close()
            ' When the import ends past the last row, the current cell moves to the last row and
            ' keeps its column.
            If I_Start > DGV.Rows.Count - 1 Then
                I_Start = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I_Start).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a complete For loop, I_Out is IN_Rec_num + 1, so it is clamped to the last
            ' index before the error report. After a stop, it is the first record not read, so it
            ' steps back one.
            If I_Out > MyInData.IN_Rec_num Then I_Out = MyInData.IN_Rec_num Else I_Out = I_Out - 1
            ' Prompt_Flag only controls the report. Errors are collected either way.
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(I_Out, "")
            End If
            导入增加行 = True
        Catch ex As Exception
            ' The progress form is closed here too, so a failure does not leave it open.
            If Frm_proc IsNot Nothing AndAlso Frm_proc.Visible Then Frm_proc.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            导入增加行 = False
            Exit Function
        Finally
            ' Runs on success, on failure and on the early exit, so the footer totals always match
            ' the grid.
            Re_Cmp_HjVal()
        End Try
    End Function


    ''' <summary>
    ''' Moving the selected row is left entirely to the grid's table helper.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        '-上移一个
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        '-下移一个
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only an explicit No cancels. Yes goes on to reinitialise the grid through Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        '--初始化表格
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim Dj_Up_Djbh As String
        ' An empty result means no earlier "销售出库单" exists relative to the number shown.
        Dj_Up_Djbh = Get_Up_Djbh(TxtDjbh.Text, "销售出库单")
        If Dj_Up_Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Dj_Up_Djbh, "销售出库单", False, "", False)
        ' When LOC_Int_LookNextDj_New_Window_Open is 0, the opened document replaces this window.
        ' Any other value leaves both open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Dj_Up_Djbh As String
        ' Same flow as the previous button, but searching forward. The variable name is reused
        ' from it.
        Dj_Up_Djbh = Get_Down_Djbh(TxtDjbh.Text, "销售出库单")
        If Dj_Up_Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Dj_Up_Djbh, "销售出库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        ' Shows the recorded operations for the document number currently in TxtDjbh.
        Dj_Operation_History_Look("销售出库单", TxtDjbh.Text)
    End Sub

    ''' <summary>
    ''' The picked "生产任务单" number replaces the text box contents. What an empty pick returns depends
    ''' on Select_Djbh.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        '-选择生产任务单编号:
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' Nothing opens when no task number is filled in. Otherwise the task document opens in
        ' "查看" mode.
        If txtscrwdh.Text <> "" Then
            Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub

End Class
