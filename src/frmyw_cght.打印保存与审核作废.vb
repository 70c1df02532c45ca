' Prints a purchase contract (采购合同) through FastReport, validates and saves it, and switches its
' void and audit states. Printing copies the form's controls and grid into a DataSet of four named
' tables, registers it with a report, then opens the designer, previews or prints. Saving runs
' Check_Save before Save_dj. The void and audit methods check the current state with
' Ywdj_Read_State, then, inside a CNmain transaction, set the state flag and add an operation
' history record, committing only when both steps succeed.
Imports System.Data.OleDb
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three modes: with _Edit_Flag the template _FrxFilename opens in the designer; with a
    ''' _PrinterName the default contract template prints straight to that printer without a dialog;
    ''' with neither, the frmprndj dialog supplies template, printer, copies and preview choice.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim prnform As frmprndj = Nothing
        Dim Rpt As FastReport.Report = Nothing
        Try
            prnform = New frmprndj(DGV, LOC_Str_PrnFile_Cght, "采购合同")
            Dim ds As New DataSet, dt_dj As New DataTable, dt_group As New DataTable, dt_cpmx As New DataTable, dt_gys As New DataTable

            ' The dialog is shown only in the interactive mode; otherwise it is disposed and set
            ' to Nothing at once, so the edit and direct-print branches below must not read
            ' prnform.
            If _Edit_Flag = False And _PrinterName = "" Then
                If prnform.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' When chkpic is checked, cpbh_set_picpath_to_DGV runs on the grid before its rows
                ' are copied into the detail table.
                If prnform.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                prnform.Dispose()
                prnform = Nothing
            End If

            ' The report binds data sources by these table names, so renaming a table breaks any
            ' template that uses it.
            dt_group.TableName = "公司信息" : ds.Tables.Add(dt_group)
            dt_gys.TableName = "供应商信息" : ds.Tables.Add(dt_gys)
            dt_dj.TableName = "单据汇总" : ds.Tables.Add(dt_dj)
            dt_cpmx.TableName = "明细记录" : ds.Tables.Add(dt_cpmx)

            Prn_Fill_Gsxx(dt_group)
            Prn_Fill_Gysxx(dt_gys, Uc_Gys1.GetBh)


            ' Header values are formatted as strings here (dates with OC_format_Date, amounts with
            ' LOC_Str_Prn_JE_Xsd), so the report prints them exactly as given.
            Dt_Add_ColAndVal_Str(dt_dj, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单姓名", Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_dj, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_dj, "单据状态", cmbDj_State.Text)
            ' The field holds "作废" only when Dj_ZF_Flag is True, otherwise an empty string.
            Dt_Add_ColAndVal_Str(dt_dj, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt_dj, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "有效日期", DTPyxrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "交货日期", DTPjhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "采购类型", cmbcg_type.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "签订地点", txtQDDD.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "合同条款", TxtOther_ydsx.Text)

            Dt_Add_ColAndVal_Str(dt_dj, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' Each amount total is published under two field names with the same value: 金额合计 and
            ' 含税金额合计 both come from lbhjje, and the two pre-tax fields both come from lbhjsqje.
            Dt_Add_ColAndVal_Str(dt_dj, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "重量合计", lbhjzl.Text)

            Prn_Fill_Dgv_To_DataTable(dt_cpmx, DGV, LOC_Int_Prn_Emp_Row, "产品编号")

            Rpt = New FastReport.Report
            Rpt.RegisterData(ds)
            ' FastReport's own print dialog is suppressed, because the printer and copies come
            ' from frmprndj or from _PrinterName.
            Rpt.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                Rpt.Load(_FrxFilename)
                Rpt.Design()
            Else
                ' The default contract template is loaded first; in the interactive case it is
                ' then replaced by the template chosen in the dialog.
                Rpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Cght)
                Rpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    Rpt.Load(Application.StartupPath & "\" & prnform.cmbprnfilename.Text)
                    Rpt.PrintSettings.Printer = prnform.CmbPrinter.Text
                    Rpt.PrintSettings.Copies = prnform.NUDcopierNum.Value
                    ' Show(True) opens a modal preview, so Exit Sub runs only after the preview
                    ' closes, and Finally then disposes the report and the dialog.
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
            ' Failures are reported in a message box and not rethrown, so callers cannot tell
            ' whether printing succeeded.
            MessageBox.Show("打印失败！" + vbCrLf + ex.Message)
        Finally
            If IsNothing(Rpt) = False Then Rpt.Dispose()
            If IsNothing(prnform) = False Then prnform.Dispose()
        End Try


    End Sub


    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The button is disabled at once to block a second click while saving, and Finally re-enables
    ''' it whether the checks fail, the save fails or an exception occurs.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False


            If Check_Save() = False Then Exit Sub
            ' Clear_val runs only when Save_dj returns a non-empty string; an empty result leaves
            ' the entered data on the form.
            If Save_dj() <> "" Then
                Clear_val()
            End If

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns False at the first failing rule, after showing its message. The rules are checked in
    ''' order: supplier exists, supplier not stopped, document number entered, handler exists, no
    ''' repeated product, every product row has a valid quantity, at least one product row, and the
    ''' valid and delivery dates not before the document date.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            '检测供应商号能否找到
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If

            If Gys.Check_Stop_gysbh_FLag(Uc_Gys1.GetBh()) = True Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Uc_Gys1.cmbgys.Focus()
                Return False
            End If

            '单号为空则提示录入单号
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            If Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            If Check_DGV_Re_Record("采购合同", DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim hasrecord As Boolean = False
            For Each row As DataGridViewRow In DGV.Rows
                Dim CPBH As String = row.Cells("产品编号").Value.ToString
                Dim SL As Decimal = 0
                ' Rows with an empty product number are ignored by all the quantity checks.
                If CPBH = "" Then Continue For
                ' A non-numeric quantity leaves SL at 0, so for example "abc" is reported as a
                ' zero quantity.
                If IsNumeric(row.Cells("数量").Value.ToString) Then SL = row.Cells("数量").Value.ToString
                If SL = 0 Then
                    ' row.Index + "1" is a numeric addition because + binds tighter than &, so
                    ' grid row 0 is shown to the user as row 1.
                    MessageBox.Show("第 " & row.Index + 1.ToString & " 行的产品的数量不能为0！")
                    Return False
                End If

                ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is nonzero.
                If SL < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & row.Index + 1.ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                hasrecord = True
            Next

            If hasrecord = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            ' The dates are compared as strings formatted with OC_format_Date, so the time of day
            ' is ignored and the order holds only when that format sorts chronologically.
            If DTPyxrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！")
                Return False
            End If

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
    ''' program_run_sucess is True exactly while a transaction is open. Any early Return False
    ''' inside the transaction leaves it True, so Finally rolls back; after Commit it is reset so
    ''' Finally leaves the committed work alone.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            ' The void check runs before the transaction starts, so a document already voided
            ' changes nothing.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购合同", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            program_run_sucess = True
            '设置订单状态为已作废


            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购合同", "作废", True) = False Then
                Return False
            End If

            If Mdl_公共子程序.Dj_Operation_History_Add("采购合同", Djbh, "作废单据", "") = False Then
                Return False
            End If
            CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function

    ''' <summary>
    ''' The reverse of Dj_ZF: it accepts only a document that is currently void, clears the void
    ''' flag and logs "撤消作废" in the same transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            '检查单据状态
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购合同", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            program_run_sucess = True


            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购合同", "作废", False) = False Then
                Return False
            End If

            If Mdl_公共子程序.Dj_Operation_History_Add("采购合同", Djbh, "撤消作废", "") = False Then
                Return False
            End If
            If program_run_sucess = True Then CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function


    ''' <summary>
    ''' The permission 采购合同_存为正式单 is checked first. With Check_Dj_State_Flag False the void and
    ''' audited checks are skipped and the audit flag is set directly, so the caller must have ruled
    ''' those states out.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购合同_存为正式单", True, "") = False Then
                Return False
            End If

            If Check_Dj_State_Flag = True Then
                If Ywdj_Read_State(Djbh, "采购合同", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "采购合同", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            program_run_sucess = True
            If Ywdj_Set_State(Djbh, "采购合同", "已审核", True) = False Then
                Return False
            End If

            If Dj_Operation_History_Add("采购合同", Djbh, "审核单据", "") = False Then
                Return False
            End If
            CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Requires the same permission as auditing and a document that is audited and not void. With
    ''' Prompt_Flag set, a "No" answer returns False before any transaction starts, so nothing
    ''' changes.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购合同_存为正式单", True, "") = False Then
                Return False
            End If
            If Ywdj_Read_State(Djbh, "采购合同", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Ywdj_Read_State(Djbh, "采购合同", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If


            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            program_run_sucess = True
            If Ywdj_Set_State(Djbh, "采购合同", "已审核", False) = False Then
                Return False
            End If

            If Dj_Operation_History_Add("采购合同", Djbh, "撤消审核", "") = False Then
                Return False
            End If
            CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function



    ''' <summary>
    ''' Ywdj_Del takes an array of document numbers, so the single number is wrapped in a
    ''' one-element array.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim x(0) As String
        x(0) = Djbh
        Return Ywdj_Del(x, "采购合同", False, True, True)
    End Function


End Class
