' Implements approval, undoing approval, deletion, saving and the grid menu actions of the
' production task order form. DJ_SH and DJ_CxSH each check the permission and order state, then
' run Dj_Do or Dj_UnDo, flip the approved state and log history, all inside one transaction on
' CNmain. Save_dj commits the header and detail rows in its own transaction first. It then calls
' DJ_SH, which opens a second transaction, when approval was chosen. In every method the local
' Trans flag stays True until Commit, so any early Return or exception after BeginTransaction ends
' in a rollback.
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH

Partial Public Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

#Region "审核，撤消审核、删除,查询"

    ''' <summary>
    ''' Returns True only when the approval was committed. Save_dj passes False for both flags
    ''' because it has just written the order, so it skips the state checks and the confirmation
    ''' dialog.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        ' Trans is set right after BeginTransaction and cleared only after Commit. Every Return
        ' False in between therefore reaches the Finally block with Trans still True and is rolled
        ' back.
        Dim Trans As Boolean = False
        Try

            If MyYgxx.OC_Check_Ygqx("生产任务单_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "生产任务单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "生产任务单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            If Prompt_Sh_Select_Window_Flag = True Then
                Dim fsh As New frmYw_Scrwd_Sh(Djbh)
                fsh.lbdjbh.Text = Djbh
                ' Cancelling or closing the dialog aborts before any transaction is opened, so
                ' nothing needs undoing.
                If fsh.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
            End If
            CNmain.BeginTransaction()

            Trans = True

            ' Dj_Do writes its requirement records inside the open transaction, so a later failure
            ' in the state change or history step discards them too.
            If Dj_Do(Djbh, "审核") = False Then Return False
            If Ywdj_Set_State(Djbh, "生产任务单", "已审核", True) = False Then Return False

            If MyProg.Dj_Operation_History_Add("生产任务单", Djbh, "审核单据", "") = False Then Return False

            CNmain.Commit()
            Trans = False
            Return True
        Catch ex As Exception
            If Trans = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' This rollback covers the Return False paths between BeginTransaction and Commit,
            ' which never reach the Catch block.
            If Trans = True Then CNmain.Rollback()
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the order through frmFrom_djbh_in, where Rec_num is -1 for a missing order and
    ''' otherwise the last detail index. It computes assembly requirements for the order's products
    ''' and quantities and records one requirement per qualifying component. It then passes per-line
    ''' arrays to Ywdj_State_get_and_update with "sh". The return type is undeclared, so callers
    ''' compare the result with False.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Type As String)
        Try
            '--检查编号类商品
            Dim F As New frmFrom_djbh_in("")
            F.Read_Dj(djbh, "生产任务单")
            If F.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If
            If MyProg.Check_Dgv_Cpbh_Exist(Nothing, F.Spbh) = False Then Return False

            Dim Zzyl As New frmzzyl
            Zzyl.chkCp_Nokcs.Checked = True
            Zzyl.chknokcs.Checked = True
            Zzyl.chknoxql.Checked = True
            Zzyl.chkDispCPQD.Checked = True
            Dim tb As New DataTable
            tb = Zzyl.Cmp_ZZYL(F.Spbh, F.SL)
            If tb Is Nothing = False Then
                ' VB array bounds are inclusive, so these arrays hold Rows.Count + 1 slots, and
                ' only 0 to Rows.Count - 1 are filled.
                Dim Cpbh(tb.Rows.Count) As String, Yzz_sl(tb.Rows.Count) As Decimal
                For I As Integer = 0 To tb.Rows.Count - 1
                    Cpbh(I) = tb.Rows(I)("产品编号")
                    Yzz_sl(I) = tb.Rows(I)("已预组装数量")
                    ' A component row is recorded only when it is not assembled and has a nonzero
                    ' pre-assembled quantity. For example, a row with 是否组装 False and 已预组装数量 5
                    ' yields a record with SL 5. A row with quantity 0, or one marked as
                    ' assembled, is skipped.
                    If tb.Rows(I)("是否组装") = False And Yzz_sl(I) <> 0 Then
                        Dim D_NewVal As Mdl_金额_收款单_付款单._DJStruct_XqlBdb
                        D_NewVal.Bz = Work_Type
                        D_NewVal.Cpbh = Cpbh(I)
                        D_NewVal.Djbh = djbh
                        D_NewVal.Rq = F.Ret_Rq
                        D_NewVal.Scrwd_Djbh = djbh
                        D_NewVal.SL = Yzz_sl(I)
                        D_NewVal.Ywlx = "生产任务单"
                        D_NewVal.Gh = OC_Curr_Gh

                        ' One failed insert stops the whole approval. DJ_SH then returns False and
                        ' rolls back the records already added.
                        If Xql_Add(D_NewVal) = False Then
                            Return False
                        End If
                    End If
                Next
            End If

            ' All these arrays run from 0 to Rec_num, one slot per detail line. For example,
            ' Rec_num 2 gives three lines, indexes 0, 1 and 2.
            Dim C_Del_Cpbh(F.Rec_num) As String, C_Del_Sl(F.Rec_num) As Decimal, C_Del_Dj(F.Rec_num) As Decimal
            Dim C_Rq(F.Rec_num) As Date, C_Sh_Dguser(F.Rec_num) As String
            Dim C_Ret_scrwdh As String = ""
            Dim C_Del_ddzt(F.Rec_num) As String
            For I As Integer = 0 To F.Rec_num
                C_Del_Cpbh(I) = F.Spbh(I)
                C_Del_Sl(I) = F.SL(I)
                C_Del_Dj(I) = F.Dj(I)
                ' Each line takes its date from the form's date picker rather than from the order
                ' that was read, and each line carries the same F.Ret_Ddbh.
                C_Rq(I) = DTPrq.Value
                C_Sh_Dguser(I) = ""
                C_Ret_scrwdh = ""
                C_Del_ddzt(I) = F.Ret_Ddbh
            Next

            ' The result of this call is not checked, so Dj_Do returns True whenever the call
            ' completes without throwing.
            Ywdj_State_get_and_update("生产任务单", djbh, "sh", C_Del_Cpbh, C_Del_Sl, C_Del_Dj, C_Rq, C_Sh_Dguser, C_Ret_scrwdh, C_Del_ddzt)
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Dj_Do for undoing approval. It confirms that the order and its products exist, then
    ''' removes the requirement records tied to the order through Xql_Del_dj, inside the caller's
    ''' transaction.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Type As String)
        Try
            '--检查编号类商品
            Dim F As New frmFrom_djbh_in("")
            F.Read_Dj(djbh, "生产任务单")
            If F.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If
            If MyProg.Check_Dgv_Cpbh_Exist(Nothing, F.Spbh) = False Then Return False

            '--先删除监控单
            If Xql_Del_dj(djbh, "生产任务单") = False Then Return False

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike DJ_SH, the void and approved checks always run here. Only the confirmation prompt is
    ''' optional. It uses the same permission key as approval.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim Trans As Boolean = False
        Try

            If MyYgxx.OC_Check_Ygqx("生产任务单_存为正式单", True, "") = False Then Return False
            If Ywdj_Read_State(Djbh, "生产任务单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "生产任务单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Prompt_Flag = True Then
                ' Only an explicit No aborts, and that happens before any transaction is opened.
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？" & vbCrLf & "撤消后单据产生的需求量将会被清除！", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
            End If

            CNmain.BeginTransaction()

            Trans = True
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False
            ' Passing False to Ywdj_Set_State clears the approved state that DJ_SH set with True.
            If Ywdj_Set_State(Djbh, "生产任务单", "已审核", False) = False Then Return False

            If MyProg.Dj_Operation_History_Add("生产任务单", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Trans = False

            Return True
        Catch ex As Exception
            If Trans = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans = True Then CNmain.Rollback()
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Wraps the single order number in a one-element array because Ywdj_Del takes a list of
    ''' orders.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim Djbhs(0) As String
        Djbhs(0) = Djbh
        Return Ywdj_Del(Djbhs, "生产任务单", False, True, True)
    End Function

