' Handles printing, saving, voiding, auditing and deleting of 生产到货单 documents on this form.
' Printing gathers header fields and the DGV grid into a three-table DataSet and hands it to a
' FastReport template for design, preview or direct printing. Voiding, un-voiding and undoing an
' audit each run inside one transaction on CNmain: a document operation, then a state flag, then a
' history entry. The res flag records whether that transaction is still open, so Finally can roll
' it back. Auditing also commits its state change first and then may create a 生产验收单 from the
' audited document.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.io
Imports lanrinia.MyErrorlog
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports lanrinia.MyCPBH
Imports lanrinia.MySku
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.My_Comm_White
Partial Public Class frmyw_scrkdhd
    Inherits System.Windows.Forms.Form

#Region " 窗体事件 "
    ''' <summary>
    ''' Both branches make the same call, so every click opens the interactive print dialog,
    ''' whatever the save button's state.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As System.Object,
                             e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible = True Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If

    End Sub
    ''' <summary>
    ''' Has three modes. With no arguments, the frmprndj dialog picks template, printer, copies and
    ''' preview. With _PrinterName set, the default template prints straight to that printer. With
    ''' _Edit_Flag set, _FrxFilename opens in the FastReport designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional _PrinterName As String = "",
                          Optional _Edit_Flag As Boolean = False,
                          Optional _FrxFilename As String = ""
                         )
        Dim frm As frmprndj = Nothing
        Dim rep As FastReport.Report = Nothing
        Try
            frm = New frmprndj(DGV, LOC_Str_PrnFile_scrkdhd, "生产到货单")
            ' Cancelling the dialog ends here, and Finally disposes the form. Any other mode
            ' disposes the form right away and clears frm, since later steps read frm only in the
            ' interactive branch.
            If _Edit_Flag = False And _PrinterName = "" Then
                If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ' When the picture option is ticked, picture paths are written into DGV before it
                ' is copied into 明细记录, so the report can show images.
                If frm.chkpic.Checked = True Then
                    MyProg.Mdl_公共子程序.cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                frm.Dispose()
                frm = Nothing
            End If
            ' The table names 公司信息, 单据汇总 and 明细记录 are the data source names that the registered
            ' report uses.
            Dim dst_prn As New DataSet
            Dim dt_Gsxx As New DataTable
            dt_Gsxx.TableName = "公司信息"
            dst_prn.Tables.Add(dt_Gsxx)
            Dim dt_Dj_hz As New DataTable
            dt_Dj_hz.TableName = "单据汇总"
            dst_prn.Tables.Add(dt_Dj_hz)

            'dt 明细记录
            Dim dt_mx As New DataTable
            dt_mx.TableName = "明细记录"
            dst_prn.Tables.Add(dt_mx)
            Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(dt_Gsxx)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "生产任务单号", txtscrwdh.Text)

            Dt_Add_ColAndVal_Str(dt_Dj_hz, "是否作废", IIf(Dj_ZF_Flag, "作废", ""))
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_Dj_hz, "数量合计", LBhjsl.Text)
            ' Passes whether LOC_Int_Prn_Emp_Row is nonzero, with 产品编号 as the column name handed
            ' to the fill routine.
            Prn_Fill_Dgv_To_DataTable(dt_mx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            rep = New FastReport.Report
            rep.RegisterData(dst_prn)
            rep.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                rep.Load(_FrxFilename)
                rep.Design()
            Else
                ' Loads the default template first. In interactive mode the template chosen in the
                ' dialog is then loaded over it.
                rep.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_scrkdhd)
                rep.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    rep.Load(Application.StartupPath & "\" & frm.cmbprnfilename.Text)
                    rep.PrintSettings.Printer = frm.CmbPrinter.Text
                    rep.PrintSettings.Copies = frm.NUDcopierNum.Value
                    If frm.Pre_Flag = True Then
                        rep.Show(True)
                        ' Exit Sub still runs Finally, so the report and the dialog form are
                        ' disposed after the preview call returns.
                        Exit Sub
                    End If
                Else
                    rep.PrintSettings.Printer = _PrinterName
                End If

                rep.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If rep IsNot Nothing Then rep.Dispose()
            If frm IsNot Nothing Then frm.Dispose()
        End Try

    End Sub
    Private Sub Btnclose_Click(sender As System.Object,
                               e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(sender As System.Object,
                              e As System.EventArgs) Handles BtnSave.Click
        Try
            ' Disabling the button blocks a second click while a save runs. Finally re-enables it
            ' on every path, including the early Exit Sub after a failed Check_Save.
            If Me.BtnSave.Enabled = False Then Exit Sub
            Me.BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' A non-empty result from Save_dj counts as success, and the form is then cleared for
            ' the next document.
            If Save_dj() <> "" Then
                Clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As System.Object,
                                     e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.Setgh(Select_gh(CmbJsr.Getgh))
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing its own message. The order is:
    ''' document number, handler's staff number, duplicate product rows, then per-row quantities.
    ''' Any exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If TxtDjbh.Text = "" Then
                Windows.Forms.MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Check_Gh_Exist(CmbJsr.Getgh) = False Then
                Windows.Forms.MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If MyProg.Mdl_公共子程序.Check_DGV_Re_Record("生产到货单", DGV, "产品编号") Then
                Windows.Forms.MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            Dim CpbhIsNotnull As Boolean = False
            For Each row As DataGridViewRow In DGV.Rows
                Dim _Cpbh As String = row.Cells("产品编号").Value.ToString
                Dim qty As Decimal = 0
                ' Rows with an empty 产品编号 are skipped, so blank grid rows never block saving.
                If _Cpbh = "" Then Continue For
                ' A non-numeric quantity leaves qty at 0. For example, product A1 with quantity
                ' "abc" fails the > 0 check. A row with quantity 5 passes and marks that at least
                ' one product was entered.
                If IsNumeric(row.Cells("到货数量").Value.ToString) Then
                    qty = row.Cells("到货数量").Value.ToString
                End If
                If qty <= 0 Then
                    MessageBox.Show("第 " & (row.Index + 1.ToString) & " 行的产品的到货数量要求大于0！")
                    Return False
                End If
                CpbhIsNotnull = True
            Next
            If CpbhIsNotnull = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region " DO/UNDO "

    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim rst As OleDbDataReader = Nothing
        Dim res As Boolean = False
        Try
            ' Refuses a document that is already voided before opening a transaction, so nothing
            ' needs rolling back on that path.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            ' From here on, res = True means the transaction is open. Each later Return False
            ' leaves res True, so Finally rolls back the work already done.
            CNmain.BeginTransaction()
            res = True

            If Dj_UNDo(Djbh) = False Then
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产到货单", "作废", True) = False Then
                Return False
            End If
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产到货单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            ' Clearing res after Commit stops Finally from rolling back a committed transaction.
            res = False
            Return True
        Catch ex As Exception
            If res = True Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If res = True Then CNmain.Rollback()
            If IsNothing(rst) = False Then rst.Close()
        End Try
    End Function
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim rst As OleDbDataReader = Nothing
        Dim res As Boolean = False
        Try
            ' Only a voided document can be un-voided. The check runs outside the transaction.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            res = True
            ' Reapplies the document's effect with Check_FKC_Flag True, and only then clears the
            ' 作废 flag in the same transaction.
            If Dj_Do(Djbh, True) = False Then
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产到货单", "作废", False) = False Then
                Return False
            End If
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产到货单", Djbh, "撤消作废", "") = False Then Return False
            If res Then
                CNmain.Commit()
            End If
            res = False
            Return True
        Catch ex As Exception
            If res Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If res = True Then CNmain.Rollback()
            If IsNothing(rst) = False Then rst.Close()
        End Try
    End Function
#End Region

#Region " DO/UNDO "
    ''' <summary>
    ''' Prompt_Sh_Select_Window_Flag is not read in this body. Check_Dj_State_Flag lets a caller
    ''' skip the voided and already-audited checks. Check_FKC_Flag is passed on to Dj_Do.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String,
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean,
                          ByVal Check_Dj_State_Flag As Boolean,
                          ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim rst As OleDbDataReader = Nothing
        Dim res As Boolean = False
        Try
            If OC_Check_Ygqx("生产到货单_存为正式单", True, "") = False Then
                Return False
            End If
            If Check_Dj_State_Flag Then
                '检测单据是否已经被作废
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                '检测单据是否已经审核
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            ' Dj_Do runs before BeginTransaction, so only the state change and the history entry
            ' share the transaction.
            If (Dj_Do(Djbh, Check_FKC_Flag) = False) Then
                Return False
            End If
            CNmain.BeginTransaction()
            res = True

            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产到货单", "已审核", True) = False Then
                Return False
            End If
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产到货单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            res = False
            ' Runs after Commit with its result ignored. The audit returns True even if the
            ' inspection document is not created.
            Call Creat_scrkysd(Djbh)
            Return True
        Catch ex As Exception
            If res = True Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If res = True Then CNmain.Rollback()
            If IsNothing(rst) = False Then rst.Close()
        End Try
    End Function
    '入库时生成入库验收单
    Private Function Creat_scrkysd(ByVal djbh As String) As Boolean

        ' A global setting of 0 turns off automatic creation of 生产验收单 when a document is audited.
        If Mdl_全局变量.LOA_Int_scrkdhd_djsh_auto_creat_scrkysd = 0 Then

            Return False
        End If
        ' The user needs at least one of the two 生产验收单 save permissions. Only when both checks
        ' fail is creation refused.
        If OC_Check_Ygqx("生产验收单_存为待审核单", False, "") = False _
               And OC_Check_Ygqx("生产验收单_存为正式单", False, "") = False Then

            MsgBox("权限不够:您没有生产验收单【保存为待审核单、正式单】的权限！")
            Return False
        End If
        Dim frm As New frmFrom_djbh_in("")
        frm.Read_Dj(djbh, "生产到货单")
        ' Rec_num -1 is the not-found result of Read_Dj for this document number.
        If frm.Rec_num = -1 Then
            MessageBox.Show("不能找到单据:" & djbh & "'，生成生产验收单失败！")
            Return False
        End If
        ' Each per-line array is sized from Spbh's upper bound, so it matches the item arrays. For
        ' example, 3 lines give upper bound 2 and arrays of length 3. The header's supplier name,
        ' date and remark are repeated on every line.
        Dim dwmcs(frm.Spbh.GetUpperBound(0)) As String
        Dim jhrqs(frm.Spbh.GetUpperBound(0)) As System.DateTime
        Dim djbzs(frm.Spbh.GetUpperBound(0)) As String
        For i As Integer = 0 To frm.Spbh.GetUpperBound(0)
            dwmcs(i) = Gys.Get_Gys_Mc(frm.Ret_Dwbh)
            jhrqs(i) = frm.Ret_Jhrq
            djbzs(i) = frm.Ret_Djbz

        Next
        Return Cread_YwDj("生产验收单", frm.Spbh, frm.SL, frm.Dj, dwmcs, frm.DDbh, jhrqs, djbzs)
    End Function

    ''' <summary>
    ''' Returns True in the shown body. DJ_SH and Dj_CXZF compare the Object result with False, so a
    ''' False return stops audit or un-void before any state is set.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String,
                           ByVal Check_FKC_Flag As Boolean) As Object
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The reverse of Dj_Do, used by voiding and by undoing an audit. It also returns True, and a
    ''' False return aborts the open transaction through the caller's Finally.
    ''' </summary>
    Private Function Dj_UNDo(ByVal djbh As String) As Object

        Try

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function DJ_CxSH(ByVal Djbh As String,
                                         ByVal Prompt_Flag As Boolean) As Boolean
        Dim rst As OleDbDataReader = Nothing
        Dim res As Boolean = False
        Try
            If OC_Check_Ygqx("生产到货单_存为正式单", True, "") = False Then
                Return False
            End If
            '检测单据是否已经被作废
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            '检测单据是否已经审核
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产到货单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If

            End If

            CNmain.BeginTransaction()
            res = True
            ' Reverses the document's effect, then clears 已审核 and adds a 撤消审核 history entry. All
            ' three steps commit together or roll back in Finally.
            If Dj_UNDo(Djbh) = False Then
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产到货单", "已审核", False) = False Then
                Return False
            End If
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产到货单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            res = False
            Return True
        Catch ex As Exception
            If res = True Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If res = True Then CNmain.Rollback()
            If IsNothing(rst) = False Then rst.Close()
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Wraps the single number in a one-element array so that the array-based Ywdj_Del can delete
    ''' it as a 生产到货单.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim arr(0) As String
        arr(0) = Djbh
        Return Ywdj_Del(arr, "生产到货单", False, True, True)
    End Function
End Class
