' Audits, un-audits, un-voids and deletes sales outbound slips (销售出库单) for the frmyw_xsckd form.
' DJ_SH and Dj_CXZF open a transaction on CNmain and call Dj_Do, which reloads the slip by number
' and posts stock rows, customer price entries, order state and a ledger entry. DJ_CxSH calls
' Dj_UnDo, which deletes the stock and ledger postings and sends order state with the opposite
' quantity sign. Each public entry then sets the slip's state flag and adds an operation-history
' record inside the same transaction. Dj_Do and Dj_UnDo both resize the shared Sp.Kcdtb_Arr, and
' Dj_Do rebuilds Sp.Xsjg, so calls must not overlap.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx

Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts one slip's effects row by row and returns False on the first failed check or write,
    ''' leaving the caller to roll back its open transaction.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Mode As String, ByVal Check_FKC_Flag As Boolean)
        Try
            Dim ckd As New frmFrom_djbh_in("")
            ckd.Read_Dj(djbh, "销售出库单")
            ' Rec_num = -1 is taken as "slip not found"; otherwise rows 0 to Rec_num index every
            ' per-row array of ckd.
            If ckd.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If


            If Check_Dgv_Cpbh_Exist(Nothing, ckd.Spbh) = False Then
                Return False
            End If
            ' Kcdtb_Arr gets Rec_num+1 slots, and Xsjg is cleared so the ReDim Preserve in the
            ' loop rebuilds it from index 0 without entries left from an earlier slip.
            ReDim Sp.Kcdtb_Arr(ckd.Rec_num)
            Sp.Xsjg = Nothing
            If Check_FKC_Flag Then
                ' The last argument is True for an ordinary sale and False for a return slip;
                ' Dj_UnDo passes the opposite, so the check follows the direction stock will move.
                If Sp.SPKC_Check_FKC(ckd.Spbh, ckd.SL, ckd.Ret_ck, IIf(ckd.Ret_TH_Flag, False, True)) = False Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If
            If Check_FKC_Flag Then
                Dim DDbh() As String = ckd.DDbh
                Dim Chk_Spbh() As String = ckd.Spbh
                Dim Chk_Sl() As Decimal = ckd.SL
                Dim UpLimit As Integer = ckd.DDbh.GetUpperBound(0)
                ' Quantities already delivered against linked sales orders are checked only when
                ' Check_FKC_Flag is set, so Dj_CXZF and callers passing True get both checks.
                If Ywdj_SH_Check_DD(ckd.Ret_TH_Flag, "销售出库单", "销售订单", DDbh, Chk_Spbh, Chk_Sl) = False Then
                    Return False
                End If
            End If
            For hh = 0 To ckd.Rec_num

                ' Stock quantity is negative for a sale and positive for a return: selling 5 units
                ' with CbDj 2 gives TH_Sl -5 and TH_cbje -10; a return of 5 gives +5 and +10.
                Dim TH_Sl As Decimal = ckd.SL(hh) * IIf(ckd.Ret_TH_Flag = False, -1, 1) '根据单据成生原因的需要,现在要将数量变负
                Dim TH_je As Decimal = ckd.JE(hh) * IIf(ckd.Ret_TH_Flag = False, -1, 1)

                Dim TH_cbje As Decimal = ckd.SL(hh) * ckd.CbDj(hh) * IIf(ckd.Ret_TH_Flag = False, -1, 1)
                '更新:内存中的价格表
                ReDim Preserve Sp.Xsjg(hh)
                Sp.Xsjg(hh).Cpbh = ckd.Spbh(hh)
                Sp.Xsjg(hh).Dj = ckd.Dj(hh)
                Sp.Xsjg(hh).SuiLi = ckd.SuiLi(hh)
                Sp.Xsjg(hh).Dwlx = "客户"
                Sp.Xsjg(hh).Dwlx_Dwbh = ckd.Ret_Dwbh
                Sp.Xsjg(hh).Rq_Str = ckd.Ret_Rq.ToString(OC_format_DateTime)
                ' The price entry stores the opposite of TH_Sl, so the 5-unit sale is recorded as
                ' +5.
                Sp.Xsjg(hh).Sl = TH_Sl * -1
                '更新库存表
                Sp.Kcdtb_Arr(hh).Ywlx = "销售出库单"
                Sp.Kcdtb_Arr(hh).Djbh = djbh
                Sp.Kcdtb_Arr(hh).Dwlx = "客户"
                Sp.Kcdtb_Arr(hh).Dwlx_dwbh = ckd.Ret_Dwbh
                Sp.Kcdtb_Arr(hh).Dwlx_dwmc = kh.Get_kh_Mc(ckd.Ret_Dwbh)
                Sp.Kcdtb_Arr(hh).Rq = ckd.Ret_Rq
                Sp.Kcdtb_Arr(hh).Ck = ckd.Ret_ck
                Sp.Kcdtb_Arr(hh).Cpbh = ckd.Spbh(hh)
                Sp.Kcdtb_Arr(hh).Sl = TH_Sl
                Sp.Kcdtb_Arr(hh).Dj = ckd.Dj(hh)
                Sp.Kcdtb_Arr(hh).Je = TH_je
                Sp.Kcdtb_Arr(hh).Cbdj = ckd.CbDj(hh)
                Sp.Kcdtb_Arr(hh).Cbje = TH_cbje
                Sp.Kcdtb_Arr(hh).Gh = ckd.Ret_ZDR
                Sp.Kcdtb_Arr(hh).Jqbh = ckd.Ret_Jqbh
                Sp.Kcdtb_Arr(hh).PC = ckd.PC(hh)
                ' Each row is written as soon as it is built; a failure on a later row leaves
                ' earlier rows written until the caller's rollback.
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(hh)) = False Then
                    Return False
                End If
            Next
            Dim Spbh(ckd.Rec_num) As String
            Dim Sl(ckd.Rec_num) As Decimal
            Dim Dj(ckd.Rec_num) As Decimal
            Dim dj_rq(ckd.Rec_num) As Date
            Dim sh_bz(ckd.Rec_num) As String
            Dim sh_scrw_djbh As String = ""
            Dim dd_dbh(ckd.Rec_num) As String
            For hh = 0 To ckd.Rec_num
                Spbh(hh) = ckd.Spbh(hh)
                ' Order-state quantity has the opposite sign to the stock movement: +5 for a
                ' 5-unit sale, -5 for a return; Dj_UnDo sends the negation of these.
                Sl(hh) = ckd.SL(hh) * IIf(ckd.Ret_TH_Flag = True, -1, 1) '根据单据成生原因的需要,现在要将数量变负
                Dj(hh) = ckd.Dj(hh)
                ' The state date comes from the form's DTPrq picker, not the slip's own date
                ' Ret_Rq.
                dj_rq(hh) = DTPrq.Value
                sh_bz(hh) = ""
                sh_scrw_djbh = ckd.Ret_Scrwd_Djbh
                dd_dbh(hh) = ckd.DDbh(hh)
            Next
            ' The result of this call is not checked, so the method continues whatever it returns.
            Ywdj_State_get_and_update("销售出库单", djbh, "sh", Spbh, Sl, Dj, dj_rq, sh_bz, sh_scrw_djbh, dd_dbh)


            '更新数据库
            If Sp.Khdj_Save(Sp.Xsjg, "销售出库单") = False Then Return False


            ' The ledger amount is the slip total, negated for a return slip.
            Dim ckje As Decimal = ckd.Ret_Hjje * IIf(ckd.Ret_TH_Flag = True, -1, 1)
            '添加入:记帐表
            If JEB_Add(New _DJStruct_Jeb With {.Djbh = djbh, .DwType = "客户", .DwType_Dwbh = ckd.Ret_Dwbh, .Je = ckje, .Jqbh = ckd.Ret_Jqbh, .Jsfs = "现金", .Jsr = ckd.Ret_ZDR, .Rq = ckd.Ret_Rq, .Ywlx = "销售出库单", .Bz = ckd.Ret_Djbz}, True) = False Then Return False
            Return True
        Catch ex As Exception
            ' Exceptions are shown and turned into False; rollback is left to the caller, whose
            ' Trans_Flag is still set.
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverses Dj_Do for an audited slip: stock check, order-state reversal, stock-row deletion
    ''' and ledger deletion, without re-checking order quantities.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Mode As String)
        Try
            Dim ckd As New frmFrom_djbh_in("")
            ckd.Read_Dj(djbh, "销售出库单")

            If ckd.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            If Check_Dgv_Cpbh_Exist(Nothing, ckd.Spbh) = False Then
                Return False
            End If
            ReDim Sp.Kcdtb_Arr(ckd.Rec_num)
            ' The flag here is True only for a return slip, because undoing a return takes stock
            ' back out of the warehouse.
            If Sp.SPKC_Check_FKC(ckd.Spbh, ckd.SL, ckd.Ret_ck, IIf(ckd.Ret_TH_Flag, True, False)) = False Then
                MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                Return False
            End If


            For hh = 0 To ckd.Rec_num
                Dim TH_Sl As Decimal = ckd.SL(hh) * IIf(ckd.Ret_TH_Flag = True, -1, 1) '根据单据成生原因的需要,现在要将数量变负
            Next

            '反操作时不需要检查订单销售量与订单订购量:
            Dim Spbh(ckd.Rec_num) As String
            Dim Sl(ckd.Rec_num) As Decimal
            Dim Dj(ckd.Rec_num) As Decimal
            Dim dj_rq(ckd.Rec_num) As Date
            Dim sh_bz(ckd.Rec_num) As String
            Dim sh_scrw_djbh As String = ""
            Dim dd_dbh(ckd.Rec_num) As String

            For hh = 0 To ckd.Rec_num
                Spbh(hh) = ckd.Spbh(hh)
                ' Negative for a sale and positive for a return, exactly the negation of what
                ' Dj_Do sent, so the order's delivered quantity is restored.
                Sl(hh) = ckd.SL(hh) * IIf(ckd.Ret_TH_Flag = False, -1, 1)
                Dj(hh) = ckd.Dj(hh)
                dj_rq(hh) = DTPrq.Value
                sh_bz(hh) = ""
                sh_scrw_djbh = ckd.Ret_Scrwd_Djbh
                dd_dbh(hh) = ckd.DDbh(hh)
            Next
            Ywdj_State_get_and_update("销售出库单", djbh, "sh", Spbh, Sl, Dj, dj_rq, sh_bz, sh_scrw_djbh, dd_dbh)

            ' Stock rows are removed by slip number and type as a whole rather than row by row.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "销售出库单") = False Then Return False
            Dim Ckje As Decimal = ckd.Ret_Hjje * IIf(ckd.Ret_TH_Flag = False, -1, 1)
            ' The ledger entry is found by type, slip number and customer, matching the keys
            ' JEB_Add wrote in Dj_Do.
            If Jeb_Del("销售出库单", djbh, "客户", ckd.Ret_Dwbh) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears the void flag; if the slip was audited, its postings are replayed through Dj_Do in
    ''' the same transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False '数据库事务使用标志
        Try
            If Ywdj_Read_State(Djbh, "销售出库单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            Dim Yshflag As Boolean
            ' The audit state is read before the transaction so Dj_Do runs only for slips that
            ' were audited when voided.
            Yshflag = Ywdj_Read_State(Djbh, "销售出库单", "已审核")

            CNmain.BeginTransaction()
            Trans_Flag = True '标志事务开始
            If Yshflag Then
                ' Stock and order checks are forced on here, so an un-void fails if stock or order
                ' quantities no longer allow the posting.
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If
            If Ywdj_Set_State(Djbh, "销售出库单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("销售出库单", Djbh, "撤消作废", "") = False Then Return False
            If Trans_Flag Then CNmain.Commit()
            Trans_Flag = False '标志事务完成或未使用
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Reached after any early Return False, where Trans_Flag is still True, so the partial
            ' work is rolled back.
            If Trans_Flag Then CNmain.Rollback()
            If IsNothing(dr) = False Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Check_Dj_State_Flag False lets a caller skip the voided and already-audited checks.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        ' Trans_Flag is set only after BeginTransaction and cleared only after Commit, so a
        ' rollback runs only between those two points.
        Dim Trans_Flag As Boolean = False '数据库事务使用标志
        Try
            ' Auditing requires the 销售出库单_存为正式单 permission; DJ_CxSH checks the same permission for
            ' undoing.
            If OC_Check_Ygqx("销售出库单_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "销售出库单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "销售出库单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            CNmain.BeginTransaction()
            Trans_Flag = True '标志事务开始
            ' Postings, the audit flag and the history record commit together or not at all.
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False


            If Ywdj_Set_State(Djbh, "销售出库单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("销售出库单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit() '提交事务
            Trans_Flag = False '标志事务完成
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If IsNothing(dr) = False Then dr.Close()
        End Try
    End Function
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False '数据库事务使用标志
        Try
            If OC_Check_Ygqx("销售出库单_存为正式单", True, "") = False Then Return False
            If Ywdj_Read_State(Djbh, "销售出库单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "销售出库单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            ' A slip that already has settlement against it cannot be un-audited here; settlement
            ' must be cancelled through a receipt slip first.
            If Ywdj_Check_Alread_Dk_Flag("销售出库单", Djbh) Then
                MessageBox.Show("单据已结款，不可以撤消审核！" & vbCrLf & vbCrLf & "您可以使用【收款单】取消结款!")
                Return False
            End If
            If Prompt_Flag Then
                ' Answering No aborts before any transaction is opened, so nothing needs rolling
                ' back.
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If
            CNmain.BeginTransaction()
            Trans_Flag = True '标志事务开始
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False
            If Ywdj_Set_State(Djbh, "销售出库单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("销售出库单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit() '提交事务
            Trans_Flag = False '标志事务完成
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If IsNothing(dr) = False Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Wraps the single number in a one-element array for Ywdj_Del.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim Del_djbh(0) As String
        Del_djbh(0) = Djbh
        Return Ywdj_Del(Del_djbh, "销售出库单", False, True, True)
    End Function
    ''' <summary>
    ''' Checks that the grid's quantities are in stock in the selected warehouse before auditing; it
    ''' passes automatically when not auditing or for a return slip.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try
            If Dj_Sh_Flag = False Or Dj_TH_Flag = True Then Return True
            '检查库存数量是否满-足:
            Dim spbh() As String = Nothing
            Dim Sl() As Decimal = Nothing
            Dim UpLimit As Long = -1
            For Hh As Integer = 0 To DGV.Rows.Count - 1
                Dim cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Hh).Cells("产品编号").Value.ToString)
                Dim xssl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Hh).Cells("数量").Value.ToString)
                ' Rows with no product code or zero quantity are skipped, and UpLimit counts only
                ' the kept rows.
                If cpbh = "" Then Continue For
                If xssl = 0 Then Continue For
                UpLimit += 1
                ReDim Preserve spbh(UpLimit)
                spbh(UpLimit) = cpbh
                ReDim Preserve Sl(UpLimit)
                Sl(UpLimit) = xssl
            Next
            ' A grid with no countable rows passes without a stock check.
            If UpLimit = -1 Then Return True
            ' The warehouse is read from the cmbck combo's text, so it reflects what is currently
            ' shown on the form.
            If Sp.SPKC_Check_FKC(spbh, Sl, cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检查库存失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Class
