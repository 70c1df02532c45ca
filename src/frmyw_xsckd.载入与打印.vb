Imports System.Data.OleDb
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    '装入单据 Copy_Flag如果为 TRUE 表示想拷贝到其他信息
    Public Function Load_Dj(ByVal Djbh As String, Optional ByVal Copy_Flag As Boolean = False) As Boolean
        ' Load_Dj fills the header controls from the stored slip and rebuilds the grid from its
        ' detail records. It then loads the slip pictures. It returns True only when all of that
        ' finishes without an exception. mydbread is declared outside the Try so that Finally can
        ' close it on every exit path.
        Dim mydbread As OleDbDataReader = Nothing
        Dim i As Integer = -1
        ' Both Nothing and an empty slip number return False before any control or the grid is
        ' touched.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' Dgv_init is called only when the grid has no data source yet.
        If DGV.DataSource Is Nothing Then Dgv_init()
        Try
            ' While stop_fplx_autofill is True, autofill_suili returns at once. Assigning
            ' chkkp_flag and cmbfplx below therefore does not overwrite the tax rates read into
            ' the rows. Finally resets the flag even when the load fails.
            stop_fplx_autofill = True
            ' Single quotes in the slip number are doubled so the value stays one SQL string
            ' literal; for example A'1 is sent as 'A''1'.
            SqlStr = "select 仓库,退货,转入仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,经手人,制单人,单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,到款,预计到款日期,是否款到发货,收款账期,是否开票,发票类型,物流公司,运单号码 from 业务单据 where 业务类型='销售出库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            CNmain.RunSql(SqlStr, mydbread)
            ' If no header row matches, the load stops here, and Finally still closes the reader
            ' and recomputes the totals.
            If Not mydbread.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            mydbread.Read()
            ' With Copy_Flag True, the slip number, Sou_djbh and the date stay as they are on
            ' screen. Only the other header fields are taken from the stored slip.
            If Copy_Flag = False Then
                Sou_djbh = mydbread("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = mydbread("日期")
            End If
            Uc_kh1.SetBh(mydbread("单位编号").ToString)
            cmbck.Text = OC_DbFiledVal_Ret_StrVal(mydbread("仓库"))
            cmbxs_type.Text = OC_DbFiledVal_Ret_StrVal(mydbread("转入仓库"))
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(mydbread("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("生产任务单_单据编号"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计重量")).ToString(OC_format_Num)
            ' The stored paid flag chooses both the combo text and the visible panel, using the
            ' same rule as cmbdk_flag_SelectedValueChanged.
            If OC_DbFiledVal_Ret_BooleanVal(mydbread("到款")) Then
                cmbdk_flag.Text = "已到款"
                panDK_no.Visible = False
                panDK_yes.Visible = True
            Else
                cmbdk_flag.Text = "未到款"
                panDK_no.Visible = True
                panDK_yes.Visible = False
            End If
            txtDK_yjrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("预计到款日期"))
            chkkdfh_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(mydbread("是否款到发货"))
            txtskzq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("收款账期"))
            chkkp_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(mydbread("是否开票"))
            cmbfplx.Text = OC_DbFiledVal_Ret_StrVal(mydbread("发票类型"))
            cmbWL_gs.Text = OC_DbFiledVal_Ret_StrVal(mydbread("物流公司"))
            txtWL_ydhm.Text = OC_DbFiledVal_Ret_StrVal(mydbread("运单号码"))
            ' Both return-flag fields receive the same stored value, whether or not this is a
            ' copy.
            Sou_Dj_TH_Flag = OC_DbFiledVal_Ret_BooleanVal(mydbread("退货"))
            Dj_TH_Flag = Sou_Dj_TH_Flag
            ' A copy starts as neither approved nor voided. It skips the push fields, status dates
            ' and approval and void details, which are read only for a normal load.
            If Copy_Flag Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                Sou_Dj_Sh_Flag = mydbread("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = mydbread("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送备注"))
                ' The status, receive, approval and void details are shown only for an approved
                ' slip, and the void panel also needs the void flag.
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
                    ' Each label whose text parses as a date is reformatted with OC_format_Date;
                    ' empty or non-date text is left as read.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If
            ' The grid setup runs before the detail query, and a False result aborts the load. Its
            ' fifth argument is True only when the loaded approval flag is False.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("销售出库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            ' Detail records are read in id order, so the i-th record fills grid row i.
            SqlStr = "select id,产品编号,数量,单价,折扣,税率,税后单价,备注,批次,订单单据编号,单品重量,成本单价,收款单号,发票票号,发票类型,开票日期,结款,保质期,生产日期,到期日期 from 业务单据明细 where 业务类型='销售出库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            ' The header reader is closed before the same variable is reused for the detail query.
            mydbread.Close()
            CNmain.RunSql(SqlStr, mydbread)
            While mydbread.Read
                i += 1
                ' i starts at -1 and is increased before use, so the first record goes to row 0.
                ' Add_row creates the row for the product before its cells are filled.
                DGV.YwDjTable.Add_row(DGV, mydbread("产品编号"), i, "销售出库单", Uc_kh1.GetBh)
                DGV.Rows(i).Cells("数量").Value = mydbread("数量")
                DGV.Rows(i).Cells("不含税单价").Value = mydbread("单价")
                DGV.Rows(i).Cells("折扣").Value = mydbread("折扣")
                DGV.Rows(i).Cells("税率").Value = mydbread("税率")
                DGV.Rows(i).Cells("备注").Value = mydbread("备注")
                DGV.Rows(i).Cells("批次").Value = mydbread("批次")
                DGV.Rows(i).Cells("单品重量").Value = mydbread("单品重量")
                DGV.Rows(i).Cells("成本单价").Value = mydbread("成本单价")
                DGV.Rows(i).Cells("收款单号").Value = mydbread("收款单号")
                DGV.Rows(i).Cells("发票票号").Value = mydbread("发票票号")
                DGV.Rows(i).Cells("发票类型").Value = mydbread("发票类型")
                DGV.Rows(i).Cells("开票日期").Value = mydbread("开票日期")
                DGV.Rows(i).Cells("结款").Value = OC_DbFiledVal_Ret_BooleanVal(mydbread("结款"))
                DGV.Rows(i).Cells("保质期").Value = mydbread("保质期")
                DGV.Rows(i).Cells("生产日期").Value = mydbread("生产日期")
                DGV.Rows(i).Cells("到期日期").Value = mydbread("到期日期")
                ' A copy writes id 0 into every row, while a normal load keeps the stored detail
                ' id.
                DGV.Rows(i).Cells("id").Value = IIf(Copy_Flag, 0, mydbread("id"))
                Dim ddbh As String = OC_DbFiledVal_Ret_StrVal(mydbread("订单单据编号"))
                DGV.Rows(i).Cells("销售订单编号").Value = ddbh
                ' For a row linked to a sales order, the ordered quantity and the quantity already
                ' shipped are looked up, and if the lookup fails both are set to 0. Rows without
                ' an order number leave these cells untouched here.
                If ddbh <> "" Then
                    Dim dds, yrks, ycks, pdqsl, pdqje, yksl As Decimal
                    If Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("销售订单", "销售出库单", ddbh, DGV.Rows(i).Cells("产品编号").Value.ToString, dds, yrks, ycks, pdqsl, pdqje, yksl) Then
                        DGV.Rows(i).Cells("订单数").Value = dds
                        DGV.Rows(i).Cells("已出库数").Value = ycks
                    Else
                        DGV.Rows(i).Cells("订单数").Value = 0
                        DGV.Rows(i).Cells("已出库数").Value = 0
                    End If
                End If
                ' The row is computed from the quantity first. The stored tax-inclusive price is
                ' then written and the row is computed again from it, so that price is the last
                ' input the row is computed from.
                Re_Cmp_RowVal(i, "数量")
                DGV.Rows(i).Cells("含税单价").Value = mydbread("税后单价")
                Re_Cmp_RowVal(i, "含税单价")
            End While
            ywdj_pic.ywdj_pic.load_ywdj_pic("销售出库单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided slip locks the whole form, and the change button is shown only for approved
            ' slips.
            If Dj_ZF_Flag Then Lock_All()
            btnchg.Visible = Dj_Sh_Flag
            ' The load ends with the first row's product cell as the current cell.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Whichever way the load ended, this closes the reader, recomputes the totals and lets
            ' invoice-type changes fill tax rates again.
            If Not IsNothing(mydbread) Then mydbread.Close()
            Re_Cmp_HjVal()
            stop_fplx_autofill = False
        End Try
    End Function

    ''' <summary>
    ''' An empty printer name with no edit flag sends printing through the frmprndj dialog.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Prn_Dj("", False, "")
    End Sub

    ''' <summary>
    ''' Prn_Dj fills a DataSet of four named tables (company, customer, slip summary and detail
    ''' lines) and hands it to a FastReport report. With no printer name and no edit flag, frmprndj
    ''' supplies the template, printer, copies and preview choice. A printer name prints straight to
    ''' that printer. _Edit_Flag opens _FrxFilename in the designer instead.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim form_prndj As frmprndj = Nothing
        Dim fr As FastReport.Report = Nothing
        Try
            form_prndj = New frmprndj(DGV, LOC_Str_PrnFile_Xsckd, "销售出库单")
            ' Cancelling the dialog leaves without printing. When the dialog is not needed, it is
            ' disposed at once and set to Nothing.
            If _Edit_Flag = False And _PrinterName = "" Then
                If form_prndj.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' Picture paths are written into the grid only when the dialog asks for pictures,
                ' and before the detail table is filled from the grid.
                If form_prndj.chkpic.Checked Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                form_prndj.Dispose()
                form_prndj = Nothing
            End If
            Dim dsprn As New DataSet
            Dim gsdt As New DataTable With {.TableName = "公司信息"}
            Dim khdt As New DataTable With {.TableName = "客户信息"}
            Dim dt As New DataTable With {.TableName = "单据汇总"}
            Dim dtmx As New DataTable With {.TableName = "明细记录"}
            ' The report template refers to data by these table names.
            dsprn.Tables.AddRange(New DataTable() {gsdt, khdt, dt, dtmx})
            Prn_Fill_Gsxx(gsdt)
            Prn_Fill_khxx(khdt, Uc_kh1.GetBh)
            Dt_Add_ColAndVal_Str(dt, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))
            Dt_Add_ColAndVal_Str(dt, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(dt, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt, "销售类型", cmbxs_type.Text)
            Dt_Add_ColAndVal_Str(dt, "生产任务单号", txtscrwdh.Text)
            Dt_Add_ColAndVal_Str(dt, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The two total pairs each repeat one label: lbhjje for the tax-inclusive totals and
            ' lbhjsqje for the pre-tax totals, both formatted with LOC_Str_Prn_JE_Xsd.
            Dt_Add_ColAndVal_Str(dt, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt, "重量合计", lbhjzl.Text)
            Dt_Add_ColAndVal_Str(dt, "到款", cmbdk_flag.Text)
            ' The expected payment date is printed only while the slip is unpaid.
            Dt_Add_ColAndVal_Str(dt, "预计到款日期", IIf(cmbdk_flag.Text = "已到款", "", txtDK_yjrq.Text))
            Dt_Add_ColAndVal_Str(dt, "是否款到发货", IIf(chkkdfh_flag.Checked, "是", "否"))
            Dt_Add_ColAndVal_Str(dt, "收款账期", txtskzq.Text)
            Dt_Add_ColAndVal_Str(dt, "是否开票", IIf(chkkp_flag.Checked, "开票", "不开票"))
            Dt_Add_ColAndVal_Str(dt, "发票类型", cmbfplx.Text)
            Dt_Add_ColAndVal_Str(dt, "物流公司", cmbWL_gs.Text)
            Dt_Add_ColAndVal_Str(dt, "物流单号", txtWL_ydhm.Text)
            ' Receivable before and after this slip, as the purchase receipt prints its payable.
            Dim dj_xq As Decimal = 0, dj_zq As Decimal = 0, sk As Decimal = 0, bjf As Decimal = 0
            ' Without a customer, all three balances print as 0. While saving is possible, the
            ' previous balance is the customer's current receivable, e.g. 1000 with this slip at
            ' 300 gives a total of 1300. Otherwise the stored slip amount sk is taken back out
            ' first: 1000 - 300 = 700 previous and 1000 total. For a slip whose LbTh_State has
            ' text, it is 1300 previous and 1000 total.
            If Uc_kh1.GetBh <> "" Then
                dj_xq = kh.Get_kh_Ysk(Uc_kh1.GetBh)
                sk = Ywdj_Read_Hjje(TxtDjbh.Text, "销售出库单")
                If IsNumeric(lbhjje.Text) Then bjf = CDec(lbhjje.Text)
                If BtnSave.Enabled And BtnSave.Visible Then
                    dj_zq = IIf(LbTh_State.Text = "", dj_xq + bjf, dj_xq - bjf)
                Else
                    If LbTh_State.Text = "" Then
                        dj_xq = dj_xq - sk
                        dj_zq = dj_xq + bjf
                    Else
                        dj_xq = dj_xq + sk
                        dj_zq = dj_xq - bjf
                    End If
                End If
            End If
            Dt_Add_ColAndVal_Str(dt, "上期欠款", Format(dj_xq, LOA_Str_dj_xsd))
            ' This slip's amount prints negated when LbTh_State has text; for example 300 becomes
            ' -300.
            Dt_Add_ColAndVal_Str(dt, "本次应收", Format(IIf(LbTh_State.Text = "", bjf, bjf * -1), LOA_Str_dj_xsd))
            Dt_Add_ColAndVal_Str(dt, "总计欠款", Format(dj_zq, LOA_Str_dj_xsd))
            ' Detail lines are taken from the grid as shown, and LOC_Int_Prn_Emp_Row decides the
            ' third argument.
            Prn_Fill_Dgv_To_DataTable(dtmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            ' FastReport's own print dialog is turned off because the printer and copies are set
            ' here.
            fr = New FastReport.Report
            fr.RegisterData(dsprn)
            fr.PrintSettings.ShowDialog = False
            ' Edit mode opens the designer on the given file and prints nothing; Finally still
            ' disposes the report.
            If _Edit_Flag Then
                fr.Load(_FrxFilename)
                fr.Design()
                Exit Sub
            End If
            ' The default template is loaded first, and in dialog mode the template chosen in the
            ' dialog is loaded over it. The default therefore stays only when a printer name was
            ' passed.
            fr.Load(Application.StartupPath + "\" + LOC_Str_PrnFile_Xsckd)
            If _PrinterName = "" Then
                fr.Load(Application.StartupPath + "\" + form_prndj.cmbprnfilename.Text)
                fr.PrintSettings.Printer = form_prndj.CmbPrinter.Text
                fr.PrintSettings.Copies = form_prndj.NUDcopierNum.Value
                ' Preview shows the report and returns without calling Print.
                If form_prndj.Pre_Flag Then
                    fr.Show(True)
                    Exit Sub
                End If
            Else
                fr.PrintSettings.Printer = _PrinterName
            End If
            fr.Print()
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(fr) Then fr.Dispose()
            If Not IsNothing(form_prndj) Then form_prndj.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled while saving so a second click cannot start another save;
            ' Finally always re-enables it. The form is cleared only when Save_dj returns a
            ' non-empty string.
            If BtnSave.Enabled = False Then Exit Try
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Try
            If Save_dj("") <> "" Then Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' The checks run in order: customer exists, customer not stopped, slip number, handler number,
    ''' duplicate products, row quantities, then warehouse. The first failure shows its message and
    ''' returns False, and an exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_kh1.Check_kh_Exist() = False Then
                MessageBox.Show("客户编号不存在，请重新选择！")
                Return False
            End If
            If kh.Check_Stop_Khbh_FLag(Uc_kh1.GetBh) = True Then
                MessageBox.Show("客户已被停用,不可以操作!")
                Uc_kh1.cmbkh.Focus()
                Return False
            End If
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Check_Gh_Exist(CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If Check_DGV_Re_Record("销售出库单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            ' Rows without a product code are skipped, and non-numeric quantity text counts as 0.
            ' Each remaining row needs a non-zero quantity, and a negative one is allowed only
            ' when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is not 0. For example, "abc" in grid row index
            ' 2 reports row 3. At least one product row is required.
            Dim Has_Data_Flag As Boolean = False
            For Each item As DataGridViewRow In DGV.Rows
                If item.Cells("产品编号").Value.ToString = "" Then Continue For
                Dim sl As Decimal = 0
                If IsNumeric(item.Cells("数量").Value.ToString) Then sl = CDec(item.Cells("数量").Value.ToString)
                If sl = 0 Then
                    MessageBox.Show("第 " & (item.Index + 1).ToString & " 行的产品的数量不能为0！")
                    Return False
                End If
                If sl < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & (item.Index + 1).ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                Has_Data_Flag = True
            Next
            If Not Has_Data_Flag Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' A non-empty warehouse must also pass Check_CMB_samp_strval against cmbck.
            If Check_CMB_samp_strval(cmbck, cmbck.Text) = False Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Voids a slip. An approved slip first gives back its stock, cost and receivable (Dj_UnDo), all
    ''' in one transaction with the void flag and the history entry.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' blnTrans is True only between BeginTransaction and Commit. Any Return False or exception
        ' in that span is therefore rolled back by Finally.
        Dim blnTrans As Boolean = False
        Try
            ' Already-voided and already-paid slips are rejected before any transaction starts.
            If Ywdj_Read_State(Djbh, "销售出库单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            If Ywdj_Check_Alread_Dk_Flag("销售出库单", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以作废！" + vbCrLf + vbCrLf + "您可以使用【收款单】取消结款!")
                Return False
            End If
            ' The approval state is read before the transaction opens, and only an approved slip
            ' goes through Dj_UnDo.
            Dim DJ_IsSHFlag As Boolean = Ywdj_Read_State(Djbh, "销售出库单", "已审核")
            CNmain.BeginTransaction()
            blnTrans = True
            If DJ_IsSHFlag = True Then
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If
            If Ywdj_Set_State(Djbh, "销售出库单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("销售出库单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            blnTrans = False
            Return True
        Catch ex As Exception
            MessageBox.Show("单据作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If blnTrans = True Then CNmain.Rollback()
        End Try
    End Function
End Class
