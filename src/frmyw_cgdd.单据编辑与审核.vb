Imports System.Data.OleDb
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu

Partial Public Class frmyw_cgdd
    Inherits System.Windows.Forms.Form

    '装入默认的单据数据
    Private Sub DGV_Default_Val()
        ' ColName and Defaultval are parallel arrays. Entry i of one pairs with entry i of the
        ' other, so both must be filled together through the shared ptr.
        Dim ColName(100) As String
        Dim Defaultval(100) As String
        ' ptr starts at -1 and each pair pre-increments it, so after the 18 entries below it ends
        ' at 17. That is the upper bound both arrays are trimmed to.
        Dim ptr As Integer = -1
        ptr += 1 : ColName(ptr) = "数量" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "数量2" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "备注" : Defaultval(ptr) = ""
        ptr += 1 : ColName(ptr) = "成本金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "重量小计" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "不含税单价" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "含税单价" : Defaultval(ptr) = "0"
        ' The discount is a multiplier in Re_Cmp_RowVal (amount = price * quantity * discount). A
        ' default of 1 leaves amounts unchanged, while 0 here would zero every new line's amount.
        ptr += 1 : ColName(ptr) = "折扣" : Defaultval(ptr) = "1"
        ptr += 1 : ColName(ptr) = "税率" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "不含税金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "含税金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "到货数" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "验收合格数" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "验收不合格数" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "已采购入库数" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "已采购入库数2" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "要求到货日期" : Defaultval(ptr) = ""
        ptr += 1 : ColName(ptr) = "实际到货日期" : Defaultval(ptr) = ""
        ' Trims the 101-slot buffers to exactly the filled pairs, so Set_Default_ColName_Val
        ' receives no trailing Nothing entries.
        ReDim Preserve ColName(ptr)
        ReDim Preserve Defaultval(ptr)
        DGV.YwDjTable.Set_Default_ColName_Val(ColName, Defaultval)
        ' Tags the grid helper with the document type and the current supplier, the same values
        ' Add_row receives elsewhere in this form.
        DGV.YwDjTable.Ywlx = "采购订单"
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Normalises a cell the user just edited, then updates the row and the document totals. Which
    ''' recalculation runs depends on the edited column's name.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "已采购入库数", "已采购入库数2", "到货数", "验收合格数", "验收不合格数"
                    Dim Val As String = "", OutputValue As Decimal
                    ' A DBNull cell stays as the empty string and ends up stored as 0 below.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    OutputValue = 0
                    If Val <> "" Then
                        ' Non-empty text goes through CmpGs. A result above OC_Max_Val is rejected
                        ' with a message and replaced by 0 rather than kept.
                        OutputValue = CmpGs(Val)
                        If OutputValue > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            OutputValue = 0
                        End If
                    End If
                    ' The numeric result is written back before Re_Cmp_RowVal, so the
                    ' recalculation reads the normalised value and not the raw text.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = OutputValue
                    ' Passing the column name tells Re_Cmp_RowVal which value is the source. For
                    ' example, editing 含税金额 back-computes the net price instead of overwriting the
                    ' amount.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "要求到货日期", "实际到货日期"
                    Dim Val As String = ""
                    ' OC_DbFiledVal_Ret_StrVal turns the stored cell value into text before it is
                    ' checked as a date.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Val = OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    Val = Trim(Val)
                    ' Empty dates are allowed and stored as empty; anything else must parse as a
                    ' date.
                    If Val <> "" Then
                        If IsDate(Val) = False Then
                            MsgBox("您录入的日期格式不对，请检查！" & vbCrLf & "格式范例:" & Now.ToString(OC_format_Date))
                            ' After the warning, unparseable text is replaced with today's date in
                            ' OC_format_Date, so the cell never keeps invalid text.
                            Val = Now.ToString(OC_format_Date)
                        Else
                            ' Valid dates are re-rendered in OC_format_Date, so every date cell
                            ' ends up in one format.
                            Val = CDate(Val).ToString(OC_format_Date)
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs in Finally, so the total labels are refreshed even when the edit handling
            ' threw.
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The edit menu opens only on a right click while BtnEdit is enabled.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' With BtnEdit hidden, every item except 查看产品 is hidden, leaving a view-only menu.
            ' With BtnEdit shown, all items are made visible again, undoing an earlier hide.
            If BtnEdit.Visible = False Then
                For Each Mydata As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Mydata.Name <> 查看产品ToolStripMenuItem.Name Then Mydata.Visible = False
                Next
            Else
                For Each Mydata As ToolStripItem In ContextMenuStrip_Edit.Items
                    Mydata.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    '装入单据 Copy_Flag如果为 TRUE 表示想拷贝到其他信息
    Public Function Load_Dj(ByVal Djbh As String, Optional ByVal Copy_Flag As Boolean = False) As Boolean
        ' Loads a stored purchase order's header and then its lines into the form. With Copy_Flag
        ' the number, dates and approval state are not taken over, so the data can be saved as a
        ' new order.
        Dim objRead As OleDbDataReader = Nothing
        Dim Msel As Integer = -1
        If Djbh Is Nothing Then Djbh = ""
        ' A missing or empty number returns False before any query runs.
        If Djbh = "" Then Return False
        ' The grid is initialised on first use so that rows can be added below.
        If DGV.DataSource Is Nothing Then Dgv_init()
        Try
            ' Single quotes in the number are doubled, which is SQL's way of writing a quote
            ' inside a string literal.
            SqlStr = "select 单位编号,转入仓库,单据编号,已审核,作废,日期,单据备注,合计数量,经手人,制单人,交货日期,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,生产任务单_单据编号 from 业务单据 where 业务类型='采购订单' and 单据编号='" + Replace(Djbh, "'", "''") + "' order by id"
            CNmain.RunSql(SqlStr, objRead)
            ' When no header row matches, a message is shown and False returned; the reader is
            ' still closed in Finally.
            If objRead.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            objRead.Read()
            ' Only a real load takes over the number, the dates and the source number Sou_djbh.
            ' Save_dj uses Sou_djbh to decide between rewriting an existing order and creating a
            ' new one.
            If Copy_Flag = False Then
                Sou_djbh = objRead.Item("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = objRead.Item("日期")
                DTPjhrq.Value = objRead.Item("交货日期")
            End If
            ' The supplier is set before the lines are read, because Add_row below is called with
            ' Uc_Gys1.GetBh.
            Uc_Gys1.SetBh(objRead.Item("单位编号").ToString)
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(objRead.Item("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("单据备注"))
            cmbcg_type.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("转入仓库"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("制单人"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(objRead.Item("合计数量")).ToString(OC_format_Num)
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("生产任务单_单据编号"))
            ' A copy starts unapproved and not voided.
            If Copy_Flag Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                ' The Sou_ flags keep the stored state and the unprefixed flags the working state.
                ' Save_dj compares the two to detect a pending order being approved.
                Sou_Dj_Sh_Flag = objRead.Item("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = objRead.Item("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送备注"))
                ' Approval, status and push details are shown only for an approved order. The void
                ' panel additionally needs the void flag.
                If Dj_Sh_Flag Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("审核人"))
                    If Dj_ZF_Flag Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("作废日期"))
                    End If
                    ' Each stored date is reformatted only when it parses, so empty or non-date
                    ' text is shown as stored.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If
            ' Any False from Dgv_Set_Rows_From_Djbh aborts the load.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购订单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            ' On a purchase-order line 盘点前数量 holds the arrived quantity, 盘点前金额 the accepted and
            ' 盈亏数量 the rejected quantity (Cgdd_Update_Already_Dhsl / _YSsl).
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,备注,已入库数量,要求到货日期,实际到货日期,税后单价,盘点前数量,盘点前金额,盈亏数量 from 业务单据明细 where 业务类型='采购订单' and 单据编号='" + Replace(Djbh, "'", "''") + "' order by id"
            ' The header reader is closed before the same variable is reused for the line query.
            objRead.Close()
            CNmain.RunSql(SqlStr, objRead)
            While objRead.Read
                Msel += 1
                ' Add_row fills row Msel from the product data for this supplier. The stored
                ' values below then overwrite those defaults.
                DGV.YwDjTable.Add_row(DGV, objRead.Item("产品编号"), Msel, "采购订单", Uc_Gys1.GetBh)
                DGV.Rows(Msel).Cells("数量").Value = objRead.Item("数量")
                DGV.Rows(Msel).Cells("不含税单价").Value = objRead.Item("单价")
                DGV.Rows(Msel).Cells("折扣").Value = objRead.Item("折扣")
                DGV.Rows(Msel).Cells("税率").Value = objRead.Item("税率")
                DGV.Rows(Msel).Cells("备注").Value = objRead.Item("备注")
                DGV.Rows(Msel).Cells("已采购入库数").Value = objRead.Item("已入库数量")
                DGV.Rows(Msel).Cells("到货数").Value = objRead.Item("盘点前数量")
                DGV.Rows(Msel).Cells("验收合格数").Value = objRead.Item("盘点前金额")
                DGV.Rows(Msel).Cells("验收不合格数").Value = objRead.Item("盈亏数量")
                DGV.Rows(Msel).Cells("要求到货日期").Value = objRead.Item("要求到货日期")
                DGV.Rows(Msel).Cells("实际到货日期").Value = objRead.Item("实际到货日期")
                ' Recalculating from 数量 fills 数量2 and the amounts from the stored net price. The
                ' next call fills 已采购入库数2.
                Re_Cmp_RowVal(Msel, "数量")
                Re_Cmp_RowVal(Msel, "已采购入库数")
                ' The stored tax-inclusive price is put back and recalculated last, so the net
                ' price and both amounts end up derived from it. For example, inclusive 11.3 at
                ' rate 0.13 gives net 10.
                DGV.Rows(Msel).Cells("含税单价").Value = objRead.Item("税后单价")
                Re_Cmp_RowVal(Msel, "含税单价")
                If Copy_Flag = False Then
                    ' These labels open the lists of follow-up arrival, acceptance and receipt
                    ' documents through Look_Follow_Dj. A single line with a nonzero value is
                    ' enough to show one.
                    If OC_DbFiledVal_Ret_DecimalVal(objRead.Item("已入库数量")) <> 0 Then lbalready_cgrk.Visible = True
                    If OC_DbFiledVal_Ret_DecimalVal(objRead.Item("盘点前数量")) <> 0 Then lbalready_dh.Visible = True
                    If OC_DbFiledVal_Ret_DecimalVal(objRead.Item("盘点前金额")) <> 0 Or OC_DbFiledVal_Ret_DecimalVal(objRead.Item("盈亏数量")) <> 0 Then lbalready_ys.Visible = True
                End If
            End While
            ' Pictures are loaded under the requested number, then given the number shown in
            ' TxtDjbh, which differs in copy mode.
            ywdj_pic.ywdj_pic.load_ywdj_pic("采购订单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided order is locked after loading.
            If Dj_ZF_Flag Then Lock_All()
            ' btnchg is offered only for an approved order.
            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' On every exit path, including the early Return False ones, the reader is closed and
            ' the totals are recomputed.
            If IsNothing(objRead) = False Then objRead.Close()
            Re_Cmp_HjVal()
            ' Follow-up documents are created only from an approved order that is not voided.
            btncreat_dj.Visible = (Sou_Dj_Sh_Flag = True And Sou_Dj_ZF_Flag = False And Copy_Flag = False)
        End Try
    End Function

    ''' <summary>
    ''' A plain button press passes no printer and no edit flag, so Prn_Dj takes the dialog path.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Prn_Dj("", False, "")
    End Sub

    ''' <summary>
    ''' Builds a DataSet from the form and prints it with FastReport. With no printer name and no
    ''' edit flag, the print dialog decides template, printer, copies and preview; a printer name
    ''' prints directly; the edit flag opens _FrxFilename in the designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim prnform As frmprndj = Nothing
        Dim Rpt As FastReport.Report = Nothing
        Try
            prnform = New frmprndj(DGV, LOC_Str_PrnFile_Cgdd, "采购订单")
            Dim ds As New DataSet, dt_dj As New DataTable, dt_group As New DataTable, dt_cpmx As New DataTable, dt_gys As New DataTable
            If _Edit_Flag = False And _PrinterName = "" Then
                ' Cancelling the dialog exits; Finally still disposes the dialog.
                If prnform.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' Picture paths are put into the grid only when chkpic is ticked, so the detail
                ' table can carry them.
                If prnform.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' Outside the dialog path the dialog is disposed at once and set to Nothing. Only
                ' the dialog branch below reads prnform.
                prnform.Dispose()
                prnform = Nothing
            End If
            ' These table names are the data-source names the report template binds to, so
            ' renaming one breaks every template that uses it.
            dt_group.TableName = "公司信息" : ds.Tables.Add(dt_group)
            dt_gys.TableName = "供应商信息" : ds.Tables.Add(dt_gys)
            dt_dj.TableName = "单据汇总" : ds.Tables.Add(dt_dj)
            dt_cpmx.TableName = "明细记录" : ds.Tables.Add(dt_cpmx)
            Prn_Fill_Gsxx(dt_group)
            Prn_Fill_Gysxx(dt_gys, Uc_Gys1.GetBh)
            Dt_Add_ColAndVal_Str(dt_dj, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单姓名", Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_dj, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_dj, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "生产任务单号", txtscrwdh.Text)
            ' A voided order prints 作废 in 是否作废; otherwise the field is empty.
            Dt_Add_ColAndVal_Str(dt_dj, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt_dj, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "交货日期", DTPjhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "采购类型", cmbcg_type.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' 金额合计 and 含税金额合计 both carry the tax-inclusive total from lbhjje. The next two lines
            ' both carry the net total from lbhjsqje. Each is reformatted with LOC_Str_Prn_JE_Xsd.
            Dt_Add_ColAndVal_Str(dt_dj, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "重量合计", lbhjzl.Text)
            Prn_Fill_Dgv_To_DataTable(dt_cpmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            Rpt = New FastReport.Report
            ' The DataSet is registered before the template is loaded, so the template's data
            ' sources can resolve against it.
            Rpt.RegisterData(ds)
            ' FastReport's own print dialog is suppressed, because printer and copies come from
            ' prnform or _PrinterName.
            Rpt.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                Rpt.Load(_FrxFilename)
                Rpt.Design()
            Else
                ' Loads the default order template. The dialog path then loads the template chosen
                ' in prnform.
                Rpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Cgdd)
                If _PrinterName = "" Then
                    Rpt.Load(Application.StartupPath & "\" & prnform.cmbprnfilename.Text)
                    Rpt.PrintSettings.Printer = prnform.CmbPrinter.Text
                    Rpt.PrintSettings.Copies = prnform.NUDcopierNum.Value
                    ' In preview mode the report is shown and the method returns without calling
                    ' Print.
                    If prnform.Pre_Flag = True Then
                        Rpt.Show(True)
                        Exit Sub
                    End If
                Else
                    Rpt.PrintSettings.Printer = _PrinterName
                End If
                Rpt.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" + vbCrLf + ex.Message)
        Finally
            ' The report and the dialog are disposed on every exit, including cancel and preview.
            If Not IsNothing(Rpt) Then Rpt.Dispose()
            If Not IsNothing(prnform) Then prnform.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled during the save so that a second click cannot start another
            ' save; Finally re-enables it.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' Save_dj returns the saved number, or "" on any failure or cancel. The form is
            ' cleared only on success.
            If Save_dj() <> "" Then Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The picker starts from the current handler number, and its result is set back.
        CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Validates the form before a save, in this order: supplier existence and status, number,
    ''' handler, lines, dates. Each failure shows its own message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If
            If Gys.Check_Stop_gysbh_FLag(Uc_Gys1.GetBh) = True Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Uc_Gys1.cmbgys.Focus()
                Return False
            End If
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            Dim spbhstr As String
            Dim _sl As Decimal
            Dim Dgv_SpCount_Flag As Boolean = False
            ' Rows with an empty product number are skipped, so blank lines between products do
            ' not block a save.
            For Each rx As DataGridViewRow In DGV.Rows
                spbhstr = rx.Cells("产品编号").Value.ToString
                _sl = 0
                If spbhstr = "" Then Continue For
                ' Non-numeric quantity text leaves _sl at 0 and is therefore reported as a zero
                ' quantity.
                If IsNumeric(rx.Cells("数量").Value.ToString()) = True Then _sl = CDec(rx.Cells("数量").Value.ToString)
                If _sl = 0 Then
                    MessageBox.Show("第 " & (rx.Index + 1).ToString & " 行的产品的数量不能为0！")
                    Return False
                End If
                ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is nonzero.
                ' Zero is rejected either way.
                If _sl < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & (rx.Index + 1).ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                Dgv_SpCount_Flag = True
            Next
            ' At least one product row must exist.
            If Dgv_SpCount_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            ' Both dates are compared as text in OC_format_Date, not as DateTime values.
            If DTPjhrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("交货日期不能早于制单日期！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Voids a stored order, with the state change and the history entry in one transaction.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' _BeginTrans_flag is True while a transaction is open. Any Return False inside the Try
        ' leaves it True, so Finally rolls back the half-done work. Catch clears it after its own
        ' rollback, so Finally does not roll back a second time.
        Dim _BeginTrans_flag As Boolean = False
        Try
            ' The current state is read from the database, not from the form, so an order already
            ' voided elsewhere is caught.
            If Ywdj_Read_State(Djbh, "采购订单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "采购订单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("采购订单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Return True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            _BeginTrans_flag = False
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Dj_ZF. Undoing the void is allowed only when the stored state is voided.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim _BeginTrans_flag As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, "采购订单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "采购订单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("采购订单", Djbh, "撤消作废", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Return True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            _BeginTrans_flag = False
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Approves a stored order after the 采购订单_存为正式单 permission check. With Check_Dj_State_Flag
    ''' False the void and approval checks are skipped; Save_dj calls it that way right after
    ''' committing the order it has just written.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim _BeginTrans_flag As Boolean = False
        Try
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购订单_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag = True Then
                If Ywdj_Read_State(Djbh, "采购订单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "采购订单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            ' The state change and the history entry are committed together, or neither is on
            ' failure.
            If Ywdj_Set_State(Djbh, "采购订单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("采购订单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Return True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            _BeginTrans_flag = False
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Withdraws approval. It needs the same permission as approving, and the order must be stored
    ''' as approved and not voided.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim _BeginTrans_flag As Boolean = False
        Try
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购订单_存为正式单", True, "") = False Then Return False
            If Ywdj_Read_State(Djbh, "采购订单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "采购订单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            ' With Prompt_Flag the user must confirm. Answering No returns False before any
            ' transaction starts.
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = vbNo Then Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "采购订单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("采购订单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Return True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            _BeginTrans_flag = False
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function

    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' Deletes one order through Ywdj_Del with the flags False, True, True. Save_dj calls
        ' Ywdj_Del with True, False, False to remove an order it is about to rewrite.
        Return Ywdj_Del(New String() {Djbh}, "采购订单", False, True, True)
    End Function

    ''' <summary>
    ''' Changes only the actual arrival date and the received quantity of a saved order.
    ''' </summary>
    Private Function Save_Chg_SjDhRqAndYrkSL() As Boolean
        ' Limited save that writes only the actual arrival date and the received quantity of each
        ' line. The rest of the stored order is unchanged.
        Dim _BeginTrans_flag As Boolean = False
        Dim _cpbh_str As String
        Try
            ' Uses the same preconditions as a full save: END_QCJZ and the period check on the
            ' order date.
            If END_QCJZ(False) = False Then Return False
            If Check_JZ_Date(DTPrq.Value) = False Then Return False
            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            For j As Integer = 0 To DGV.Rows.Count - 1
                _cpbh_str = OC_DbFiledVal_Ret_StrVal(DGV.Rows(j).Cells("产品编号").Value.ToString)
                If _cpbh_str = "" Then Continue For
                ' Quotes in the date text are doubled. The quantity goes through
                ' OC_DbFiledVal_Ret_DecimalVal before being embedded as a number.
                SqlStr = "update 业务单据明细 set 实际到货日期 = '" & Replace(OC_DbFiledVal_Ret_StrVal(DGV.Rows(j).Cells("实际到货日期").Value.ToString), "'", "''") & "',已入库数量=" & OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(j).Cells("已采购入库数").Value.ToString)
                ' Lines are matched by order number, type and product number, so each update
                ' touches every stored line of that product.
                SqlStr = SqlStr & " where 单据编号='" & Replace(TxtDjbh.Text, "'", "''") & "' and 业务类型='采购订单' and 产品编号='" & Replace(_cpbh_str, "'", "''") & "'"
                CNmain.RunSql(SqlStr)
            Next
            ' A False from the history entry returns with the flag still set, so Finally rolls
            ' back the line updates.
            If Dj_Operation_History_Add("采购订单", TxtDjbh.Text, "更改实际到货日期和已采购入库数", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Me.Cursor = Cursors.Default
            ' After success the current number becomes the source number, so a later save treats
            ' the order as existing.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = vbYes Then Call Prn_Dj()
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If _BeginTrans_flag = True Then CNmain.Rollback()
            _BeginTrans_flag = False
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            Me.Cursor = Cursors.Default
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' 处理保存单据: numbering, the order and its lines and its pictures in one transaction.
    ''' </summary>
    Private Function Save_dj() As String
        ' In the 更改实际到货日期和已入库数量 work state only the limited update runs, and its Boolean result is
        ' turned into the same number-or-empty return.
        If Work_State_str = "更改实际到货日期和已入库数量" Then
            Return IIf(Save_Chg_SjDhRqAndYrkSL(), TxtDjbh.Text, "")
        End If
        Dim ISF_trans As Boolean = False
        Try
            Dim Rec_num As Integer = -1
            ' These checks run before the save-type dialog: END_QCJZ, the period of the order
            ' date, and that every product in the grid exists.
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""
            Dim frmxtsavetype As Frmdjsavetype_select = New Frmdjsavetype_select("采购订单")
            If frmxtsavetype Is Nothing OrElse frmxtsavetype.IsDisposed Then Return ""
            ' For an order already stored as approved, btnyd is hidden in the save-type dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then frmxtsavetype.btnyd.Visible = False
            Dim Msg_Ret As Integer = frmxtsavetype.ShowDialog
            frmxtsavetype.Dispose()
            ' 6 and 7 are the DialogResult values Yes and No. Yes saves the order as approved, No
            ' saves it as pending, and any other result cancels.
            Select Case Msg_Ret
                Case 6
                    Dj_Sh_Flag = True
                Case 7
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Dim MyDj As Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            ' Ywdj_Zb_Init runs first, so header fields not set below keep their initialised
            ' values.
            Ywdj_Zb_Init(MyDj)
            Dim My_Mx() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing
            MyDj.Ywlx = "采购订单"
            MyDj.Djbh = TxtDjbh.Text
            MyDj.Dwbh = Uc_Gys1.GetBh
            MyDj.Dwlx = "供应商"
            MyDj.ZF = Dj_ZF_Flag
            MyDj.Already_SH_Flag = Dj_Sh_Flag
            MyDj.rq = DTPrq.Value
            MyDj.Jhrq = DTPjhrq.Value.ToString(OC_format_Date)
            MyDj.Jsr = CmbJsr.GetGh
            MyDj.Dj_State = cmbDj_State.Text
            MyDj.Jqbh = OC_Curr_jqbh
            MyDj.Zdr = OC_Curr_Gh
            MyDj.Hjsl = LBhjsl.Text
            MyDj.djbz = cmbdjbz.Text
            MyDj.Zrck = cmbcg_type.Text
            MyDj.Scrw_Djbh = txtscrwdh.Text
            MyDj.Hjzl = lbhjzl.Text
            MyDj.Hjje = lbhjje.Text
            MyDj.Sendywlx = cmbsendywlx.Text
            MyDj.SendBz = cmbsendbz.Text

            Dim Hjpd_Qsl As Decimal = 0, Hjpd_Qje As Decimal = 0, Hjpd_Yksl As Decimal = 0, Hjpd_Ykje As Decimal = 0
            For M As Integer = 0 To DGV.Rows.Count - 1
                Dim Str_Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("产品编号").Value.ToString)
                If Str_Cpbh = "" Then Continue For
                ' Rec_num counts only product rows, so My_Mx has no gaps for blank grid lines. It
                ' stays -1 when there are none.
                Rec_num += 1
                ReDim Preserve My_Mx(Rec_num)
                Ywdj_Mxb_Init(My_Mx(Rec_num))
                My_Mx(Rec_num).djbh = MyDj.Djbh
                My_Mx(Rec_num).Ywlx = "采购订单"
                My_Mx(Rec_num).Already_SH_Flag = Dj_Sh_Flag
                My_Mx(Rec_num).Cpbh = Str_Cpbh
                My_Mx(Rec_num).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("数量").Value.ToString)
                ' Prices are read from FormattedValue, the cell text as displayed, while
                ' quantities use the raw Value.
                My_Mx(Rec_num).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("不含税单价").FormattedValue.ToString)
                My_Mx(Rec_num).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("折扣").Value.ToString)
                My_Mx(Rec_num).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("税率").Value.ToString)
                ' The line amount stored is the tax-inclusive amount.
                My_Mx(Rec_num).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("含税金额").Value.ToString)
                ' Ywdj_ADD_MXB takes the tax-inclusive price of a purchase order from PD_ykje.
                My_Mx(Rec_num).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("含税单价").FormattedValue.ToString)
                My_Mx(Rec_num).PD_Qsl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("到货数").Value.ToString)
                My_Mx(Rec_num).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("验收合格数").Value.ToString)
                My_Mx(Rec_num).PD_yksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("验收不合格数").Value.ToString)
                My_Mx(Rec_num).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("备注").Value.ToString)
                My_Mx(Rec_num).Already_Rksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("已采购入库数").Value.ToString)
                My_Mx(Rec_num).YqDhRq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("要求到货日期").Value.ToString)
                My_Mx(Rec_num).SjDhRq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("实际到货日期").Value.ToString)
                My_Mx(Rec_num).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("单品重量").Value.ToString)
                My_Mx(Rec_num).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("重量小计").Value.ToString)
                Hjpd_Qsl += My_Mx(Rec_num).PD_Qsl
                Hjpd_Qje += My_Mx(Rec_num).PD_Qje
                Hjpd_Yksl += My_Mx(Rec_num).PD_yksl
                ' 合计盈亏金额 of an order sums the received quantities (Cgdd_Update_Already_Rksl).
                Hjpd_Ykje += My_Mx(Rec_num).Already_Rksl
            Next M
            ' The four header totals are sums of the line values, so they always match the lines
            ' written with them.
            MyDj.Hjpd_Qsl = Hjpd_Qsl
            MyDj.Hjpd_Qje = Hjpd_Qje
            MyDj.Hjpd_Yksl = Hjpd_Yksl
            MyDj.Hjpd_Ykje = Hjpd_Ykje
            ' check_exist_scrwd_cpbh runs on the finished structs. A False stops the save before
            ' any transaction starts.
            If check_exist_scrwd_cpbh(MyDj, My_Mx) = False Then Return ""

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            ISF_trans = True
            ' An existing order (Sou_djbh set) is rewritten. The number is checked, then the
            ' stored order is deleted and re-added in this transaction, so a later failure also
            ' restores the deleted one.
            If Sou_djbh <> "" Then
                ' A changed number must not belong to another order. The comparison ignores letter
                ' case, so ab01 and AB01 count as unchanged.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("采购订单", TxtDjbh.Text) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' Moving a pending order to approved is refused when Check_Djbh_Exist_Flag with
                ' the extra argument 1 reports the number as already approved.
                If Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("采购订单", TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If
                If Ywdj_Del(New String() {Sou_djbh}, "采购订单", True, False, False) = False Then Return ""
            Else
                ' For a new order, a taken number is replaced by GetORSet_New_Djbh. Header and
                ' lines are then renumbered, because the lines were built with the old number. An
                ' unused number goes to Compute_Djbh_Lsh_And_Update_Currlsh instead.
                If Check_Djbh_Exist_Flag("采购订单", TxtDjbh.Text) = True Then
                    TxtDjbh.Text = GetORSet_New_Djbh("采购订单", True)
                    MyDj.Djbh = TxtDjbh.Text
                    For M As Integer = 0 To Rec_num
                        My_Mx(M).djbh = MyDj.Djbh
                    Next
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("采购订单", TxtDjbh.Text)
                End If
                ' An empty number after numbering stops the save inside the transaction, which
                ' Finally then rolls back.
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If
            ' Every Return "" from here up to the commit leaves ISF_trans True, so Finally rolls
            ' back the order, the history entry and the pictures together.
            If Ywdj_Add(MyDj, My_Mx, Nothing) = False Then Return ""
            ' The history entry records whether this was a new or a changed order, and whether it
            ' was saved as 正式单 or 待审核.
            If Dj_Operation_History_Add("采购订单", MyDj.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Return ""
            If ywdj_pic.ywdj_pic.ywdj_save("采购订单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""
            CNmain.Commit()
            ISF_trans = False
            ' Approval runs after the commit; if it fails the order stays saved as pending.
            If MyDj.Already_SH_Flag = True Then
                If DJ_SH(MyDj.Djbh, False, False) = False Then Return ""
            End If
            ' After a successful save, a number held in wxxcx_in_djbh is passed to
            ' Wxxcx.MDL_wxxcx.deldj.
            If wxxcx_in_djbh <> "" Then Call Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
            Me.Cursor = Cursors.Default
            ' The saved number becomes the source number, so saving again rewrites this order
            ' instead of creating another.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            ' Prn_Dj with no arguments takes the dialog path.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj()
            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If ISF_trans Then CNmain.Rollback()
            ISF_trans = False
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            Me.Cursor = Cursors.Default
            If ISF_trans Then CNmain.Rollback()
        End Try
    End Function

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        ' Opens the grid settings dialog at the mouse position. Check_Qx re-runs afterwards so it
        ' applies to the changed grid.
        Dim frmset2 As frmDgvMenu = New frmDgvMenu(Me, DGV)
        If frmset2 Is Nothing OrElse frmset2.IsDisposed Then Exit Sub
        frmset2.Left = MousePosition.X
        frmset2.Top = MousePosition.Y
        frmset2.ShowDialog()
        frmset2.Dispose()
        Call Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As System.Object, e As System.EventArgs) Handles BtnEdit.Click
        ' Opens the same edit menu as a right click, at the mouse position, with the items'
        ' visibility left as last set.
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Opens the product view for the current row's product number.
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Each deletion or empty-row clean-up is followed by Re_Cmp_HjVal, so the totals drop the
        ' removed lines.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Import needs a current row, because records are inserted starting there.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyIn_DATA As Class_MyInData = New Class_MyInData
        Dim f2 As frmIn_Data = New frmIn_Data("采购订单", MyIn_DATA)
        f2.Left = MousePosition.X
        f2.Top = MousePosition.Y - 30
        ' Moves the import dialog up when it would reach past the bottom edge of the primary
        ' screen.
        If f2.Top + f2.Height > Screen.PrimaryScreen.Bounds.Height Then f2.Top = Screen.PrimaryScreen.Bounds.Height - f2.Height - 50
        Dim Dlg_Result As System.Windows.Forms.DialogResult = f2.ShowDialog()
        f2.Dispose()
        ' Only an OK result imports the records the dialog put into MyIn_DATA.
        If Dlg_Result <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, MyIn_DATA, True)
    End Sub

    ''' <summary>
    ''' Writes the records in MyInData into the grid from Start_Row on and reports records that
    ''' could not be added. The arrival-note form calls it on itself with Prompt_Flag False.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Frm_wait As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the upper index of the record arrays, so -1 means there is nothing to
            ' import.
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and ending the edit commits any pending cell edit before
            ' rows are inserted around it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress window is sized to IN_Rec_num + 1 records. It can be stopped, which is
            ' checked through Get_End_Flag on each pass.
            Frm_wait = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Frm_wait.Show(Me)
            MyInData.InData_Err_Init()
            ' Header values are taken over only when given. For the remark and the warehouse,
            ' -987654321 is skipped as well as empty text.
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then cmbcg_type.Text = MyInData.IN_Ret_inck
            If MyInData.IN_Ret_Scrwd_Djbh <> "" Then txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh
            Dim M As Integer = 0
            Dim Row_Idx As Integer = Start_Row
            For M = 0 To MyInData.IN_Rec_num
                If Frm_wait.Get_End_Flag = True Then Exit For
                Frm_wait.Add_1()
                ' DoEvents keeps the progress window and its stop control responsive during the
                ' loop.
                System.Windows.Forms.Application.DoEvents()
                ' Past the last row an empty row is appended, and an occupied row gets an empty
                ' row inserted in front of it, so imported lines never overwrite existing
                ' products.
                If Row_Idx > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                If DGV.Rows(Row_Idx).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Row_Idx, 1)
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(M), Row_Idx, "采购订单", Uc_Gys1.GetBh) = False Then
                    ' A product that cannot be added is logged with its source text and its
                    ' 1-based record number. Row_Idx is not advanced, so the next record reuses
                    ' that empty row.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(M), M + 1)
                Else
                    DGV.Rows(Row_Idx).Cells("数量").Value = MyInData.IN_SL(M)
                    ' Optional arrays may be Nothing. An element equal to -987654321 leaves the
                    ' product's default in that cell.
                    If Not IsNothing(MyInData.IN_DJ) Then
                        If MyInData.IN_DJ(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("不含税单价").Value = MyInData.IN_DJ(M)
                    End If
                    If Not IsNothing(MyInData.IN_ZK) Then
                        If MyInData.IN_ZK(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("折扣").Value = MyInData.IN_ZK(M)
                    End If
                    If Not IsNothing(MyInData.IN_SuiLi) Then
                        If MyInData.IN_SuiLi(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("税率").Value = MyInData.IN_SuiLi(M)
                    End If
                    If Not IsNothing(MyInData.IN_Mxbz) Then
                        If MyInData.IN_Mxbz(M) <> "-987654321" Then DGV.Rows(Row_Idx).Cells("备注").Value = MyInData.IN_Mxbz(M)
                    End If
                    ' Recalculating from 数量 makes 数量2, the prices and the amounts follow the
                    ' imported quantity and price.
                    Call Re_Cmp_RowVal(Row_Idx, "数量")
                    Row_Idx += 1
                End If
            Next M
            If Frm_wait.Visible = True Then Frm_wait.Close()
            ' When the import ran past the last row, the index is clamped and the current cell is
            ' moved to the last row, keeping the same column.
            If Row_Idx > DGV.Rows.Count - 1 Then
                Row_Idx = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Row_Idx).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' Turns M into the index of the last record handled. A full run of 3 records
            ' (IN_Rec_num 2) leaves M at 3, giving 2; a stop at M = 1 leaves record 1 unhandled,
            ' giving 0.
            If M > MyInData.IN_Rec_num Then M = MyInData.IN_Rec_num Else M = M - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(M, "")
            Return True
        Catch ex As Exception
            If Frm_wait IsNot Nothing AndAlso Frm_wait.Visible Then Frm_wait.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, both amounts and weight over rows that have a product number; non-numeric
    ''' cells count as 0.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim hjsl As Decimal = 0, hj_hsje As Decimal = 0, hj_bhsje As Decimal = 0, hj_zl As Decimal = 0
            For M As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(M).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(M).Cells("数量").Value) Then hjsl += CDec(DGV.Rows(M).Cells("数量").Value)
                    If IsNumeric(DGV.Rows(M).Cells("含税金额").Value) Then hj_hsje += CDec(DGV.Rows(M).Cells("含税金额").Value)
                    If IsNumeric(DGV.Rows(M).Cells("不含税金额").Value) Then hj_bhsje += CDec(DGV.Rows(M).Cells("不含税金额").Value)
                    If IsNumeric(DGV.Rows(M).Cells("重量小计").Value) Then hj_zl += CDec(DGV.Rows(M).Cells("重量小计").Value)
                End If
            Next M
            ' Quantity and weight use OC_format_Num, while both amounts use the price format
            ' LOA_Str_dj_xsd. Save_dj and Prn_Dj read these label texts back.
            LBhjsl.Text = hjsl.ToString(OC_format_Num)
            lbhjsqje.Text = hj_bhsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = hj_hsje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = hj_zl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recalculates one row after ChgSouColName was edited: second-unit quantities, then prices and
    ''' amounts from the net price (tax-inclusive price = net price * (1 + rate), amount = price *
    ''' quantity * discount), then weight and cost.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Str_cp As String = ""
        Dim DEC_sl, DEC_sl2, DEC_dj_not_taxrate, Dec_Zk, DEC_dj_hsj, Dec_rate As Decimal
        Dim hsj_lsje, not_hsj_lsje, Dec_weight_pdj, lscb_free, yrk, yrk2, divisor As Decimal
        Try
            ' Any cell text that is not numeric, including empty text, reads as 0.
            Dim Num = Function(col As String) As Decimal
                          If IsNumeric(DGV.Rows(R).Cells(col).Value.ToString) Then Return CDec(DGV.Rows(R).Cells(col).Value.ToString)
                          Return 0
                      End Function
            Str_cp = DGV.Rows(R).Cells("产品编号").Value.ToString
            DEC_sl = Num("数量") : DEC_sl2 = Num("数量2")
            yrk = Num("已采购入库数") : yrk2 = Num("已采购入库数2")
            ' This first pass keeps each quantity and its second-unit counterpart in step; only
            ' the edited side is converted.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Str_cp, DEC_sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Str_cp, DEC_sl2)
                Case "已采购入库数"
                    DGV.Rows(R).Cells("已采购入库数2").Value = Cmp_DwSL_To_Dw2SL(Str_cp, yrk, "-987654321", "-987654321")
                Case "已采购入库数2"
                    DGV.Rows(R).Cells("已采购入库数").Value = Cmp_Dw2SL_To_DwSL(Str_cp, yrk2)
            End Select
            ' Read again after the unit conversion, which may have rewritten 数量.
            DEC_sl = Num("数量")
            Dec_weight_pdj = Num("单品重量")
            lscb_free = Num("成本单价")
            DEC_dj_not_taxrate = Num("不含税单价")
            DEC_dj_hsj = Num("含税单价")
            Dec_Zk = Num("折扣")
            Dec_rate = Num("税率")
            hsj_lsje = Num("含税金额")
            not_hsj_lsje = Num("不含税金额")
            Select Case ChgSouColName
                Case "含税金额"
                    ' Back-computes the net price from the tax-inclusive amount. For example,
                    ' amount 56.5 with quantity 5, discount 1 and rate 0.13 gives divisor 5.65 and
                    ' net price 10. With a zero divisor the net price already in the cell is kept.
                    divisor = DEC_sl * Dec_Zk * (1 + Dec_rate)
                    ' ToString with LOA_Str_dj_xsd rounds the price to the configured decimals,
                    ' and the text converts back to Decimal on assignment.
                    If divisor <> 0 Then DEC_dj_not_taxrate = (hsj_lsje / divisor).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_not_taxrate * (1 + Dec_rate)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                Case "不含税金额"
                    divisor = DEC_sl * Dec_Zk
                    ' The same for the net amount: 50 over 5 * 1 gives a net price of 10.
                    If divisor <> 0 Then DEC_dj_not_taxrate = (not_hsj_lsje / divisor).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_not_taxrate * (1 + Dec_rate)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk * (1 + Dec_rate)
                Case "含税单价"
                    ' The tax-inclusive price stays as entered and the net price is derived from
                    ' it. A rate of -1 makes the divisor zero, and the Catch reports the failure.
                    DEC_dj_not_taxrate = (DEC_dj_hsj / (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_hsj * DEC_sl * Dec_Zk
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                ' A rate change keeps 含税单价 fixed and derives the net price and the net amount from
                ' it.
                Case "税率"
                    DEC_dj_not_taxrate = (DEC_dj_hsj / (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                ' Every other source column (quantities, net price, discount and the rest) keeps
                ' the net price fixed. Net 10 at rate 0.13, quantity 5 and discount 1 gives
                ' inclusive price 11.3, inclusive amount 56.5 and net amount 50.
                Case Else
                    DEC_dj_hsj = (DEC_dj_not_taxrate * (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_hsj
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_hsj * DEC_sl * Dec_Zk
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
            End Select
            ' Weight and cost follow the possibly converted quantity, whatever the source column
            ' was.
            DGV.Rows(R).Cells("重量小计").Value = DEC_sl * Dec_weight_pdj
            DGV.Rows(R).Cells("成本金额").Value = DEC_sl * lscb_free
            ' Reformats the row's cells for display after the new values are written.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' After confirmation the grid is reinitialised through Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        ' Finds the neighbouring order by number; an empty result means there is none.
        Dim str_DJbh As String = Get_Up_Djbh(TxtDjbh.Text, "采购订单")
        If str_DJbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(str_DJbh, "采购订单", False, "", False)
        ' With LOC_Int_LookNextDj_New_Window_Open = 0, the other order replaces this window, which
        ' closes after opening it.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim str_DJbh As String = Get_Down_Djbh(TxtDjbh.Text, "采购订单")
        If str_DJbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(str_DJbh, "采购订单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("采购订单", TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The scanning dialog writes quantities and net prices straight into the grid, so every
        ' row is recalculated from 数量 afterwards.
        Dim fwin As New frmInput_txm("采购订单", Uc_Gys1.GetBh, DGV, "数量", "不含税单价")
        fwin.ShowDialog()
        For Ri As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(Ri, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After the quantities of the same product are merged, the remaining rows are
        ' recalculated.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For Ri As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(Ri, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("采购业务")
    End Sub

    Private Sub 从采购合同导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从采购合同导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim in_tmp_class As New Class_MyInData
        ' Loads records from a 采购合同. A False result cancels without touching the grid.
        If in_tmp_class.InData_From_Djbh("采购订单", "采购合同", "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, in_tmp_class, True)
    End Sub

    Private Sub Uc_Gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' Keeps the grid helper's supplier in step with the supplier control, as first set in
        ' DGV_Default_Val.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        Menu_采购订单查询()
    End Sub

    Private Sub btncreat_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_dj.Click
        ' Shows the menu of documents that can be created from this order. Load_Dj shows
        ' btncreat_dj only for an approved, not voided, loaded order.
        ContextMenuStrip_creat_dj.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 导出生成采购到货单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出生成采购到货单ToolStripMenuItem.Click
        ' Either arrival-note permission is enough; the export stops only when both are missing.
        If OC_Check_Ygqx("采购到货单_存为待审核单", False, "") = False And OC_Check_Ygqx("采购到货单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有采购到货单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        Dim Dt As New Class_MyInData
        ' spnum counts product rows. The four arrays are grown together, so one index describes
        ' one line.
        Dim spnum As Integer = -1
        Dt.IN_Read_ywlx = "采购订单"
        Dt.IN_Ret_Djbh = TxtDjbh.Text
        ' The order number and warehouse travel with the records to the arrival-note form.
        Dt.IN_Ret_inck = cmbcg_type.Text
        For i As Integer = 0 To DGV.Rows.Count - 1
            Dim Pro_Bh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
            If Pro_Bh = "" Then Continue For
            spnum += 1
            ReDim Preserve Dt.IN_spbh(spnum)
            ReDim Preserve Dt.IN_SL(spnum)
            ReDim Preserve Dt.IN_Pd_Qsl(spnum)
            ReDim Preserve Dt.IN_Mxbz(spnum)
            Dt.IN_spbh(spnum) = Pro_Bh
            Dt.IN_SL(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
            ' The arrived count goes into IN_Pd_Qsl next to the ordered quantity.
            Dt.IN_Pd_Qsl(spnum) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("到货数").Value.ToString)
            Dt.IN_Mxbz(spnum) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
        Next
        ' With no product lines there is nothing to export.
        If spnum < 0 Then Exit Sub
        Dt.IN_Rec_num = Dt.IN_spbh.GetUpperBound(0)
        ' The product numbers double as source text, which the import's error report shows for
        ' lines that fail.
        Dt.IN_Sou_Text = Dt.IN_spbh
        Dt.IN_Ret_Scrwd_Djbh = txtscrwdh.Text
        ' Opens the arrival-note form; Nothing means it could not be opened.
        Dim pf As frmyw_cgdhd = Menu_采购到货()
        If IsNothing(pf) = True Then Exit Sub
        With pf
            .Uc_Gys1.SetBh(Uc_Gys1.GetBh())
            .cmbcg_type.Text = cmbcg_type.Text
            ' Supplier and warehouse are set before the import, so the rows are added for this
            ' supplier. Prompt_Flag False suppresses the error report.
            .导入增加行(0, Dt, False)
            .txtscrwdh.Text = txtscrwdh.Text
            .WindowState = FormWindowState.Normal
            .cmbdjbz.Text = cmbdjbz.Text
        End With
    End Sub

    Private Sub 计算材料库存最多可组装的成品数量ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 计算材料库存最多可组装的成品数量ToolStripMenuItem.Click
        Dim Cpbh As String = ""
        ' With no current row an empty product number is passed.
        If Not IsNothing(DGV.CurrentRow) Then Cpbh = DGV.CurrentRow.Cells("产品编号").Value.ToString
        Sp.CMP_CP_KCSL_Allow_ZZSL(Cpbh)
    End Sub

    ''' <summary>
    ''' Opens the given find window listing the documents made from this order.
    ''' </summary>
    Private Sub Look_Follow_Dj(ByVal Which As String)
        ' Each branch opens a find window for the follow-up documents whose 采购订单 number matches
        ' this one. The date range is widened to OC_Min_Date..OC_Max_Date so that no date filter
        ' hides any of them.
        Select Case Which
            Case "到货"
                Dim F As New frmyw_cgdhd_find()
                If F.IsDisposed Then Exit Sub
                F.Show()
                F.DTPrq1.Value = OC_Min_Date : F.DTPrq2.Value = OC_Max_Date
                F.txtcgdd_djbh.Text = TxtDjbh.Text
                F.Find_sp("sql", "")
            Case "验收"
                Dim F As New frmyw_cgys_find()
                If F.IsDisposed Then Exit Sub
                F.Show()
                F.DTPrq1.Value = OC_Min_Date : F.DTPrq2.Value = OC_Max_Date
                F.txtcgdd_djbh.Text = TxtDjbh.Text
                F.Find_sp("sql", "")
            Case Else
                ' "入库" and any other value open the purchase receipt search.
                Dim F As New frmyw_cgrkd_Find()
                If F.IsDisposed Then Exit Sub
                F.Show()
                F.DTPrq1.Value = OC_Min_Date : F.DTPrq2.Value = OC_Max_Date
                F.txtcgdd_djbh.Text = TxtDjbh.Text
                F.Find_sp("sql", "")
        End Select
    End Sub

    Private Sub lbalready_dh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbalready_dh.Click
        Look_Follow_Dj("到货")
    End Sub

    Private Sub lbalready_ys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbalready_ys.Click
        Look_Follow_Dj("验收")
    End Sub

    Private Sub lbalready_cgrk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbalready_cgrk.Click
        Look_Follow_Dj("入库")
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The 生产任务单 number returned by the picker replaces the current text.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' Opens the linked 生产任务单 for viewing, but only when a number is present.
        If txtscrwdh.Text <> "" Then Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub
End Class
