' Builds and prints sales orders (销售订单) with FastReport, and moves an order through saving,
' voiding, auditing and their reversals. Prn_Dj copies the form's header controls and the DGV grid
' into four named tables of one DataSet, then designs, previews or prints a report template. Each
' status change first checks the current state through Ywdj_Read_State. Inside one CNmain
' transaction it then sets the state flag and appends an operation-history entry, and it commits
' only if both steps succeed. Save_Chg_SjDhRqAndYrkSL writes back only the arrival date and
' shipped quantity of each grid row, in a single transaction.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports FastReport
Imports lanrinia.MyProg
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

#Region "综合函数---------------------------------------------------"
    ''' <summary>
    ''' Takes one of three paths. With no printer and _Edit_Flag False, it shows the frmprndj dialog
    ''' and uses its template, printer, copy count and preview choices. With a printer name, it
    ''' prints silently to that printer. With _Edit_Flag True, it opens _FrxFilename in the
    ''' FastReport designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim MyFrom As frmprndj = Nothing
        Dim f As Report = Nothing
        Try
            MyFrom = New frmprndj(DGV, LOC_Str_PrnFile_Xsdd, "销售订单")
            If _Edit_Flag = False And _PrinterName = "" Then
                ' Cancelling the dialog returns at once; the Finally block still disposes the
                ' dialog.
                If MyFrom.ShowDialog() <> vbOK Then Exit Sub
                If MyFrom.chkpic.Checked = True Then Call cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' The dialog is released early on the non-interactive paths. After this point
                ' MyFrom is only read inside the `_PrinterName = ""` branch of the non-edit path,
                ' where it is still alive.
                MyFrom.Dispose()
                MyFrom = Nothing
            End If
            Dim MyDataSet As DataSet
            Dim dtgsxx As DataTable
            Dim dtkhxx As DataTable
            Dim dtdjhz As DataTable
            Dim dtmx As DataTable
            MyDataSet = New DataSet
            dtgsxx = New DataTable
            dtgsxx.TableName = "公司信息"
            MyDataSet.Tables.AddRange(New DataTable() {dtgsxx})
            dtkhxx = New DataTable
            dtkhxx.TableName = "客户信息"
            MyDataSet.Tables.AddRange(New DataTable() {dtkhxx})
            dtdjhz = New DataTable
            dtdjhz.TableName = "单据汇总"
            MyDataSet.Tables.AddRange(New DataTable() {dtdjhz})
            dtmx = New DataTable
            dtmx.TableName = "明细记录"
            MyDataSet.Tables.AddRange(New DataTable() {dtmx})
            Prn_Fill_Gsxx(dtgsxx)
            Prn_Fill_khxx(dtkhxx, Uc_kh1.GetBh)
            ' The summary table gets one column per field, each holding that field's single value
            ' taken as text from the form's controls.
            Dt_Add_ColAndVal_Str(dtdjhz, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人", CmbJsr.GetGh())
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人姓名", CmbJsr.GetXm())
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人部门", CmbJsr.GetBm())
            Dt_Add_ColAndVal_Str(dtdjhz, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dtdjhz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dtdjhz, "交货日期", DTPjhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dtdjhz, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "销售类型", cmbxs_type.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' Each amount total is written under two column names: 金额合计 and 含税金额合计 from lbhjje,
            ' and 税前/不含税 from lbhjsqje. A template may therefore use either name. The label text
            ' is parsed to a decimal and re-formatted with LOC_Str_Prn_JE_Xsd.
            Dt_Add_ColAndVal_Str(dtdjhz, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dtdjhz, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dtdjhz, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dtdjhz, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dtdjhz, "重量合计", lbhjzl.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "到款", cmbdk_flag.Text)
            ' The expected payment date is left blank once the order is marked as paid (已到款).
            Dt_Add_ColAndVal_Str(dtdjhz, "预计到款日期", IIf(cmbdk_flag.Text = "已到款", "", txtDK_yjrq.Text))
            Dt_Add_ColAndVal_Str(dtdjhz, "是否款到发货", IIf(chkkdfh_flag.Checked, "是", "否"))
            Dt_Add_ColAndVal_Str(dtdjhz, "收款账期", txtskzq.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "是否开票", IIf(chkkp_flag.Checked, "开票", "不开票"))
            Dt_Add_ColAndVal_Str(dtdjhz, "发票类型", cmbfplx.Text)
            ' Detail rows are keyed by the 产品编号 column. The boolean passed is True whenever
            ' LOC_Int_Prn_Emp_Row is non-zero.
            Call Prn_Fill_Dgv_To_DataTable(dtmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            f = New Report
            f.RegisterData(MyDataSet)
            f.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                f.Load(_FrxFilename)
                f.Design()
            Else
                f.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Xsdd)
                f.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    f.Load(Application.StartupPath & "\" & MyFrom.cmbprnfilename.Text)
                    f.PrintSettings.Printer = MyFrom.CmbPrinter.Text
                    f.PrintSettings.Copies = Convert.ToInt32(MyFrom.NUDcopierNum.Value)
                    If MyFrom.Pre_Flag = True Then
                        ' Preview is shown modally, and the method returns without printing;
                        ' Finally still disposes the report and the dialog.
                        f.Show(True)
                        Exit Sub
                    End If
                Else
                    f.PrintSettings.Printer = _PrinterName
                End If
                f.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on every exit path, including the early Exit Sub returns, so neither the report
            ' nor the dialog is left undisposed.
            If Not IsNothing(f) Then f.Dispose()
            If Not IsNothing(MyFrom) Then MyFrom.Dispose()
        End Try
    End Sub
#End Region
#Region "单据控制---------------------------------------------------"
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is disabled while saving, and the early check on its Enabled state ignores a
    ''' repeated click. Finally re-enables it whatever the outcome. The form is cleared only when
    ''' Save_dj returns a non-empty string.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            If Save_dj() <> "" Then Clear_val()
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
    ''' Checks run in a fixed order: customer exists, customer not stopped, document number present,
    ''' handler ID exists, grid rows valid, delivery date not earlier than order date. The first
    ''' failure shows its message and returns False; an exception also returns False.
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
            Dim rx As DataGridViewRow
            Dim spbhstr As String
            Dim _sl As Decimal
            Dim Dgv_SpCount_Flag As Boolean = False
            For Each rx In DGV.Rows
                spbhstr = rx.Cells("产品编号").Value.ToString
                _sl = 0
                ' Rows without a product code, such as a trailing blank row, are skipped and do
                ' not count as product lines.
                If spbhstr = "" Then
                    Continue For
                End If
                ' A quantity that is not numeric stays 0 and is then rejected as zero. The row
                ' message adds 1 to the zero-based index, so index 0 is reported as 第 1 行.
                If IsNumeric(rx.Cells("数量").Value.ToString()) = True Then _sl = CDec(rx.Cells("数量").Value.ToString)
                If _sl = 0 Then
                    MessageBox.Show("第 " & rx.Index + 1.ToString & " 行的产品的数量不能为0！")
                    Return False
                End If
                '销售入库单或出库单入库数量要求大于0
                If _sl < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & rx.Index + 1.ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                Dgv_SpCount_Flag = True
            Next
            ' Saving needs at least one row that has a product code and passes the quantity
            ' checks.
            If Dgv_SpCount_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            ' Compares formatted date strings, not DateTime values. This orders dates correctly
            ' only if OC_format_Date yields fixed-width, year-first text.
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
    ''' Returns True only after commit. A Return False after BeginTransaction leaves
    ''' _BeginTrans_flag True, so the Finally block rolls the transaction back.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Reader As OleDbDataReader = Nothing
        Dim _BeginTrans_flag As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, "销售订单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "销售订单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("销售订单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Dj_ZF = True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirror of Dj_ZF: it requires the order to be currently voided, clears the 作废 flag, and logs
    ''' 撤消作废 within one transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Reader As OleDbDataReader = Nothing
        Dim _BeginTrans_flag As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, "销售订单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "销售订单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("销售订单", Djbh, "撤消作废", "") = False Then Return False
            If _BeginTrans_flag = True Then CNmain.Commit()
            _BeginTrans_flag = False
            Dj_CXZF = True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Requires the 销售订单_存为正式单 permission. When Check_Dj_State_Flag is False, the voided and
    ''' already-audited checks are skipped, and the audit flag is set regardless of current state.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Reader As OleDbDataReader = Nothing
        Dim _BeginTrans_flag As Boolean = False
        Try
            If OC_Check_Ygqx("销售订单_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag = True Then
                If Ywdj_Read_State(Djbh, "销售订单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "销售订单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "销售订单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("销售订单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            DJ_SH = True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Requires the same permission as auditing. A voided or unaudited order is refused, and with
    ''' Prompt_Flag True the user must confirm before the flag is cleared.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Reader As OleDbDataReader = Nothing
        Dim _BeginTrans_flag As Boolean = False
        Try
            If OC_Check_Ygqx("销售订单_存为正式单", True, "") = False Then Return False
            If Ywdj_Read_State(Djbh, "销售订单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "销售订单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = vbNo Then Return False
            End If
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            If Ywdj_Set_State(Djbh, "销售订单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("销售订单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            DJ_CxSH = True
        Catch ex As Exception
            If _BeginTrans_flag = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If _BeginTrans_flag = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Deletes through the shared Ywdj_Del routine, passing the single document number as a
    ''' one-element array under business type 销售订单.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Return Ywdj_Del(New String() {Djbh}, "销售订单", False, True, True)
    End Function
    ''' <summary>
    ''' Updates only the actual arrival date and shipped quantity of existing detail rows, not the
    ''' rest of the order. END_QCJZ and Check_JZ_Date must both pass before the transaction opens.
    ''' </summary>
    Private Function Save_Chg_SjDhRqAndYrkSL() As Boolean
        Dim _BeginTrans_flag As Boolean = False
        Dim Reader As OleDbDataReader = Nothing
        Dim RecIndex As Integer = -1
        Dim _cpbh_str As String
        Dim SP As New Class_SP
        Try
            If END_QCJZ(False) = False Then Return False
            If Check_JZ_Date(DTPrq.Value) = False Then Return False
            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            _BeginTrans_flag = True
            For j = 0 To DGV.Rows.Count - 1
                _cpbh_str = ""
                _cpbh_str = OC_DbFiledVal_Ret_StrVal(DGV.Rows(j).Cells("产品编号").Value.ToString)
                If _cpbh_str = "" Then
                Else
                    ' Single quotes are doubled so that values embedded in the SQL literals stay
                    ' quoted. Rows are matched by document number, business type and product code.
                    ' If one product appears on two grid rows, both updates hit the same stored
                    ' rows, and the later grid row's values remain.
                    SqlStr = "update 业务单据明细 set 实际到货日期 = '" & Replace(OC_DbFiledVal_Ret_StrVal(DGV.Rows(j).Cells("实际到货日期").Value.ToString), "'", "''") & "',已出库数量=" & OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(j).Cells("已销售出库数").Value.ToString)
                    SqlStr = SqlStr & " where 单据编号='" & Replace(TxtDjbh.Text, "'", "''") & "' and 业务类型='销售订单' and 产品编号='" & Replace(_cpbh_str, "'", "''") & "'"
                    CNmain.RunSql(SqlStr)
                End If
            Next
            ' The history entry belongs to the same transaction, so a failure here rolls back all
            ' the row updates through Finally.
            If Dj_Operation_History_Add("销售订单", TxtDjbh.Text, "更改实际到货日期和已销售出库数", "") = False Then Return False
            CNmain.Commit()
            _BeginTrans_flag = False
            Me.Cursor = Cursors.Default
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            ' Offered only after commit. Prn_Dj is called with its defaults, so the print dialog
            ' is shown.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = vbYes Then Call Prn_Dj()
            Save_Chg_SjDhRqAndYrkSL = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If _BeginTrans_flag = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Save_Chg_SjDhRqAndYrkSL = False
        Finally
            If Not IsNothing(Reader) Then Reader.Close()
            Me.Cursor = Cursors.Default
            If _BeginTrans_flag = True Then CNmain.Rollback()
        End Try
    End Function
#End Region
End Class
