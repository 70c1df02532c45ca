' Saves, approves, reverses approval, un-voids and deletes purchase acceptance vouchers on
' frmyw_cgys, and handles the grid-settings and edit-menu buttons. Save_dj validates the form and
' asks whether to save as final or pending. For final saves it checks order quantities, then in
' one CNmain transaction it removes the old copy when editing and writes the header, rows, history
' and pictures. It calls DJ_SH only after that commit. DJ_SH and Dj_CXZF apply each row's
' qualified and unqualified quantities to its purchase order through Dj_Do, and DJ_CxSH reverses
' them through Dj_UNDo; the callers open and commit the transaction around both. Sou_djbh and
' Sou_Dj_Sh_Flag hold the number and approval state of the voucher being edited, and Save_dj
' updates them so the next save edits that voucher.
Imports lanrinia.MySp
Imports lanrinia.MyCpbh
Imports lanrinia.MyYgxx
Imports lanrinia.MyFiles
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJ
Imports lanrinia.MyCK
Imports lanrinia.MyPrint
Imports lanrinia.MyZhxm
Imports lanrinia.MyProg
Imports lanrinia.MyCustomer
Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

    '单据完成处理----------------------------------
    ''' <summary>
    ''' 单据保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Save_dj() As String
        ' True only while the CNmain transaction is open. Finally rolls back whenever it is still
        ' true, so every Return "" between BeginTransaction and Commit undoes the partial save.
        Dim Trans_flag As Boolean = False

        Dim Sp As Class_SP = New Class_SP

        Dim dr As OleDb.OleDbDataReader = Nothing

        Try
            Dim Dj As Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim Mx() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

            Dim DRIndex As Integer

            Dim LastCpbh As String
            Dim index As Integer
            Dim ModalResult As Integer
            Dim frmDJsave As Frmdjsavetype_select

            '----------------------------------


            Dim FLAG_fkc_sh() As String
            Dim flag_ddbh() As String
            Dim flag_ysl() As Decimal
            Dim flag_i As Integer
            Dim flag_dr As DataGridViewRow
            Dim flag2_ddbh As String
            Dim flag2_cpbh As String
            Dim flag2_qsl As Decimal

            Index = -1
            ' These guards run before any dialog or transaction, so returning "" here leaves
            ' nothing to undo. Save_dj returns the voucher number on success and "" on any cancel
            ' or failure.
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            frmDJsave = New Frmdjsavetype_select("采购验收")
            If frmDJsave Is Nothing OrElse frmDJsave.IsDisposed = True Then
                Return ""
            End If
            ' When the voucher being edited was already approved, btnyd is hidden before the
            ' dialog is shown.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                frmDJsave.btnyd.Visible = False
            End If
            ModalResult = frmDJsave.ShowDialog()
            frmDJsave.Dispose()

            ' Yes marks the save as final, so it is approved after saving. No marks it as pending.
            ' Any other result, such as closing the dialog, aborts before the transaction starts.
            Select Case ModalResult
                Case Windows.Forms.DialogResult.Yes
                    Me.Dj_Sh_Flag = True
                Case Windows.Forms.DialogResult.No
                    Me.Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select
            '-----------------------------
            If Me.Dj_Sh_Flag = True Then
                '检查所订购的产品,在订单中的数量是否超数了.
                flag_i = -1
                ' Builds three parallel arrays from rows that have an order number, a product code
                ' and a nonzero qualified quantity: FLAG_fkc_sh gets order numbers, flag_ddbh
                ' product codes and flag_ysl quantities. For rows (PO1, A, 5), (PO1, B, 0) and
                ' ("", C, 3), only the first is kept and flag_i ends at 0.
                For Each flag_dr In DGV.Rows
                    flag2_ddbh = OC_DbFiledVal_Ret_StrVal(flag_dr.Cells("采购订单编号").Value)
                    flag2_cpbh = OC_DbFiledVal_Ret_StrVal(flag_dr.Cells("产品编号").Value)
                    flag2_qsl = OC_DbFiledVal_Ret_DecimalVal(flag_dr.Cells("合格数量").Value)
                    If flag2_cpbh <> "" And flag2_ddbh <> "" And flag2_qsl <> 0 Then
                        flag_i = flag_i + 1
                        ReDim Preserve FLAG_fkc_sh(flag_i)
                        FLAG_fkc_sh(flag_i) = flag2_ddbh
                        ReDim Preserve flag_ddbh(flag_i)
                        flag_ddbh(flag_i) = flag2_cpbh
                        ReDim Preserve flag_ysl(flag_i)
                        flag_ysl(flag_i) = flag2_qsl
                    End If
                Next
                ' flag_i stays -1 when no row qualifies, so the order check is skipped.
                If flag_i > -1 Then
                    If Ywdj_SH_Check_DD(False, "采购验收", "采购订单", FLAG_fkc_sh, flag_ddbh, flag_ysl) = False Then
                        Return ""
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            ' Everything from here to Commit is one transaction, so deleting the old copy and
            ' writing the new one succeed or fail together.
            CNmain.BeginTransaction()
            Trans_flag = True
            ' Editing path: Sou_djbh holds the number the voucher had when it was loaded.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                ' A changed number must not already be used by another acceptance voucher.
                If Sou_djbh.ToUpper <> TxtDjbh.Text Then
                    If Check_Djbh_Exist_Flag("采购验收", TxtDjbh.Text, -1) = True Then  '说明有重复
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' When a pending original is being saved as final, the second check rejects the
                ' number if the call with 1 reports it. The message for that case says the number
                ' is already approved.
                If (Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Me.Dj_Sh_Flag = True) Then
                    If Check_Djbh_Exist_Flag("采购验收", TxtDjbh.Text, 1) = True Then  '说明有重复
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If
                ' When the original was approved, Dj_ZF on it must succeed before its rows are
                ' deleted and rewritten.
                If Sou_Dj_Sh_Flag = True Then
                    If Dj_ZF(Sou_djbh) = False Then
                        Return ""
                    End If
                End If
                '删除原子据
                If Ywdj_Del(New String() {Sou_djbh}, "采购验收", True, False, False) = False Then Return ""
            Else
                ' New voucher path: if the typed number is already taken, a new one is generated
                ' into TxtDjbh. Otherwise the typed number is kept and passed to
                ' Compute_Djbh_Lsh_And_Update_Currlsh.
                If Check_Djbh_Exist_Flag("采购验收", TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = GetORSet_New_Djbh("采购验收", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("采购验收", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")

                    Return ""
                End If
            End If

            Dj = New Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            ' Erase leaves Mx as Nothing, so if no grid row has a product code, Ywdj_Add receives
            ' Nothing for the rows.
            Erase Mx
            With Dj
                Ywdj_Zb_Init(Dj)

                .Ywlx = "采购验收"
                .Djbh = TxtDjbh.Text
                .Dwbh = Uc_Gys1.GetBh()
                .Dwlx = "供应商"
                .ZF = Me.Dj_ZF_Flag
                .Already_SH_Flag = False
                .rq = DTPrq.Value
                .Yxrq = (DTPyxrq.Value).ToString(OC_format_Date)
                .Jsr = CmbJsr.GetGh()
                .Dj_State = cmbDj_State.Text
                .Jqbh = OC_Curr_jqbh
                .Zdr = OC_Curr_Gh
                ' The totals are parsed from label text with CDec, and non-numeric text throws
                ' into the Catch. Hjpd_Qsl takes the unqualified total and Hjpd_Yksl the qualified
                ' total, the same pairing the rows use for PD_Qsl and PD_yksl.
                .Hjsl = CDec(LBhjsl.Text)
                .Hjpd_Qsl = CDec(lbhjbhgsl.Text)
                .Hjpd_Yksl = CDec(lbhjhgsl.Text)
                .djbz = cmbdjbz.Text

                .Zrck = cmbcg_type.Text

                .Sendywlx = cmbsendywlx.Text
                .SendBz = cmbsendbz.Text
                .Scrw_Djbh = txtscrwdh.Text

            End With


            Index = -1
            ' Rows with an empty product code are skipped, so Mx indexes count only filled rows.
            ' Grid rows 0 and 2 filled with row 1 blank give Mx(0) and Mx(1).
            For DRIndex = 0 To DGV.Rows.Count - 1
                LastCpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(DRIndex).Cells("产品编号").Value.ToString)
                If LastCpbh = "" Then
                    '没有行,不操作.
                Else
                    Index = Index + 1
                    ReDim Preserve Mx(Index)
                    Ywdj_Mxb_Init(Mx(Index))

                    With Mx(Index)
                        .djbh = Dj.Djbh
                        .Ywlx = "采购验收"
                        .Already_SH_Flag = False
                        .Cpbh = LastCpbh
                        ' Sl is the total quantity, PD_Qsl the unqualified quantity and PD_yksl
                        ' the qualified quantity. Dj_Do and Dj_UNDo later read these back as Pdqsl
                        ' and YkSL.
                        .Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(DRIndex).Cells("总数量").Value.ToString)
                        .PD_Qsl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(DRIndex).Cells("不合格数量").Value.ToString)
                        .PD_yksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(DRIndex).Cells("合格数量").Value.ToString)
                        .Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(DRIndex).Cells("备注").Value.ToString)
                        .DD_Djbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(DRIndex).Cells("采购订单编号").Value.ToString)
                    End With
                End If
            Next

            If Ywdj_Add(Dj, Mx, Nothing) = False Then
                Return ""

            End If
            '----------------------------------------
            If Dj_Operation_History_Add( _
                            "采购验收", _
                            Dj.Djbh, _
                            IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                            IIf(Me.Dj_Sh_Flag = True, "正式单", "待审核") _
                                        ) = False Then
                Return ""
            End If
            '----------------------------------------
            If ywdj_pic.ywdj_pic.ywdj_save("采购验收", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Return ""
            End If
            ' Clearing Trans_flag right after Commit keeps Finally and Catch from rolling back
            ' committed work.
            CNmain.Commit()
            Trans_flag = False

            ' DJ_SH begins its own transaction, so approval runs only after this save is
            ' committed. State checks and the order-quantity check are turned off because the
            ' quantity check already ran before the save. A failure leaves the voucher saved as
            ' pending.
            If Me.Dj_Sh_Flag = True Then
                If DJ_SH(Dj.Djbh, False, False, False) = False Then
                    ' Setting Sou_djbh and clearing Sou_Dj_Sh_Flag makes the next Save_dj take the
                    ' editing path for a pending original, so it replaces this voucher instead of
                    ' creating a new one.
                    Sou_djbh = TxtDjbh.Text : Sou_Dj_Sh_Flag = False
                    Return ""
                End If

            End If

            Me.Cursor = Cursors.Default

            ' After a successful save, later saves from this form edit the same voucher.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Prn_Dj("", False, "")
            End If

            Return TxtDjbh.Text

        Catch ex As Exception
            ' Catch resets the cursor and rolls back only if the transaction is still open.
            ' Failures after Commit, such as in printing, leave the saved voucher in place.
            Me.Cursor = Cursors.Default
            If Trans_flag = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""


        Finally

            If IsNothing(dr) = False Then dr.Close()

            Me.Cursor = Cursors.Default
            If Trans_flag = True Then CNmain.Rollback()

        End Try


    End Function
    '单据数据部份_end




    '单据销毁处理------------------------------------------------------
    ''' <summary>
    ''' 单据作废处理
    ''' </summary>
    ''' <param name="Djbh"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing

        Dim Trans_flag As Boolean = False

        Try

            ' Only a voucher whose 作废 state is set can be restored.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            Trans_flag = True

            ' Restoring re-applies the voucher's quantities to its purchase orders with the order
            ' check enabled. Clearing the 作废 state and logging happen in the same transaction, so
            ' all three steps succeed or fail together.
            If Dj_Do(Djbh, True) = False Then
                Return False
            End If


            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购验收", "作废", False) = False Then
                Return False
            End If

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("采购验收", Djbh, "撤消作废", "") = False Then Return False

            If Trans_flag = True Then CNmain.Commit()
            Trans_flag = False

            Return True


        Catch ex As Exception
            If Trans_flag = True Then CNmain.Rollback()

            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)

            Return False

        Finally
            If Trans_flag = True Then CNmain.Rollback()

            If IsNothing(Dr) = False Then Dr.Close()

        End Try

    End Function


    '单据审核时操作
    Public Function DJ_SH(ByVal Djbh As String, _
                            ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                            ByVal Check_Dj_State_Flag As Boolean, _
                           ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim Trans_flag As Boolean = False
        Dim Dr As OleDb.OleDbDataReader = Nothing

        Try

            '----------------------------------------------------
            If OC_Check_Ygqx("采购验收_存为正式单", True, "") = False Then
                Return False
            End If

            '--------------------------
            If Check_Dj_State_Flag = True Then
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If

            End If


            ' Dj_Do opens no transaction of its own, so its order updates, the 已审核 state change
            ' and the history entry commit or roll back together.
            CNmain.BeginTransaction()
            Trans_flag = True

            If Dj_Do(Djbh, Check_FKC_Flag) = False Then
                Return False
            End If


            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购验收", "已审核", True) = False Then Return False

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("采购验收", Djbh, "审核单据", "") = False Then Return False

            CNmain.Commit()
            Trans_flag = False

            ' Runs only after Commit, and its result is ignored, so a failed receipt leaves the
            ' voucher approved.
            Call Creat_cgrkd(Djbh)

            Return True

        Catch ex As Exception
            If Trans_flag = True Then CNmain.Rollback()

            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)

            Return False

        Finally
            If Trans_flag = True Then CNmain.Rollback()

            If IsNothing(Dr) = False Then Dr.Close()

        End Try
    End Function
    '审核后自动生成采购入库单
    Private Function Creat_cgrkd(ByVal djbh As String) As Boolean
        Dim Dj As frmFrom_djbh_in
        Dim gyses() As String
        Dim Rqs() As Date
        Dim datemarks() As String
        Dim index As Integer

        ' A zero setting turns automatic receipt creation off. The function then returns False
        ' without any message.
        If LOA_Int_Cgysd_djsh_auto_creat_cgrkd = 0 Then
            Return False
        End If

        ' Either the pending or the final permission for purchase receipts is enough.
        If OC_Check_Ygqx("采购入库单_存为待审核单", False, "") = False And _
            OC_Check_Ygqx("采购入库单_存为正式单", False, "") = False Then
            Call MsgBox("权限不够:您没有采购入库单【保存为待审核单、正式单】的权限！")
            Return False
        End If

        Dj = New frmFrom_djbh_in("")
        Dj.Read_Dj(djbh, "采购验收")

        ' Rec_num is the last row index, so -1 means the voucher was not found or has no rows.
        If Dj.Rec_num = -1 Then
            MessageBox.Show("不能找到单据:" & djbh & "'，生成采购入库单失败！")
            Return False
        End If


        ' Supplier name, date and mark are header values repeated once per row so every array
        ' matches Dj.Spbh in length. A voucher with three rows gives upper bound 2 and three
        ' identical entries in each array.
        ReDim gyses(Dj.Spbh.GetUpperBound(0))
        ReDim Rqs(Dj.Spbh.GetUpperBound(0))
        ReDim datemarks(Dj.Spbh.GetUpperBound(0))
        For index = 0 To Dj.Spbh.GetUpperBound(0)
            gyses(index) = Gys.Get_Gys_Mc(Dj.Ret_Dwbh)
            Rqs(index) = Dj.Ret_Jhrq
            datemarks(index) = Dj.Ret_Djbz
        Next

        ' The receipt quantities are the qualified quantities (YkSL). Order numbers are passed
        ' through per row.
        Return Cread_YwDj("采购入库单", _
                         Dj.Spbh, _
                         Dj.YkSL, _
                         Dj.Dj, _
                         gyses, _
                         Dj.DDbh, _
                         Rqs, _
                         datemarks _
                         )

    End Function


    Public Function DJ_CxSH(ByVal Djbh As String, _
                            ByVal Prompt_Flag As Boolean) As Boolean
        Dim Trans_flag As Boolean = False
        Dim Dr As OleDb.OleDbDataReader = Nothing

        Try

            '----------------------------------------------------
            If OC_Check_Ygqx("采购验收_存为正式单", True, "") = False Then
                Return False
            End If


            '--------------------------
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If


            ' Only an approved, non-voided voucher can be un-approved.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            ' With Prompt_Flag False the reversal runs without confirmation.
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
            End If
            CNmain.BeginTransaction()
            Trans_flag = True

            ' Dj_UNDo subtracts what Dj_Do added. It runs in the same transaction as clearing 已审核
            ' and logging.
            If Dj_UNDo(Djbh) = False Then
                Return False
            End If


            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购验收", "已审核", False) = False Then Return False

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("采购验收", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Trans_flag = False

            Return True

        Catch ex As Exception
            If Trans_flag = True Then CNmain.Rollback()

            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)

            Return False

        Finally
            If Trans_flag = True Then CNmain.Rollback()

            If IsNothing(Dr) = False Then Dr.Close()

        End Try
    End Function

    ''' <summary>
    ''' Reads the saved voucher and adds each row's qualified and unqualified quantities to its
    ''' purchase order line. It shows its own message and returns False on failure, leaving the
    ''' caller to roll back the transaction it opened.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, _
                           ByVal Check_FKC_Flag As Boolean)
        Dim Dj As frmFrom_djbh_in
        Dim Spbhs() As String
        Dim YKsls() As Decimal
        Dim DDbhs() As String
        Dim DD_Max_Index As Integer
        Dim Qsl As Decimal
        Dim YKsl As Decimal
        Try

            Dj = New frmFrom_djbh_in("")
            Dj.Read_Dj(djbh, "采购验收")
            If Dj.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If
            '-----------------------
            If Check_Dgv_Cpbh_Exist(Nothing, Dj.Spbh) = False Then
                Return False
            End If


            ' The order-quantity check uses the qualified quantities, the same values Save_dj
            ' checked from the grid.
            If Check_FKC_Flag = True Then
                DDbhs = Dj.DDbh
                Spbhs = Dj.Spbh
                YKsls = Dj.YkSL
                DD_Max_Index = Dj.DDbh.GetUpperBound(0)
                If Ywdj_SH_Check_DD(False, "采购验收", "采购订单", DDbhs, Spbhs, YKsls) = False Then Return False
            End If


            ' Rows without an order number, or with both quantities zero, are skipped. A row with
            ' 8 qualified and 2 unqualified on order PO1 passes (PO1, product, 8, 2).
            For Row_index As Integer = 0 To Dj.Rec_num
                YKsl = Dj.YkSL(Row_index)
                Qsl = Dj.Pdqsl(Row_index)
                If Dj.DDbh(Row_index) <> "" Then
                    If YKsl <> 0 Or Qsl <> 0 Then
                        If Cgdd_Update_Already_YSsl(Dj.DDbh(Row_index), Dj.Spbh(Row_index), YKsl, Qsl) = False Then Return False

                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False


        End Try
    End Function
    'UNDO
    Private Function Dj_UNDo(ByVal djbh As String)
        ' Mirror of Dj_Do without the order check.
        Dim Dj As frmFrom_djbh_in
        Dim Qsl As Decimal
        Dim YKsl As Decimal

        Try

            Dj = New frmFrom_djbh_in("")
            Dj.Read_Dj(djbh, "采购验收")
            If Dj.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If
            '-----------------------
            If Check_Dgv_Cpbh_Exist(Nothing, Dj.Spbh) = False Then
                Return False
            End If

            For Row_index As Integer = 0 To Dj.Rec_num
                ' Both quantities are negated, so the row from the Dj_Do example passes (PO1,
                ' product, -8, -2) and cancels the earlier update.
                YKsl = Dj.YkSL(Row_index) * -1
                Qsl = Dj.Pdqsl(Row_index) * -1
                If Dj.DDbh(Row_index) <> "" Then
                    If YKsl <> 0 Or Qsl <> 0 Then
                        If Cgdd_Update_Already_YSsl(Dj.DDbh(Row_index), Dj.Spbh(Row_index), YKsl, Qsl) = False Then Return False

                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False


        End Try
    End Function

    ''' <summary>
    ''' Deletes one voucher through the same routine Save_dj uses, but with flags True in the last
    ''' two positions instead of the first.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim djbhs(0) As String
        djbhs(0) = Djbh
        Return Ywdj_Del(djbhs, "采购验收", False, True, True)
    End Function

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmMenu As frmDgvMenu
        ' The grid-settings dialog opens modally at the mouse position.
        frmMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If frmMenu Is Nothing OrElse frmMenu.IsDisposed = True Then
            Exit Sub
        End If
        frmMenu.Left = MousePosition.X
        frmMenu.Top = MousePosition.Y
        frmMenu.ShowDialog()
        frmMenu.Dispose()
        ' Check_Qx runs after the dialog has closed and been disposed, so whatever it applies to
        ' the form reflects any grid changes made there.
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ' The edit menu opens at the cursor, not under the button.
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    Private Sub Look_Doc()
        ' A current row is required. Its product code is passed to the form-level Sp, not to the
        ' local Sp declared in Save_dj.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
        Else
            Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
        End If
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

End Class
