' Saves the sales outbound document shown on this form, and handles the grid's row menu and
' settings buttons. Save_dj chooses pending or approved status, either from its mode argument or
' from a dialog. Before any write it checks approved lines against their sales orders and checks
' stock. Inside one CNmain transaction it either replaces the existing document named by Sou_djbh
' or assigns a new number, then writes header, lines, history and pictures and commits. Approval
' runs after the commit. The row menu handlers edit DGV rows and then call Re_Cmp_HjVal so the
' total labels that Save_dj later parses stay in step.
Imports TheTools.function_API_auto_AID
Imports lanrinia.lygl.frmlygl_edit
Imports lanrinia.OleDb.Data_To_Excel
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH

Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    '单据编号

    Public Function Save_dj(ByVal Auto_Proc_Save_Mode As String) As String
        ' An empty result means the save was cancelled or failed; on success the caller gets the
        ' saved document number.
        Save_dj = ""
        Dim SaveFlag As Boolean = False
        Dim Sp As New Class_SP
        Dim Reader_CKD As OleDb.OleDbDataReader = Nothing
        Dim DJ_MX() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim K As Integer = -1

        Try
            ' These guards run before any prompt or transaction, so a failure here leaves the
            ' database untouched.
            If Not END_QCJZ(False) Then Exit Function
            If Not Check_JZ_Date(DTPrq.Value) Then Return ""
            If Not Check_Dgv_Cpbh_Exist(DGV, Nothing) Then Return ""

            '-------------------------------------------------------------------------------------------------------------
            Select Case Auto_Proc_Save_Mode
                ' The "审核" and "待审核" modes set the status without asking. Any other value,
                ' including the empty string used by the toolbar button, shows the save-type
                ' dialog.
                Case "审核"
                    Dj_Sh_Flag = True
                Case "待审核"
                    Dj_Sh_Flag = False
                Case Else    '工具按钮上的保存单据
                    Dim Frm As New Frmdjsavetype_select("销售出库单")
                    If Frm Is Nothing OrElse Frm.IsDisposed Then
                        Return ""
                    End If
                    ' When the form was opened on a document that is already approved, the
                    ' dialog's btnyd button is hidden.
                    If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Frm.btnyd.Visible = False
                    Dim res As Integer = Frm.ShowDialog
                    Frm.Dispose()
                    ' Yes means approved and No means pending. Any other dialog result, such as
                    ' closing the window, cancels the save.
                    Select Case res
                        Case Windows.Forms.DialogResult.Yes
                            Dj_Sh_Flag = True
                        Case Windows.Forms.DialogResult.No
                            Dj_Sh_Flag = False
                        Case Else
                            Return ""
                    End Select
            End Select
            '-------------------------------------------------------------------------------------------------------------
            '使用上面的审核状态,标记是否是审核
            If Dj_Sh_Flag Then '直接审核。
                Dim Sh_Djbh() As String = Nothing, Sh_Cpbh() As String = Nothing, Sh_Sl() As Decimal = Nothing, Sh_Khao As Integer = -1
                ' Rows with a product code, a sales order number and a nonzero quantity go into
                ' three parallel arrays. Sh_Khao starts at -1, so the first match lands at index
                ' 0; if rows 1 and 3 match, Sh_Khao ends at 1 and each array has two items.
                For Each Dgvrow As DataGridViewRow In DGV.Rows
                    Dim S_CPBH As String = OC_DbFiledVal_Ret_StrVal(Dgvrow.Cells("产品编号").Value)
                    Dim S_DJBH As String = OC_DbFiledVal_Ret_StrVal(Dgvrow.Cells("销售订单编号").Value)
                    Dim S_SL As Decimal = OC_DbFiledVal_Ret_DecimalVal(Dgvrow.Cells("数量").Value)

                    If S_CPBH <> "" And S_DJBH <> "" And S_SL <> 0 Then
                        Sh_Khao += 1
                        ReDim Preserve Sh_Djbh(Sh_Khao)
                        ReDim Preserve Sh_Cpbh(Sh_Khao)
                        ReDim Preserve Sh_Sl(Sh_Khao)

                        Sh_Djbh(Sh_Khao) = S_DJBH
                        Sh_Cpbh(Sh_Khao) = S_CPBH
                        Sh_Sl(Sh_Khao) = S_SL
                    End If
                Next
                ' The order check runs only when at least one row references a sales order, and a
                ' false result aborts the save before the transaction starts.
                If Sh_Khao > -1 Then
                    If Not MyDJ.Mdl_金额_收款单_付款单.Ywdj_SH_Check_DD(Dj_TH_Flag, "销售出库单", "销售订单", Sh_Djbh, Sh_Cpbh, Sh_Sl) Then Return ""

                End If
            End If
            '------------------------------------------------------------------------------------------------
            If Not Check_DGV_spkc() Then Return ""
            '-------------------------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor
            ' SaveFlag becomes True together with the transaction. Every early Return from here on
            ' reaches the Finally block, which rolls back, so writes survive only if Commit is
            ' reached.
            CNmain.BeginTransaction()
            SaveFlag = True

            ' A non-empty Sou_djbh means an existing document is being edited. Its old records are
            ' deleted and rewritten under the number now in TxtDjbh.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                ElseIf Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    ' The renamed number is compared case-insensitively with the old one and must
                    ' not already exist for this document type.
                    If Check_Djbh_Exist_Flag("销售出库单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' This applies only when a pending document is being approved now. The number is
                ' checked again with flag 1 so that an approved document with the same number is
                ' not approved twice.
                If Sou_djbh <> "" And Not Sou_Dj_Sh_Flag And Dj_Sh_Flag Then
                    '待审核 单据 正式化审核时用 ======================================================
                    If Check_Djbh_Exist_Flag("销售出库单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                      "1.是否重复审核此单据" & vbCrLf & _
                      "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                    '=================================================================================
                End If
                ' An already approved source document goes through Dj_ZF before deletion. Per the
                ' comment above, this returns its financial amounts.
                If Sou_Dj_Sh_Flag Then
                    '已经审核的时候用，这时就要把源单的财务金额返回
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If
                '========================================
                '如果这里面的单号已经改变了 那么就需要更新序列号档案里面的 销售单据编号
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    ' Serial number records keep pointing at the document after a number change.
                    Call Sp.Xlh_Chg_djbh(Sou_djbh, TxtDjbh.Text)
                End If
                '========================================
                If Not Ywdj_Del(New String() {Sou_djbh}, "销售出库单", True, False, False) Then Return ""
            Else
                '=======================================================================================
                '增加
                If Check_Djbh_Exist_Flag("销售出库单", TxtDjbh.Text, -1) Then
                    ' For a new document a taken number is replaced with a freshly generated one.
                    ' Otherwise the typed number's running sequence is recorded.
                    TxtDjbh.Text = GetORSet_New_Djbh("销售出库单", True, True)
                Else
                    Call Compute_Djbh_Lsh_And_Update_Currlsh("销售出库单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                '=======================================================================================
            End If
            Dim ZB As Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZB)


            '提取子表
            DJ_MX = Nothing


            ' The header is filled from form controls. The totals are parsed from labels with
            ' CDec, so a label holding non-numeric text throws and ends in the Catch block.
            With ZB
                .Ywlx = "销售出库单"
                .Djbh = TxtDjbh.Text
                .Dwbh = Uc_kh1.GetBh
                .Dwlx = "客户"
                .ZF = Dj_ZF_Flag
                .Already_SH_Flag = Dj_Sh_Flag
                .TH = Dj_TH_Flag
                .rq = DTPrq.Value
                .ck = cmbck.Text
                .Jsr = CmbJsr.GetGh
                .Dj_State = cmbDj_State.Text
                .Jqbh = OC_Curr_jqbh
                .Zdr = OC_Curr_Gh
                .djbz = cmbdjbz.Text
                .Zrck = cmbxs_type.Text

                .Scrw_Djbh = txtscrwdh.Text


                .Hjsl = CDec(LBhjsl.Text)
                .Hjje = CDec(lbhjje.Text)
                .Hjpd_Qje = CDec(lbhjsqje.Text)
                .Hjzl = CDec(lbhjzl.Text)
                .Hjcbje = CDec(lbhjcb.Text)
                .Sendywlx = cmbsendywlx.Text
                .SendBz = cmbsendbz.Text
                ' DK_flag is True only when the combo text is exactly "已到款".
                .DK_flag = IIf(cmbdk_flag.Text = "已到款", True, False)
                .DK_yjrq = txtDK_yjrq.Text
                .kdfh_flag = chkkdfh_flag.Checked
                .skzq = txtskzq.Text
                .kp_flag = chkkp_flag.Checked
                .fplx = cmbfplx.Text
                .WL_gs = cmbWL_gs.Text
                .WL_ydhm = txtWL_ydhm.Text
            End With
            '-----------------------------------------------------------------------------
            '赋值给明细的结构
            '-----------------------------------------------------------------------------
            '提取明细
            K = -1
            ' Rows without a product code are skipped, and K counts only the kept rows, so DJ_MX
            ' has no gaps. If no row qualifies, DJ_MX stays Nothing when passed to Ywdj_Add.
            For I As Integer = 0 To DGV.Rows.Count - 1
                Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("产品编号").Value.ToString)
                If Cpbh = "" Then Continue For

                K += 1
                ReDim Preserve DJ_MX(K)
                Ywdj_Mxb_Init(Dj_mx(K))
                With DJ_MX(K)

                    .djbh = ZB.Djbh
                    .Ywlx = "销售出库单"
                    .Already_SH_Flag = Dj_Sh_Flag
                    .Cpbh = Cpbh
                    .Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("数量").Value.ToString)
                    ' Both unit prices are read from FormattedValue, the displayed text, while the
                    ' other numeric cells use Value. Note the field mapping: je takes 含税金额,
                    ' PD_ykje takes 含税单价 and PD_Qje takes 不含税金额.
                    .Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("不含税单价").FormattedValue.ToString)
                    .ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("折扣").Value.ToString)
                    .SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("税率").Value.ToString)
                    .je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("含税金额").Value.ToString)
                    .PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("含税单价").FormattedValue.ToString)
                    .PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("不含税金额").Value.ToString)
                    .Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("备注").Value.ToString)
                    .Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("批次").Value.ToString)

                    .XLH = ""
                    .DD_Djbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("销售订单编号").Value.ToString)

                    .cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("成本单价").Value.ToString)
                    .cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("成本金额").Value.ToString)
                    .Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("单品重量").Value.ToString)
                    .Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("重量小计").Value.ToString)
                    .Skdh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("收款单号").Value.ToString)
                    .FP_code = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("发票票号").Value.ToString)
                    .FP_lx = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("发票类型").Value.ToString)
                    .FP_rq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("开票日期").Value.ToString)
                    .Jk_Flag = False
                    .Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("保质期").Value.ToString)
                    .Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("生产日期").Value.ToString)
                    .Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("到期日期").Value.ToString)
                End With

            Next
            '更新订单的完成数量, 并更新库存销售数量
            If Not Ywdj_Add(ZB, DJ_MX, Nothing) Then Return ""

            ' The history entry records "新增单据" for a new document or "更改单据" for an edit, together
            ' with the approved or pending state.
            If Not Dj_Operation_History_Add("销售出库单", ZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) Then Return ""
            ' Pictures are saved inside the same transaction, so a failure here also undoes the
            ' document rows.
            If Not ywdj_pic.ywdj_pic.ywdj_save("销售出库单", TxtDjbh.Text, UC_ywdj_pic_list1) Then Return ""
            '-------------------------------------------------------------------------------------------------------------
            CNmain.Commit()
            ' Clearing SaveFlag right after Commit stops the Catch and Finally blocks from rolling
            ' back work that is already committed.
            SaveFlag = False

            ' Approval runs after the commit and outside the transaction. If DJ_SH fails, the
            ' saved document stays but the function still returns "".
            If ZB.Already_SH_Flag Then If Not DJ_SH(ZB.Djbh, False, False, False) Then Return ""

            ' A document started from a maintenance patrol point passes that record to deldj once
            ' the save has committed.
            If wxxcx_in_djbh <> "" Then
                '维修巡查 巡查点中 发起维修
                Wxxcx.mdl_wxxcx.deldj(wxxcx_in_djbh)
            End If

            Me.Cursor = Cursors.Default
            ' Updating Sou_djbh makes the next save treat the form as editing this document
            ' instead of adding a new one.
            Sou_djbh = TxtDjbh.Text


            ' Confirmation and the print prompt appear only for interactive saves, where the mode
            ' is empty. For an approved document, saving is disabled and stock quantities are
            ' refilled before printing.
            If Auto_Proc_Save_Mode = "" Then
                MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
                If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If ZB.Already_SH_Flag Then
                        BtnSave.Enabled = False
                        DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                    End If
                    Call Prn_Dj("", False, "")
                End If
            End If

            Return TxtDjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Rollback is attempted only when the transaction was opened and not yet committed.
            If SaveFlag Then Mdl_数据库相关.CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(Reader_CKD) Then Reader_CKD.Close()
            Me.Cursor = Cursors.Default
            If SaveFlag Then Mdl_数据库相关.CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' The grid settings dialog opens at the mouse position, and permissions are reapplied through
    ''' Check_Qx after it closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frm As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)
        If Frm Is Nothing OrElse Frm.IsDisposed Then
            Exit Sub
        End If
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y
        Frm.ShowDialog()
        Frm.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ' Shows the edit context menu at the cursor. Its items are handled by the methods below.
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product viewer for the product code in the grid's current row, or warns when no
    ''' row is current.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        Else
            Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
        End If
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        ' Inserts an empty row through the grid's own method. Totals are not recomputed because an
        ' empty row adds nothing to them.
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Each deleting menu item recomputes the totals afterwards, because Save_dj reads its
        ' header totals from those labels.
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

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Importing needs a current row, because the imported rows are added at that row's index,
        ' and only when the dialog returns OK.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim My_Data_In As New Class_MyInData
        Dim Frm As New frmIn_Data("销售出库单", My_Data_In)
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y - 30
        ' The dialog is pulled back onto the primary screen. For example, with a screen height of
        ' 1080, a form height of 400 and a mouse Y of 900, Top becomes 870; since 1270 is greater
        ' than 1080, Top is reset to 630.
        If Frm.Top + Frm.Height > Screen.PrimaryScreen.Bounds.Height Then
            Frm.Top = Screen.PrimaryScreen.Bounds.Height - Frm.Height - 50
        End If
        Dim res As Windows.Forms.DialogResult = Frm.ShowDialog
        Frm.Dispose()
        If res <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        导入增加行(DGV.CurrentRow.Index, My_Data_In, True)
    End Sub
End Class
