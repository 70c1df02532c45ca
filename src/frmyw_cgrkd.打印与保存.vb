' Builds printable output for a purchase-receipt form and checks and triggers saving of it. The
' two print routines follow one path. They collect printer settings from a frmprndj dialog or from
' their arguments. They then fill a DataSet of four named tables (company, supplier, document
' summary, detail rows) from the form's controls and grid, and hand it to a FastReport report to
' design, preview or print. The save button disables itself, runs Check_Save, then calls Save_dj
' and clears the form only when Save_dj returns a non-empty string. The button is re-enabled on
' every exit.
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS.FileSystem
Imports NPOI.SS.Util
Imports System.Drawing
Imports NPOI.XSSF.UserModel
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

#Region "打印"
    ''' <summary>
    ''' Used with no arguments it asks the user through frmprndj. With _PrinterName it prints
    ''' straight to that printer with no dialog. With _Edit_Flag it opens the report designer on
    ''' _FrxFilename instead of printing.
    ''' </summary>
    Sub sou_Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional _FrxFilename As String = "")
        Dim form_prndj As frmprndj = Nothing
        Dim fr As FastReport.Report = Nothing
        Try
            form_prndj = New frmprndj(DGV, LOC_Str_PrnFile_Cgrkd, "采购入库单")
            ' The dialog is shown only for an interactive print. In the other cases it is disposed
            ' and set to Nothing at once, because its settings are not read on those paths.
            If _Edit_Flag = False And _PrinterName = "" Then
                If form_prndj.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ' Image paths are written into the grid only when the user ticks the picture
                ' option, so the detail table built below can carry them.
                If form_prndj.chkpic.Checked Then
                    Call cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                form_prndj.Dispose()
                form_prndj = Nothing
            End If
            '-------------------------------
            Dim dsprn As New DataSet
            Dim gsdt As New DataTable
            gsdt.TableName = "公司信息"
            dsprn.Tables.Add(gsdt)

            Dim gysdt As New DataTable
            gysdt.TableName = "供应商信息"
            dsprn.Tables.Add(gysdt)

            Dim dt As New DataTable
            Dim dtmx As New DataTable
            dt.TableName = "单据汇总"
            dsprn.Tables.Add(dt)

            dtmx.TableName = "明细记录"
            dsprn.Tables.Add(dtmx)

            Call Prn_Fill_Gsxx(gsdt)
            Call Prn_Fill_Gysxx(gysdt, Uc_Gys1.GetBh)

            Call Dt_Add_ColAndVal_Str(dt, "单据编号", TxtDjbh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "制单工号", Lbgh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Call Dt_Add_ColAndVal_Str(dt, "经手人", CmbJsr.GetGh)
            Call Dt_Add_ColAndVal_Str(dt, "经手人姓名", CmbJsr.GetXm)
            Call Dt_Add_ColAndVal_Str(dt, "经手人部门", CmbJsr.GetBm)
            Call Dt_Add_ColAndVal_Str(dt, "单据状态", cmbDj_State.Text)
            ' Flag columns hold an empty string when the flag is off, so a template can print the
            ' text unconditionally.
            Call Dt_Add_ColAndVal_Str(dt, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Call Dt_Add_ColAndVal_Str(dt, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))
            Call Dt_Add_ColAndVal_Str(dt, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(dt, "仓库", cmbck.Text)
            Call Dt_Add_ColAndVal_Str(dt, "单据备注", cmbdjbz.Text)

            Call Dt_Add_ColAndVal_Str(dt, "采购类型", cmbcg_type.Text)
            Call Dt_Add_ColAndVal_Str(dt, "生产任务单号", txtscrwdh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "数量合计", LBhjsl.Text)
            Call Dt_Add_ColAndVal_Str(dt, "金额合计", lbhjje.Text)
            ' The tax-inclusive total comes from lbhjje. The pre-tax and tax-exclusive totals both
            ' come from lbhjsqje. All three are formatted with LOC_Str_Prn_JE_Xsd.
            Call Dt_Add_ColAndVal_Str(dt, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(dt, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(dt, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))

            Call Dt_Add_ColAndVal_Str(dt, "重量合计", lbhjzl.Text)

            Dim dj_xq As Decimal = 0
            Dim dj_zq As Decimal = 0
            Dim sk As Decimal = 0
            Dim bjf As Decimal = 0
            ' With no supplier selected, all four figures stay 0, so the three balance columns
            ' print as zero in LOA_Str_dj_xsd format.
            If Uc_Gys1.GetBh <> "" Then
                dj_xq = Gys.Get_Gys_Yfk(Uc_Gys1.GetBh)
                sk = Ywdj_Read_Hjje(TxtDjbh.Text, "采购入库单")
                ' Non-numeric total text leaves this document's amount at 0 rather than failing.
                If IsNumeric(lbhjje.Text) Then
                    bjf = CDec(lbhjje.Text)
                End If

                ' A visible, enabled save button is treated as entry mode. The supplier payable is
                ' printed as the prior debt, and this document's amount is added, or subtracted
                ' for a return. Example: payable 1000 and amount 200 give prior 1000 and total
                ' 1200, or total 800 for a return.
                If Me.BtnSave.Enabled And Me.BtnSave.Visible Then '录入
                    If LbTh_State.Text = "" Then
                        dj_xq = dj_xq
                        dj_zq = dj_xq + bjf
                    Else
                        dj_xq = dj_xq
                        dj_zq = dj_xq - bjf
                    End If
                Else
                    ' Outside entry mode, sk (read for this document number) is first removed from
                    ' the payable, or added back for a return. Example: payable 1200, sk 200 and
                    ' amount 200 give prior 1000 and total 1200.
                    If LbTh_State.Text = "" Then
                        dj_xq = dj_xq - sk
                        dj_zq = dj_xq + bjf
                    Else
                        dj_xq = dj_xq + sk
                        dj_zq = dj_xq - bjf
                    End If
                End If
            End If
            Call Dt_Add_ColAndVal_Str(dt, "上期欠款", Format(dj_xq, LOA_Str_dj_xsd))
            ' For a return the amount due is printed negated. Example: 200 prints as -200,
            ' matching the subtraction in the total.
            Call Dt_Add_ColAndVal_Str(dt, "本次应付", Format(IIf(LbTh_State.Text = "", bjf, bjf * -1), LOA_Str_dj_xsd))
            Call Dt_Add_ColAndVal_Str(dt, "总计欠款", Format(dj_zq, LOA_Str_dj_xsd))

            ' Detail rows come from the grid keyed on 产品编号. Whether LOC_Int_Prn_Emp_Row is nonzero
            ' is passed as a flag.
            Prn_Fill_Dgv_To_DataTable(dtmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            '-------------------------------
            fr = New FastReport.Report
            fr.RegisterData(dsprn)
            fr.PrintSettings.ShowDialog = False
            ' Design mode exits here. It is the only path besides printing that uses fr, and
            ' form_prndj is already Nothing on it.
            If _Edit_Flag Then
                fr.Load(_FrxFilename)
                fr.Design()
                Exit Sub
            End If
            fr.Load(Application.StartupPath + "\" + LOC_Str_PrnFile_Cgrkd)
            fr.PrintSettings.ShowDialog = False
            ' form_prndj is non-null only on this branch, because the edit path has already exited
            ' and a given printer name disposed it. That makes reading its fields here valid.
            If _PrinterName = "" Then
                fr.Load(Application.StartupPath + "\" + form_prndj.cmbprnfilename.Text)
                fr.PrintSettings.Printer = form_prndj.CmbPrinter.Text
                fr.PrintSettings.Copies = form_prndj.NUDcopierNum.Value
                ' Preview shows the report modally and skips Print. The Finally block still
                ' disposes both objects after the early exit.
                If form_prndj.Pre_Flag Then
                    fr.Show(True)
                    Exit Sub
                End If
            Else
                fr.PrintSettings.Printer = _PrinterName
            End If
            fr.Print()
        Catch ex As Exception
            ' Any failure while building data, loading the template or printing is reported in one
            ' message and not rethrown.
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Finally runs on every Exit Sub as well, so each early return above still releases
            ' the report and the dialog.
            If fr IsNot Nothing Then fr.Dispose()
            If form_prndj IsNot Nothing Then form_prndj.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as sou_Prn_Dj. It also adds a second quantity total from the grid, and
    ''' its amount total passes through the decimal conversion and print format instead of the raw
    ''' label text.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional _FrxFilename As String = "")
        Dim form_prndj As frmprndj = Nothing
        Dim fr As FastReport.Report = Nothing
        Try
            form_prndj = New frmprndj(DGV, LOC_Str_PrnFile_Cgrkd, "采购入库单")
            If _Edit_Flag = False And _PrinterName = "" Then
                If form_prndj.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                If form_prndj.chkpic.Checked Then
                    Call cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                form_prndj.Dispose()
                form_prndj = Nothing
            End If
            '-------------------------------
            Dim dsprn As New DataSet
            Dim gsdt As New DataTable
            gsdt.TableName = "公司信息"
            dsprn.Tables.Add(gsdt)

            Dim gysdt As New DataTable
            gysdt.TableName = "供应商信息"
            dsprn.Tables.Add(gysdt)

            Dim dt As New DataTable
            Dim dtmx As New DataTable
            dt.TableName = "单据汇总"
            dsprn.Tables.Add(dt)

            dtmx.TableName = "明细记录"
            dsprn.Tables.Add(dtmx)

            Call Prn_Fill_Gsxx(gsdt)
            Call Prn_Fill_Gysxx(gysdt, Uc_Gys1.GetBh)

            Call Dt_Add_ColAndVal_Str(dt, "单据编号", TxtDjbh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "制单工号", Lbgh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Call Dt_Add_ColAndVal_Str(dt, "经手人", CmbJsr.GetGh)
            Call Dt_Add_ColAndVal_Str(dt, "经手人姓名", CmbJsr.GetXm)
            Call Dt_Add_ColAndVal_Str(dt, "经手人部门", CmbJsr.GetBm)
            Call Dt_Add_ColAndVal_Str(dt, "单据状态", cmbDj_State.Text)
            Call Dt_Add_ColAndVal_Str(dt, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Call Dt_Add_ColAndVal_Str(dt, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))
            Call Dt_Add_ColAndVal_Str(dt, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(dt, "仓库", cmbck.Text)
            Call Dt_Add_ColAndVal_Str(dt, "单据备注", cmbdjbz.Text)

            Call Dt_Add_ColAndVal_Str(dt, "采购类型", cmbcg_type.Text)
            Call Dt_Add_ColAndVal_Str(dt, "生产任务单号", txtscrwdh.Text)
            Call Dt_Add_ColAndVal_Str(dt, "数量合计", LBhjsl.Text)
            ' The second quantity total is summed over the grid by DGV_SL2_hj and formatted with
            ' OC_format_Num.
            Call Dt_Add_ColAndVal_Str(dt, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            Call Dt_Add_ColAndVal_Str(dt, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(dt, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(dt, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(dt, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))

            Call Dt_Add_ColAndVal_Str(dt, "重量合计", lbhjzl.Text)

            Dim dj_xq As Decimal = 0
            Dim dj_zq As Decimal = 0
            Dim sk As Decimal = 0
            Dim bjf As Decimal = 0
            ' Same balance rules as in sou_Prn_Dj. The save button's state decides whether sk is
            ' taken back out of the supplier payable before the prior and total debt are derived.
            If Uc_Gys1.GetBh <> "" Then
                dj_xq = Gys.Get_Gys_Yfk(Uc_Gys1.GetBh)
                sk = Ywdj_Read_Hjje(TxtDjbh.Text, "采购入库单")
                If IsNumeric(lbhjje.Text) Then
                    bjf = CDec(lbhjje.Text)
                End If

                If Me.BtnSave.Enabled And Me.BtnSave.Visible Then '录入
                    If LbTh_State.Text = "" Then
                        dj_xq = dj_xq
                        dj_zq = dj_xq + bjf
                    Else
                        dj_xq = dj_xq
                        dj_zq = dj_xq - bjf
                    End If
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
            Call Dt_Add_ColAndVal_Str(dt, "上期欠款", Format(dj_xq, LOA_Str_dj_xsd))
            Call Dt_Add_ColAndVal_Str(dt, "本次应付", Format(IIf(LbTh_State.Text = "", bjf, bjf * -1), LOA_Str_dj_xsd))
            Call Dt_Add_ColAndVal_Str(dt, "总计欠款", Format(dj_zq, LOA_Str_dj_xsd))

            Prn_Fill_Dgv_To_DataTable(dtmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            '-------------------------------
            fr = New FastReport.Report
            fr.RegisterData(dsprn)
            fr.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                fr.Load(_FrxFilename)
                fr.Design()
                Exit Sub
            End If
            fr.Load(Application.StartupPath + "\" + LOC_Str_PrnFile_Cgrkd)
            fr.PrintSettings.ShowDialog = False
            If _PrinterName = "" Then
                fr.Load(Application.StartupPath + "\" + form_prndj.cmbprnfilename.Text)
                fr.PrintSettings.Printer = form_prndj.CmbPrinter.Text
                fr.PrintSettings.Copies = form_prndj.NUDcopierNum.Value
                ' Preview returns without printing. Finally still disposes the report and the
                ' dialog.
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
            If fr IsNot Nothing Then fr.Dispose()
            If form_prndj IsNot Nothing Then form_prndj.Dispose()
        End Try
    End Sub
#End Region

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

#Region "保存"
    ''' <summary>
    ''' Exit Try jumps to Finally, so the button is re-enabled whether validation fails, saving
    ''' fails or saving succeeds.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' A click arriving while the button is already disabled does nothing, which keeps a
            ' save from running twice.
            If BtnSave.Enabled = False Then Exit Try
            BtnSave.Enabled = False
            If Me.Check_Save = False Then
                Exit Try
            End If
            ' The form is cleared only when Save_dj returns a non-empty string. Otherwise the
            ' entered data stays for correction.
            If Me.Save_dj() <> "" Then
                Me.Clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: supplier, stop flag, document number, handler, duplicate
    ''' products, rows, warehouse. The first failure shows its message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_Gys1.Check_gys_Exist = False Then         '供应商编号
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If
            ' A supplier that exists but is flagged as stopped is refused, and focus returns to
            ' the supplier box.
            If Gys.Check_Stop_gysbh_FLag(Uc_Gys1.GetBh) Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Me.Uc_Gys1.cmbgys.Focus()
                Return False
            End If
            If TxtDjbh.Text = "" Then                       '单据编号
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Check_Gh_Exist(CmbJsr.GetGh) = False Then        '经手人工号
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            ' Two rows with the same product code block saving. The user must merge them into one
            ' row first.
            If Check_DGV_Re_Record("采购入库单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim Has_Data_Flag As Boolean = False
            ' Rows with an empty product code are skipped, so blank trailing grid rows do not
            ' count. A cell whose Value is Nothing throws on ToString and ends in the Catch below.
            For Each item As DataGridViewRow In DGV.Rows
                Dim id As String = item.Cells("产品编号").Value.ToString
                Dim dj As Decimal = 0
                If id = "" Then Continue For
                ' Quantity text that is not numeric leaves dj at 0 and is rejected as a zero
                ' quantity.
                If IsNumeric(item.Cells("数量").Value.ToString) Then
                    dj = CDec(item.Cells("数量").Value.ToString)
                End If
                If dj = 0 Then
                    MessageBox.Show("第 " & item.Index + 1.ToString & " 行的产品的数量不能为0！")
                    Return False
                End If
                ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is nonzero.
                ' Zero is refused either way.
                If (dj < 0) And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & item.Index + 1.ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                Has_Data_Flag = True
            Next
            ' At least one row with a product code must pass the quantity checks, or the document
            ' is refused as empty.
            If Not Has_Data_Flag Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            If cmbck.Text = "" Then                         '仓库
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' The warehouse text must also pass Check_CMB_samp_strval against the combo box, not
            ' just be non-empty.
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
#End Region

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The current handler code is passed to Select_gh, and whatever it returns is set back on
        ' CmbJsr.
        Me.CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub


End Class
