' Loads, prints, saves, validates and voids an outsourced-processing outbound document ("外加工出库单")
' on this form. Load_Dj reads the header row and detail rows from the 业务单据 and 业务单据明细 tables into
' the form controls and the DGV grid. Prn_Dj builds a four-table DataSet from those controls and
' the grid and hands it to a FastReport report. The save button runs Check_Save before Save_dj.
' Dj_ZF marks a stored document void inside one CNmain transaction, first reversing its audit when
' it has one.
Imports System.Data.OleDb
Imports FastReport
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.ywdj_pic.ywdj_pic

Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form

    '传进来的订单编号

    '-----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 装入单据
    ''' </summary>

    Public Function Load_Dj(ByVal Djbh As String) As Boolean

        ' A Nothing number is turned into an empty string so that the single check below rejects
        ' both cases with False, before the database is touched.
        If Djbh Is Nothing Then Djbh = ""

        If Djbh = "" Then
            Return False
        End If
        ' The grid is only initialised when it has no data source yet, so loading into an already
        ' prepared form keeps its existing setup.
        If DGV.DataSource Is Nothing Then
            Dgv_init()
        End If
        '读取数据库中的历史数据，并装入到单据中
        Dim sdr As OleDb.OleDbDataReader = Nothing
        ' S_ID is incremented before each use, so the first detail row gets index 0 and each later
        ' row gets the next index.
        Dim S_ID As Integer = -1
        Try
            ' Single quotes in the number are doubled, so a value like A'1 is searched as 'A''1'
            ' and stays inside the SQL string literal.
            SqlStr = "select 仓库,退货,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计金额,合计成本金额,生产状态,经手人,制单人,单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='外加工出库单' and 单据编号='" & Replace(Djbh, "'", "''") & "' order by id"
            If Not IsNothing(sdr) Then
                sdr.Close()
            End If
            CNmain.RunSql(SqlStr, sdr)
            If sdr.HasRows = False Then
                '异常
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                ' Returning here still runs the Finally block, which closes the reader and
                ' recomputes the totals.
                Return False
            End If
            sdr.Read()
            Sou_djbh = sdr("单据编号")

            TxtDjbh.Text = Sou_djbh
            Uc_Gys1.SetBh(sdr("单位编号").ToString)
            DTPrq.Value = sdr("日期")
            cmbck.Text = sdr("仓库")
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(sdr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(sdr("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(sdr("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(sdr("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(sdr("生产任务单_单据编号"))

            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(sdr("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(sdr("合计重量")).ToString(OC_format_Num)
            lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(sdr("合计金额")).ToString(LOA_Str_dj_xsd)
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(sdr("合计成本金额")).ToString(LOA_Str_dj_xsd)

            ' Each flag is kept twice: the Sou_ copy holds the value as loaded from the database
            ' and the plain copy holds the current state of the form.
            Sou_Dj_Sh_Flag = sdr("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = sdr("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            Sou_Dj_TH_Flag = sdr("退货")
            Dj_TH_Flag = Sou_Dj_TH_Flag

            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(sdr("推送给业务"))       '从业务订单推送到第三方业务形成的备注:内容包括业务流程,例如 生产
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(sdr("推送备注"))           '从业务订单推送到第三方业务形成的备注:内容包括业务流程,例如 送货

            ' The status, audit and void panels are filled only for audited documents. The void
            ' panel therefore appears only when a document is both audited and void.
            If Dj_Sh_Flag = True Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(sdr("状态更新日期"))       '单据最后一次状态更新的时间-从服务器上得到的时间
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(sdr("推送接收日期"))           '单据推送后被其他业务确认接收的时间

                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(sdr("审核日期"))       '单据审核日期
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(sdr("审核人"))         '单据审核人

                If Dj_ZF_Flag = True Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(sdr("作废人"))       '单据作废人
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(sdr("作废日期"))         '单据作废日期
                End If

                ' Stored dates are shown in OC_format_Date only when the text parses as a date;
                ' any other text is left as read.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)

            End If

            ' The header flag is passed in negated, so an audited document is loaded with the
            ' opposite setting from an unaudited one. A False result stops the load before any
            ' detail rows are added.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("外加工出库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                Return False
            End If
            '读取表体数据                
            SqlStr = "select 单据编号,产品编号,数量,单价 as 出库单价,折扣,税率,金额,单品重量,成本单价,备注,批次  " & _
                     " from 业务单据明细 where 业务类型='外加工出库单' and 单据编号='" & Replace(Djbh, "'", "''") & "' order by id"
            If Not IsNothing(sdr) Then
                sdr.Close()
            End If
            CNmain.RunSql(SqlStr, sdr)

            Do While sdr.Read
                '装载单据明细
                S_ID = S_ID + 1
                ' Add_row creates the row with the product and the current supplier number. Stored
                ' quantity, price, discount, tax, note, batch, weight and cost are written into
                ' that row afterwards.
                DGV.YwDjTable.Add_row(DGV, sdr("产品编号"), S_ID, "外加工出库单", Uc_Gys1.GetBh)

                DGV.Rows(S_ID).Cells("数量").Value = sdr("数量")
                DGV.Rows(S_ID).Cells("出库单价").Value = sdr("出库单价")
                DGV.Rows(S_ID).Cells("折扣").Value = sdr("折扣")
                DGV.Rows(S_ID).Cells("税率").Value = sdr("税率")
                DGV.Rows(S_ID).Cells("备注").Value = sdr("备注")
                DGV.Rows(S_ID).Cells("批次").Value = sdr("批次")

                DGV.Rows(S_ID).Cells("单品重量").Value = sdr("单品重量")
                DGV.Rows(S_ID).Cells("成本单价").Value = sdr("成本单价")

                ' Runs only after every stored value is in the row, so the recalculation for the
                ' 数量 column sees the full set of loaded values.
                Re_Cmp_RowVal(S_ID, "数量")
            Loop

            load_ywdj_pic("外加工出库单", Djbh, UC_ywdj_pic_list1)
            set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()

            ' A void document has all controls locked after loading, so it can only be viewed.
            If Dj_ZF_Flag = True Then Lock_All()
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")

            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(sdr) Then sdr.Close()
            ' Runs on success, on the early return and on error, so the totals are recomputed from
            ' whatever rows reached the grid.
            Re_Cmp_HjVal()
        End Try

    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            ' Both branches call Prn_Dj with default arguments, which means no printer name and no
            ' edit mode, so the print selection dialog is shown.
            Prn_Dj()

        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' With no arguments the user picks the template, printer, copies and preview in frmprndj. A
    ''' printer name prints straight to that printer. _Edit_Flag opens _FrxFilename in the
    ''' FastReport designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim frmprndj As frmprndj = Nothing
        Dim FRP As Report = Nothing
        Try
            frmprndj = New frmprndj(DGV, Mdl_全局变量.LOC_Str_PrnFile_Wjgckd, "外加工出库单")

            If _Edit_Flag = False And _PrinterName = "" Then    '只有当边打印的时候才能运行
                If frmprndj.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    ' Cancelling the dialog returns here, and the Finally block still disposes the
                    ' dialog.
                    Return
                Else
                    If frmprndj.chkpic.Checked = True Then
                        cpbh_set_picpath_to_DGV(DGV, True)
                    End If
                End If
            Else
                ' When the dialog is not needed it is disposed at once and set to Nothing, so
                ' later code must not read its controls on these paths.
                frmprndj.Dispose()
                frmprndj = Nothing
            End If

            ' The four table names are the data source names the report template binds to.
            Dim DS As DataSet = New DataSet
            Dim dt_gsxx As DataTable = New DataTable
            dt_gsxx.TableName = "公司信息"
            DS.Tables.Add(dt_gsxx)

            Dim dt_gysxx As DataTable = New DataTable
            dt_gysxx.TableName = "供应商信息"
            DS.Tables.Add(dt_gysxx)

            Dim dt_dj As DataTable = New DataTable
            dt_dj.TableName = "单据汇总"
            DS.Tables.Add(dt_dj)

            Dim dt As DataTable = New DataTable
            dt.TableName = "明细记录"
            DS.Tables.Add(dt)

            '公司信息
            Prn_Fill_Gsxx(dt_gsxx)
            '供应商信息
            Prn_Fill_Gysxx(dt_gysxx, Uc_Gys1.GetBh)

            '单据汇总
            Dt_Add_ColAndVal_Str(dt_dj, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_dj, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_dj, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt_dj, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))

            Dt_Add_ColAndVal_Str(dt_dj, "制单日期", DTPrq.Value.ToString(OC_format_Date))

            Dt_Add_ColAndVal_Str(dt_dj, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "生产任务单号", txtscrwdh.Text)

            Dt_Add_ColAndVal_Str(dt_dj, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The amount label is parsed back to a decimal and formatted again with the print
            ' decimal format. For example, a label showing 1234.5 is reformatted with
            ' LOC_Str_Prn_JE_Xsd rather than the screen format.
            Dt_Add_ColAndVal_Str(dt_dj, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "重量合计", lbhjzl.Text)


            '单据明细
            Prn_Fill_Dgv_To_DataTable(dt, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            FRP = New Report

            FRP.RegisterData(DS)

            FRP.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                FRP.Load(_FrxFilename)
                FRP.Design()
            Else
                ' The default template is loaded first. In interactive mode it is replaced by the
                ' template picked in the dialog, and a given printer name keeps the default
                ' template.
                FRP.Load(Application.StartupPath & "\" & Mdl_全局变量.LOC_Str_PrnFile_Wjgckd)
                FRP.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    FRP.Load(Application.StartupPath & "\" & frmprndj.cmbprnfilename.Text)
                    FRP.PrintSettings.Printer = frmprndj.CmbPrinter.Text
                    FRP.PrintSettings.Copies = frmprndj.NUDcopierNum.Value
                    If frmprndj.Pre_Flag = True Then
                        ' In preview mode the report is shown instead of printed, and the method
                        ' returns without calling Print.
                        FRP.Show(True)
                        Return
                    End If
                Else
                    FRP.PrintSettings.Printer = _PrinterName
                End If

                FRP.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(FRP) Then FRP.Dispose()
            If Not IsNothing(frmprndj) Then frmprndj.Dispose()
        End Try

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is disabled for the whole save so a second click cannot start another save. The
    ''' Finally block enables it again whatever the outcome.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If BtnSave.Enabled = False Then
                Exit Sub
            Else
                BtnSave.Enabled = False
                If Check_Save() = False Then
                    Exit Sub
                End If
                ' Save_dj returns a string, and the form is cleared only when that string is not
                ' empty.
                If Not Save_dj() = "" Then
                    Clear_val()
                End If
            End If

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
    ''' The checks run in a fixed order and stop at the first failure with a message. The order is
    ''' supplier, document number, handler number, duplicate products, detail quantities and then
    ''' the warehouse.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_Gys1.Check_gys_Exist = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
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
            If Check_DGV_Re_Record("外加工出库单", DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            Dim row_have_val As Boolean = False
            Dim pbh As String
            Dim Sl As Decimal
            For Each row As DataGridViewRow In DGV.Rows
                pbh = row.Cells("产品编号").Value.ToString
                Sl = 0
                ' Rows with an empty product number are skipped, so trailing blank grid rows do
                ' not block saving.
                If pbh = "" Then
                    '空白行,继续下一行
                Else
                    ' A quantity that is not numeric stays 0 and fails the check below. For
                    ' example, "abc" in the second row shows the message for row 2, since Index is
                    ' 1.
                    If IsNumeric(row.Cells("数量").Value.ToString) Then Sl = CDec(row.Cells("数量").Value.ToString)
                    If Sl <= 0 Then
                        MessageBox.Show("第 " & row.Index + 1 & " 行的产品的数量要求大于0！")
                        Return False
                    Else
                        row_have_val = True
                    End If
                End If
            Next


            ' At least one row with a product and a positive quantity is required.
            If row_have_val = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' The warehouse text must match an item in the combo box, not just be non-empty.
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

    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim sdr As OleDbDataReader = Nothing
        Dim Flag_BeginTrans As Boolean = False
        Try
            ' An already void document is rejected before any transaction starts.
            If Ywdj_Read_State(Djbh, "外加工出库单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' The audit state is read before the transaction begins and decides whether the audit
            ' must be reversed first.
            Dim old_sh_flag As Boolean = Ywdj_Read_State(Djbh, "外加工出库单", "已审核")
            CNmain.BeginTransaction()
            Flag_BeginTrans = True
            If old_sh_flag = True Then   '如果已经审核通过,则先反审核,待状态变为未审核的时候再做作废工作
                ' Reversing the audit happens inside the same transaction. If it fails, the early
                ' return leaves the rollback to the Finally block.
                If Dj_UnDo(Djbh, "作废单据") = False Then
                    Return False
                End If
            End If

            If Ywdj_Set_State(Djbh, "外加工出库单", "作废", True) = False Then '做作废标志工作
                Return False
            End If
            If Dj_Operation_History_Add("外加工出库单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            ' The flag is cleared only after Commit, so every earlier return rolls the transaction
            ' back in the Finally block.
            Flag_BeginTrans = False
            Return True
        Catch ex As Exception
            If Flag_BeginTrans = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Flag_BeginTrans = True Then CNmain.Rollback()
            If Not IsNothing(sdr) Then sdr.Close()
        End Try
    End Function

End Class