#End Region

#Region "保存操作"

    ''' <summary>
    ''' Returns the saved order number, or "" on any validation failure, cancellation or error. The
    ''' posting and closing-date checks and the product check on the grid all run before any dialog
    ''' opens.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Trans As Boolean = False
        Dim drTmp As OleDb.OleDbDataReader = Nothing
        Dim Cls_Sp As New Class_SP

        Try

            Dim Djmx_Num As Integer = -1

            If MyProg.END_QCJZ(False) = False Then Return ""
            If MyProg.Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If MyProg.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            Dim frmSl As New Frmdjsavetype_select("生产任务单")

            If frmSl Is Nothing OrElse frmSl.IsDisposed Then Return ""

            ' When an existing, already approved order is being re-saved, btnyd is hidden in the
            ' save-type dialog.
            If Not Sou_djbh = "" And Sou_Dj_Sh_Flag = True Then
                frmSl.btnyd.Visible = False
            End If
            Dim fsl_SHFlag As Integer = frmSl.ShowDialog()
            frmSl.Dispose()

            ' The dialog result is read as a DialogResult value. Yes (6) saves the order as
            ' approved and No (7) saves it as pending. Any other result returns "" before a
            ' transaction is opened.
            Select Case fsl_SHFlag
                Case 6
                    Dj_Sh_Flag = True
                Case 7
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Cursor = Cursors.WaitCursor

            CNmain.BeginTransaction()
            Trans = True

            ' A non-empty Sou_djbh means an existing order is being replaced. The old record is
            ' deleted and re-added under TxtDjbh, so a changed number must not already be in use.
            ' A pending order becoming approved also must not collide with an approved number.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                If Not Sou_djbh.ToUpper = TxtDjbh.Text.ToUpper Then
                    If MyProg.Check_Djbh_Exist_Flag("生产任务单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If MyProg.Check_Djbh_Exist_Flag("生产任务单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' If the old version was approved, it is voided through Dj_ZF before its record is
                ' deleted, all within this transaction.
                If Sou_Dj_Sh_Flag = True Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If

                Dim C_Tmp(0) As String
                C_Tmp(0) = Sou_djbh
                If Ywdj_Del(C_Tmp, "生产任务单", True, False, False) = False Then Return ""
            Else
                ' For a new order, a number that is already taken is silently replaced by a
                ' freshly generated one. Otherwise the typed number is used to update the running
                ' serial counter.
                If MyProg.Check_Djbh_Exist_Flag("生产任务单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = Mdl_单据编号.GetORSet_New_Djbh("生产任务单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("生产任务单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Dim C_Zb As Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB = Nothing
            Ywdj_Zb_Init(C_Zb)

            ' C_Mx starts as Nothing and grows by one element per non-blank grid row. Djmx_Num
            ' always holds its last index, so it stays -1 when there are no rows.
            Dim C_Mx() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

            C_Zb.Ywlx = "生产任务单"
            C_Zb.Dwbh = Uc_kh1.GetBh
            C_Zb.Dwlx = "客户"
            C_Zb.Djbh = TxtDjbh.Text
            C_Zb.ZF = Dj_ZF_Flag
            C_Zb.Already_SH_Flag = Dj_Sh_Flag
            C_Zb.rq = DTPrq.Value
            C_Zb.Jhrq = DTPJhrq.Value.ToString(OC_format_Date)
            C_Zb.Jsr = CmbJsr.GetGh
            C_Zb.Jqbh = OC_Curr_jqbh
            C_Zb.Zdr = OC_Curr_Gh
            C_Zb.djbz = cmbdjbz.Text
            ' The total quantity is taken from the displayed total label, not recomputed from the
            ' rows.
            C_Zb.Hjsl = LBhjsl.Text
            C_Zb.Sczt = cmbSc_State.Text
            C_Zb.Dj_State = cmbSc_State.Text
            C_Zb.Sendywlx = Me.cmbsendywlx.Text
            C_Zb.SendBz = Me.cmbsendbz.Text
            C_Zb.DD_Djbh = Me.txtxsdddh.Text

            Djmx_Num = -1
            Dim Tmp_Cpbh As String

            For I As Integer = 0 To DGV.Rows.Count - 1
                Tmp_Cpbh = MyProg.OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("产品编号").Value.ToString)
                ' Rows with a blank product number are skipped. For example, the grid rows A,
                ' blank, B produce C_Mx(0) = A and C_Mx(1) = B.
                If Tmp_Cpbh = "" Then Continue For

                Djmx_Num = Djmx_Num + 1
                ReDim Preserve C_Mx(Djmx_Num)
                Ywdj_Mxb_Init(C_Mx(Djmx_Num))

                C_Mx(Djmx_Num).djbh = C_Zb.Djbh
                C_Mx(Djmx_Num).Ywlx = "生产任务单"
                C_Mx(Djmx_Num).Already_SH_Flag = Dj_Sh_Flag
                C_Mx(Djmx_Num).Cpbh = Tmp_Cpbh
                C_Mx(Djmx_Num).Already_Rksl = MyProg.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("已生产入库数").Value.ToString)
                C_Mx(Djmx_Num).Sl = MyProg.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("数量").Value.ToString)
                C_Mx(Djmx_Num).Bz = MyProg.OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("备注").Value.ToString)

            Next

            If Ywdj_Add(C_Zb, C_Mx, Nothing) = False Then Return ""
            ' The history entry records a new order versus a change, and notes whether it was
            ' saved as formal or pending.
            If MyProg.Dj_Operation_History_Add("生产任务单", C_Zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Return ""

            '---保存单据图片
            If ywdj_pic.ywdj_pic.ywdj_save("生产任务单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            ' The save is committed before approval. A failed DJ_SH below therefore leaves the
            ' saved order in place while Save_dj returns "".
            CNmain.Commit()
            Trans = False
            ' From here on, a second save of this form is treated as a change to this order, not a
            ' new one, even when the approval below fails.
            Sou_djbh = TxtDjbh.Text

            If C_Zb.Already_SH_Flag = True Then
                If DJ_SH(C_Zb.Djbh, False, False) = False Then Return ""
            End If

            ' When wxxcx_in_djbh is set, that record is removed through deldj only after the save
            ' succeeded.
            If Not wxxcx_in_djbh = "" Then
                Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
            End If
            Cursor = Cursors.Default

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call Prn_Dj("", False, "")
            End If

            Return TxtDjbh.Text

        Catch ex As Exception
            Cursor = Cursors.Default
            ' The rollback runs only if the failure happened while the save transaction was still
            ' open. After Commit, Trans is False and nothing is undone.
            If Trans = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(drTmp) = False Then drTmp.Close()
            Cursor = Cursors.Default
            If Trans = True Then CNmain.Rollback()
        End Try
    End Function


#End Region

#Region "菜单操作"

    ''' <summary>
    ''' Opens the grid settings menu at the cursor, then reapplies Check_Qx because the settings may
    ''' change the grid.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frm As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.Left = MousePosition.X
        frm.Top = MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub

    ''' <summary>
    ''' Needs a selected grid row, and shows the product in that row's 产品编号 cell.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing = True Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each row-removal action recomputes the totals afterwards so the total label matches the
    ''' remaining rows.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' The import dialog fills Mydata. Rows are inserted at the current grid row, or at 0 when none
    ''' is selected, and only when the dialog returns OK.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        Dim Mydata As New Class_MyInData
        Dim frmDaoru As New frmIn_Data("生产任务单", Mydata)
        frmDaoru.Left = MousePosition.X
        frmDaoru.Top = MousePosition.Y - 30

        ' Keeps the dialog on screen. For example, with a screen height of 1080, a dialog height
        ' of 400 and Top at 900, the bottom would reach 1300, so Top becomes 1080 - 400 - 50 =
        ' 630.
        If frmDaoru.Top + frmDaoru.Height > Screen.PrimaryScreen.Bounds.Height Then
            frmDaoru.Top = Screen.PrimaryScreen.Bounds.Height - frmDaoru.Height - 50
        End If

        Dim Dlg_Result As Windows.Forms.DialogResult = frmDaoru.ShowDialog()
        frmDaoru.Dispose()
        If Not Dlg_Result = Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(If(DGV.CurrentRow Is Nothing, 0, DGV.CurrentRow.Index), Mydata, True)

    End Sub

#End Region

End Class
