Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu

Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    '装入单据 Copy_Flag如果为 TRUE 表示想拷贝到其他信息
    Public Function Load_Dj(ByVal Djbh As String, Optional ByVal Copy_Flag As Boolean = False) As Boolean
        ' The reader is declared outside the Try so that Finally can close it on every path,
        ' including the early returns.
        Dim mydbread As OleDbDataReader = Nothing
        Dim i As Integer = -1
        ' A Nothing or empty voucher number fails at once and leaves the form unchanged. Because
        ' this return comes before the Try, the totals are not recalculated.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' The grid is initialized only when it has no data source yet, so a form that is already
        ' set up keeps its columns.
        If DGV.DataSource Is Nothing Then Dgv_init()
        Try
            ' Doubling single quotes keeps a number that contains an apostrophe inside the SQL
            ' literal.
            SqlStr = "select 仓库,退货,转入仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,经手人,制单人,单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='采购入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            CNmain.RunSql(SqlStr, mydbread)
            ' A missing voucher is reported and returns False. Finally still closes the reader and
            ' recalculates the totals from whatever the grid holds.
            If Not mydbread.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first header row in id order is read.
            mydbread.Read()
            ' When copying, the voucher number, date and Sou_djbh keep their current values, so
            ' the loaded content lands under the number already on screen.
            If Copy_Flag = False Then
                Sou_djbh = mydbread("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = mydbread("日期")
            End If
            Uc_Gys1.SetBh(mydbread("单位编号").ToString)
            cmbck.Text = OC_DbFiledVal_Ret_StrVal(mydbread("仓库"))
            ' The purchase type is stored in and read from the 转入仓库 column. 导入增加行 fills the same
            ' box from IN_Ret_inck.
            cmbcg_type.Text = OC_DbFiledVal_Ret_StrVal(mydbread("转入仓库"))
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(mydbread("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("生产任务单_单据编号"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计重量")).ToString(OC_format_Num)
            ' The return flag is taken from the source in both load and copy. The Dj_TH_Flag
            ' setter then updates the title and LbTh_State, which the print balance logic reads.
            Sou_Dj_TH_Flag = OC_DbFiledVal_Ret_BooleanVal(mydbread("退货"))
            Dj_TH_Flag = Sou_Dj_TH_Flag
            ' A copy always starts unreviewed and not void, and leaves Sou_Dj_Sh_Flag as it was.
            If Copy_Flag Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                ' Sou_djbh was set above before Dj_Sh_Flag is assigned, so the review label shows
                ' 已审核 or 待审核 instead of staying blank.
                Sou_Dj_Sh_Flag = mydbread("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = mydbread("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送备注"))
                ' The push, review and void detail panels appear only for a reviewed voucher. The
                ' void panel also needs the void flag, so an unreviewed void voucher shows neither
                ' panel.
                If Dj_Sh_Flag Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(mydbread("审核人"))
                    If Dj_ZF_Flag Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(mydbread("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("作废日期"))
                    End If
                    ' Each date label is reformatted only when its text parses as a date. Empty or
                    ' odd values are left as read.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If
            ' When the grid setup call returns False, loading stops here and no detail rows are
            ' added.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购入库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            SqlStr = "select id,产品编号,数量,单价,折扣,税率,税后单价,备注,批次,订单单据编号,单品重量,成本单价,当前工序,收款单号,发票票号,发票类型,开票日期,结款,保质期,生产日期,到期日期 from 业务单据明细 where 业务类型='采购入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            ' The header reader is closed before the variable is reused for the detail query.
            mydbread.Close()
            CNmain.RunSql(SqlStr, mydbread)
            ' i starts at -1, so the first detail row goes to grid row 0 and each later one to the
            ' next index.
            While mydbread.Read
                i += 1
                DGV.YwDjTable.Add_row(DGV, mydbread("产品编号"), i, "采购入库单", Uc_Gys1.GetBh())
                DGV.Rows(i).Cells("数量").Value = mydbread("数量")
                ' The stored 单价 is the untaxed price. 当前工序 fills 货架号 and 收款单号 fills 付款单号.
                DGV.Rows(i).Cells("不含税单价").Value = mydbread("单价")
                DGV.Rows(i).Cells("折扣").Value = mydbread("折扣")
                DGV.Rows(i).Cells("税率").Value = mydbread("税率")
                DGV.Rows(i).Cells("备注").Value = mydbread("备注")
                DGV.Rows(i).Cells("批次").Value = mydbread("批次")
                DGV.Rows(i).Cells("单品重量").Value = mydbread("单品重量")
                DGV.Rows(i).Cells("成本单价").Value = mydbread("成本单价")
                DGV.Rows(i).Cells("货架号").Value = mydbread("当前工序")
                DGV.Rows(i).Cells("付款单号").Value = mydbread("收款单号")
                DGV.Rows(i).Cells("发票票号").Value = mydbread("发票票号")
                DGV.Rows(i).Cells("发票类型").Value = mydbread("发票类型")
                DGV.Rows(i).Cells("开票日期").Value = mydbread("开票日期")
                DGV.Rows(i).Cells("结款").Value = OC_DbFiledVal_Ret_BooleanVal(mydbread("结款"))
                DGV.Rows(i).Cells("保质期").Value = mydbread("保质期")
                DGV.Rows(i).Cells("生产日期").Value = mydbread("生产日期")
                DGV.Rows(i).Cells("到期日期").Value = mydbread("到期日期")
                ' A copy gets id 0 on every line. A plain load keeps the stored detail ids.
                DGV.Rows(i).Cells("id").Value = IIf(Copy_Flag, 0, mydbread("id"))
                Dim ddbh As String = OC_DbFiledVal_Ret_StrVal(mydbread("订单单据编号"))
                DGV.Rows(i).Cells("采购订单编号").Value = ddbh
                ' The order matters here. The quantity pass derives 数量2 and the amounts from the
                ' untaxed price. The stored taxed price is then written and recalculated, so it
                ' wins and the untaxed price and amounts are derived again from it.
                Fill_Dd_Sl(i, ddbh)
                Re_Cmp_RowVal(i, "数量")
                DGV.Rows(i).Cells("含税单价").Value = mydbread("税后单价")
                Re_Cmp_RowVal(i, "含税单价")
            End While
            ' Pictures are read under the source number and then bound to the number in TxtDjbh.
            ' On a copy, that is the new voucher's number.
            ywdj_pic.ywdj_pic.load_ywdj_pic("采购入库单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A void voucher is locked even if the window was opened in an editable state.
            If Dj_ZF_Flag Then Lock_All()
            ' The change menu button is shown only on reviewed vouchers. frmyw_cgrkd_Shown hides
            ' it again when saving is possible.
            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are rebuilt on success and failure alike, so the total labels always match
            ' the grid after a load attempt.
            If Not IsNothing(mydbread) Then mydbread.Close()
            Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Shows the ordered and already received quantities of a line linked to a purchase order (0
    ''' when the lookup fails).
    ''' </summary>
    Private Sub Fill_Dd_Sl(ByVal R As Integer, ByVal ddbh As String)
        ' Without an order number the two order columns keep their current values.
        If ddbh = "" Then Exit Sub
        Dim dds, yrks, ycks, pdqsl, pdqje, yksl As Decimal
        ' The lookup returns six figures, and only the ordered and already received quantities are
        ' shown. A failed lookup writes 0 to both.
        If Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("采购订单", "采购入库单", ddbh, DGV.Rows(R).Cells("产品编号").Value.ToString, dds, yrks, ycks, pdqsl, pdqje, yksl) Then
            DGV.Rows(R).Cells("订单数").Value = dds
            DGV.Rows(R).Cells("已入库数").Value = yrks
        Else
            DGV.Rows(R).Cells("订单数").Value = 0
            DGV.Rows(R).Cells("已入库数").Value = 0
        End If
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' With an empty printer name and no edit flag, Prn_Dj takes the interactive path with the
        ' options dialog.
        Prn_Dj("", False, "")
    End Sub

    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                ' Every numeric column goes through the same path: its text is evaluated by CmpGs,
                ' written back as a Decimal, and the row is recalculated with the edited column as
                ' the source.
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "单品重量"
                    Dim Val As String = "", OutputValue As Decimal = 0
                    ' A DBNull cell is treated as empty and ends up as 0.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    If Val <> "" Then
                        OutputValue = CmpGs(Val)
                        ' A result above OC_Max_Val is reset to 0 after the warning, so the row is
                        ' recalculated with 0.
                        If OutputValue > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            OutputValue = 0
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = OutputValue
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "批次"
                    ' A batch brings its production and expiry dates from the chosen warehouse.
                    Dim rq1 As String = "", rq2 As String = "", pcval As String = "", kcsl As Decimal = 0
                    ' The batch lookup uses the row's product, the warehouse in cmbck and the
                    ' entered batch. Its results come back through the ByRef arguments.
                    Sp.PC_Read_scrq_dqrq(DGV.Rows(e.RowIndex).Cells("产品编号").Value.ToString, cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), rq1, rq2, pcval, kcsl)
                    ' Only non-empty results overwrite the date and shelf-life cells, so typed
                    ' values survive a batch with no stored dates.
                    If rq1 <> "" Then DGV.Rows(e.RowIndex).Cells("生产日期").Value = rq1
                    If rq2 <> "" Then DGV.Rows(e.RowIndex).Cells("到期日期").Value = rq2
                    If pcval <> "" Then DGV.Rows(e.RowIndex).Cells("保质期").Value = pcval
                Case "生产日期", "保质期"
                    ' Editing the production date or the shelf life recomputes the expiry date of
                    ' that row.
                    DGV.YwDjTable.cmp_dqrq(DGV, e.RowIndex)
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Totals are recalculated after every edit in any column, even when the recalculation
            ' above failed.
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right click while BtnEdit is enabled.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' Lock_All hides BtnEdit. A locked voucher therefore gets only the view, picture and
            ' invoice-data items.
            If BtnEdit.Visible = False Then
                ' A locked receipt still offers viewing and the invoice-data change.
                For Each TSM As ToolStripItem In ContextMenuStrip_Edit.Items
                    TSM.Visible = (TSM.Name = 查看产品ToolStripMenuItem.Name Or TSM.Name = 查看产品图片ToolStripMenuItem.Name Or TSM.Name = 更改产品的开票信息ToolStripMenuItem.Name)
                Next
            Else
                For Each TSM As ToolStripItem In ContextMenuStrip_Edit.Items
                    TSM.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim Tol_sl As Decimal = 0, Tol_hsje As Decimal = 0, Tol_bhsje As Decimal = 0, Tol_zl As Decimal = 0
            For i As Integer = 0 To DGV.Rows.Count - 1
                ' Rows without a product number are left out of the totals, matching how
                ' Check_Save counts lines.
                If DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then Continue For
                ' Non-numeric cells add nothing instead of failing. Example: amounts 100 and 50.5
                ' on two product rows give 150.5 in lbhjje, formatted by LOA_Str_dj_xsd.
                If IsNumeric(DGV.Rows(i).Cells("数量").Value) Then Tol_sl += CDec(DGV.Rows(i).Cells("数量").Value)
                If IsNumeric(DGV.Rows(i).Cells("含税金额").Value) Then Tol_hsje += CDec(DGV.Rows(i).Cells("含税金额").Value)
                If IsNumeric(DGV.Rows(i).Cells("不含税金额").Value) Then Tol_bhsje += CDec(DGV.Rows(i).Cells("不含税金额").Value)
                If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) Then Tol_zl += CDec(DGV.Rows(i).Cells("重量小计").Value)
            Next
            ' Quantity and weight use the number format, while both amount totals use the voucher
            ' decimal format. The print routines read these labels, so they must be current before
            ' printing.
            LBhjsl.Text = Tol_sl.ToString(OC_format_Num)
            lbhjsqje.Text = Tol_bhsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = Tol_hsje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = Tol_zl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recalculates one row after ChgSouColName changed: 数量/数量2 through the unit conversion, then
    ''' prices and amounts from the untaxed price, then weight and cost.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            ' Num reads a cell of row R as a Decimal and returns 0 for empty or non-numeric text,
            ' so later arithmetic never fails on blank cells.
            Dim Num = Function(col As String) As Decimal
                          If IsNumeric(DGV.Rows(R).Cells(col).Value.ToString) Then Return CDec(DGV.Rows(R).Cells(col).Value.ToString)
                          Return 0
                      End Function
            Dim Cpbh As String = DGV.Rows(R).Cells("产品编号").Value.ToString
            ' The conversion runs only when 数量 or 数量2 changed. The other direction is written into
            ' its cell before the amounts are computed.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, Num("数量"), "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, Num("数量2"))
            End Select
            ' These values are read after the conversion, so sl holds the converted 数量 when 数量2
            ' was edited.
            Dim sl As Decimal = Num("数量"), zl As Decimal = Num("单品重量"), cbdj As Decimal = Num("成本单价")
            Dim bhsdj As Decimal = Num("不含税单价"), hsdj As Decimal = Num("含税单价"), zk As Decimal = Num("折扣")
            Dim sulv As Decimal = Num("税率"), hsje As Decimal = Num("含税金额"), bhsje As Decimal = Num("不含税金额")
            Dim divisor As Decimal
            Select Case ChgSouColName
                Case "含税金额"
                    ' Example: 含税金额 113, quantity 10, discount 1, rate 0.13 give a divisor of
                    ' 11.3. The untaxed price is 10, the taxed price 11.3 and the untaxed amount
                    ' 100.
                    divisor = sl * zk * (1 + sulv)
                    ' Rounding through ToString with the voucher format happens before the price
                    ' is written back. A zero divisor leaves the price as the cell already held.
                    If divisor <> 0 Then bhsdj = (hsje / divisor).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = bhsdj * (1 + sulv)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * sl * zk
                Case "不含税金额"
                    ' The untaxed amount divided by quantity times discount gives the untaxed
                    ' price. The taxed amount is rebuilt from that rounded price, so it can differ
                    ' slightly from an earlier value.
                    divisor = sl * zk
                    If divisor <> 0 Then bhsdj = (bhsje / divisor).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = bhsdj * (1 + sulv)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = bhsdj * sl * zk * (1 + sulv)
                Case "含税单价"
                    ' The taxed price stays fixed. The untaxed price is derived and rounded, and
                    ' the taxed amount uses the unrounded taxed price. Example: 11.3 at 0.13 gives
                    ' 10.
                    bhsdj = (hsdj / (1 + sulv)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = hsdj * sl * zk
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * sl * zk
                ' A new rate keeps the taxed price and changes only the untaxed price and amount.
                ' The taxed amount is not rewritten.
                Case "税率"
                    bhsdj = (hsdj / (1 + sulv)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * sl * zk
                ' All other sources, such as quantity, discount, untaxed price and weight, treat
                ' the untaxed price as the base. Example: 10 at 0.13 gives 11.3. With quantity 5
                ' and discount 1, the amounts are 56.5 and 50.
                Case Else
                    hsdj = (bhsdj * (1 + sulv)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = hsdj
                    DGV.Rows(R).Cells("含税金额").Value = hsdj * sl * zk
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * sl * zk
            End Select
            ' Weight and cost subtotals are refreshed whichever column changed.
            DGV.Rows(R).Cells("重量小计").Value = sl * zl
            DGV.Rows(R).Cells("成本金额").Value = sl * cbdj
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim I_Start As Integer
        Dim I_Out As Integer
        Dim Frm_proc As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last record index. -1 means nothing to import, and the loop below
            ' runs IN_Rec_num + 1 times.
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and ending the edit commits any pending cell edit before
            ' rows are inserted. This needs a current row, which Import_From checks.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress window counts from 1 to the number of records.
            Frm_proc = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Frm_proc.Show(Me)
            MyInData.InData_Err_Init()
            ' The supplier, remark, type and task number are taken from the import only when it
            ' supplies them. A value of "-987654321" is skipped just like an empty one.
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then cmbcg_type.Text = MyInData.IN_Ret_inck
            If MyInData.IN_Ret_Scrwd_Djbh <> "" Then txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh
            I_Start = Start_Row
            For I_Out = 0 To MyInData.IN_Rec_num
                ' The progress window can stop the import between records.
                If Frm_proc.Get_End_Flag = True Then Exit For
                Frm_proc.Add_1()
                ' DoEvents keeps the progress window responsive, so its stop flag can be seen.
                Application.DoEvents()
                ' When past the end of the grid, an empty row is appended. When the target row
                ' already holds a product, an empty row is inserted there, so existing lines move
                ' down instead of being overwritten.
                If I_Start > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                If DGV.Rows(I_Start).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I_Start, 1)
                ' A product that cannot be added is logged with its source text and 1-based record
                ' number. I_Start does not advance, so the next record reuses the row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(I_Out), I_Start, "采购入库单", Uc_Gys1.GetBh) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(I_Out), I_Out + 1)
                    Continue For
                End If
                ' The quantity is always written. Price, discount, rate and remark are written
                ' only when their array exists and the entry is not the skip marker.
                DGV.Rows(I_Start).Cells("数量").Value = MyInData.IN_SL(I_Out)
                If Not IsNothing(MyInData.IN_DJ) Then
                    If MyInData.IN_DJ(I_Out) <> -987654321 Then DGV.Rows(I_Start).Cells("不含税单价").Value = MyInData.IN_DJ(I_Out)
                End If
                If Not IsNothing(MyInData.IN_ZK) Then
                    If MyInData.IN_ZK(I_Out) <> -987654321 Then DGV.Rows(I_Start).Cells("折扣").Value = MyInData.IN_ZK(I_Out)
                End If
                If Not IsNothing(MyInData.IN_SuiLi) Then
                    If MyInData.IN_SuiLi(I_Out) <> -987654321 Then DGV.Rows(I_Start).Cells("税率").Value = MyInData.IN_SuiLi(I_Out)
                End If
                If Not IsNothing(MyInData.IN_Mxbz) Then
                    If MyInData.IN_Mxbz(I_Out) <> "-987654321" Then DGV.Rows(I_Start).Cells("备注").Value = MyInData.IN_Mxbz(I_Out)
                End If
                ' Recalculating from quantity fills 数量2 and both amounts before the order link is
                ' set.
                Re_Cmp_RowVal(I_Start, "数量")
                ' Lines brought in from an order, or from an arrival or inspection made from one,
                ' keep the purchase order they belong to.
                Dim ddbh As String = ""
                ' An import from an order links every line to that order. Other sources use the
                ' per-record order numbers, and only within that array's bounds.
                If MyInData.IN_Read_ywlx = "采购订单" Then
                    ddbh = MyInData.IN_Ret_Djbh
                ElseIf Not IsNothing(MyInData.IN_DDbh) Then
                    If I_Out <= MyInData.IN_DDbh.GetUpperBound(0) Then ddbh = OC_DbFiledVal_Ret_StrVal(MyInData.IN_DDbh(I_Out))
                End If
                DGV.Rows(I_Start).Cells("采购订单编号").Value = ddbh
                Fill_Dd_Sl(I_Start, ddbh)
                ' id 0 marks each imported line as new.
                DGV.Rows(I_Start).Cells("id").Value = 0
                I_Start += 1
            Next
            If Frm_proc.Visible = True Then Frm_proc.Close()
            ' When the rows ran past the end, the cursor is clamped to the last row in the same
            ' column.
            If I_Start > DGV.Rows.Count - 1 Then
                I_Start = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I_Start).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a full run the loop leaves I_Out at IN_Rec_num + 1, which is clamped back.
            ' After a stop, I_Out is reduced by one. Example: IN_Rec_num 4 gives 4 when finished,
            ' and 1 when stopped at record 2.
            If I_Out > MyInData.IN_Rec_num Then I_Out = MyInData.IN_Rec_num Else I_Out = I_Out - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(I_Out, "")
            Return True
        Catch ex As Exception
            ' The progress window is closed on failure too, and Finally still recalculates the
            ' totals.
            If Frm_proc IsNot Nothing AndAlso Frm_proc.Visible Then Frm_proc.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Answering No keeps the grid. Otherwise Dgv_init rebuilds it empty.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        ' An empty result means there is no earlier receipt, and the window stays as it is.
        Dim Djbh As String = Get_Up_Djbh(TxtDjbh.Text, "采购入库单")
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Djbh, "采购入库单", False, "", False)
        ' With LOC_Int_LookNextDj_New_Window_Open at 0, this window closes after the other voucher
        ' opens, so the new one takes its place.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Djbh As String = Get_Down_Djbh(TxtDjbh.Text, "采购入库单")
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        ' The same flag decides whether browsing to the next voucher replaces this window.
        Ywdj_Look_DJ(Djbh, "采购入库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("采购入库单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The chosen production task number is written straight into the text box.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' The linked task opens in view mode only when a number is filled in.
        If txtscrwdh.Text <> "" Then Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        ' Changing the warehouse updates the grid's current warehouse and refreshes the stock of
        ' each product row for that warehouse.
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each Dr As DataGridViewRow In DGV.Rows
            Dim cpbh As String = OC_DbFiledVal_Ret_StrVal(Dr.Cells("产品编号").Value)
            If cpbh <> "" Then Dr.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(cpbh, cmbck.Text, 0)
        Next
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The scan dialog writes quantities and untaxed prices into DGV directly, so every row is
        ' recalculated from quantity afterwards and the totals are rebuilt.
        Dim fwin As New frmInput_txm("采购入库单", Uc_Gys1.GetBh, DGV, "数量", "不含税单价")
        fwin.ShowDialog()
        For i As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After rows with the same product are merged, every row is recalculated from quantity and
        ' the totals are rebuilt.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For i As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub Import_From(ByVal Sou_Ywlx As String)
        ' The import inserts at the current row, so a selected row is required.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        ' When reading the source voucher fails, nothing is imported.
        If MyInData.InData_From_Djbh("采购入库单", Sou_Ywlx, "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, MyInData, True)
    End Sub

    Private Sub 导入采购订单的产品清单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入采购订单的产品清单ToolStripMenuItem.Click
        Import_From("采购订单")
    End Sub

    Private Sub 导入采购到货单的产品清单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入采购到货单的产品清单ToolStripMenuItem.Click
        Import_From("采购到货单")
    End Sub

    Private Sub 导入采购验收单的产品清单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入采购验收单的产品清单ToolStripMenuItem.Click
        ' Inspection lists are read under the type name 采购验收.
        Import_From("采购验收")
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("采购业务")
    End Sub

    Private Sub Uc_Gys1_LostFocus(sender As Object, e As EventArgs) Handles Uc_Gys1.LostFocus
        ' The grid takes the supplier number when the supplier control loses focus. Add_row calls
        ' in this file also pass it explicitly.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        Menu_采购入库单查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Each menu change first checks the voucher date with Check_JZ_Date and stops when it
        ' returns False.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim Djbh_arr() As String = {TxtDjbh.Text}
        ' On success the voucher is reloaded from the database, so the form shows the stored
        ' remark.
        If Chg_Djbz_Window(Djbh_arr, "采购入库单") = True Then Load_Dj(TxtDjbh.Text, False)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim Djbh_arr() As String = {TxtDjbh.Text}
        ' After a state change, the reload refreshes the state label and the state date panel.
        If Chg_DjZT_Window(Djbh_arr, "采购入库单") = True Then Load_Dj(TxtDjbh.Text, False)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The change menu opens at the current mouse position.
        ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggling the picture list also updates the link text to match the new visibility.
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

    Private Sub frmyw_cgrkd_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' On an editable window the change button is hidden, overriding what Load_Dj set from the
        ' review flag.
        If BtnSave.Visible = True And BtnSave.Enabled = True Then btnchg.Visible = False
    End Sub

    Private Sub 更改产品的开票信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改产品的开票信息ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        ' The product numbers and ids of the selected rows are passed together. The call stops
        ' when no row is selected.
        Dim cpbhs() As String = DGV.YwDjTable.Dgv_Get_Select_Row_ret_colname_arr_string(DGV, "产品编号")
        Dim ids() As Int64 = DGV.YwDjTable.Dgv_Get_Select_Row_ret_colname_arr_long(DGV, "id")
        If cpbhs Is Nothing Then Exit Sub
        ' A successful invoice-data change reloads the voucher, so the grid shows the stored
        ' values.
        If Chg_Dj_CP_KPXX_Window(TxtDjbh.Text, cpbhs, ids, "采购入库单") = True Then Load_Dj(TxtDjbh.Text, False)
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        ' Shows the product pictures for the grid's rows.
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
