' Implements auditing, audit reversal, voiding, un-voiding and deletion of a purchase receipt
' (采购入库单) for this form. Each public entry point checks the document's stored state flags, opens a
' transaction on CNmain, and hands the stock and ledger work to Dj_Do (apply) or Dj_UnDo
' (reverse). It then sets the state flag and appends a history entry before committing. A False
' return or exception after the transaction starts leaves blnTrans True, so Finally rolls
' everything back. Dj_Do and Dj_UnDo open no transaction of their own and must run inside a
' caller's.
Imports System.Data.OleDb

Imports System.Drawing.Printing
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports NPOI.HSSF.Extractor
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.Util
Imports NPOI.Util
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Partial Public Class frmyw_cgrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Voids a document. It refuses one already voided or already settled; if the document was
    ''' audited, Dj_UnDo first reverses its stock and ledger effects in the same transaction, and
    ''' only then is it marked voided.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim blnTrans As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing

        Try
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            ' A settled document cannot be voided; as the message says, the settlement has to be
            ' cancelled through the payment document first.
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("采购入库单", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以作废！" + vbCrLf + vbCrLf + "您可以使用【付款单】取消结款!")
                Return False
            End If

            ' Read before the transaction starts. Voiding sets only the 作废 flag and leaves the
            ' audited flag in place, which is how Dj_CXZF later knows the effects must be
            ' re-applied.
            Dim DJ_IsSHFlag As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "已审核")

            ''开始事务，即开始本操作，后面只要有中断全部Roolback操作，回到操作前状态
            CNmain.BeginTransaction()
            ' From here on, a Return False skips the Commit and leaves this True, so the work
            ' already done by Dj_UnDo is rolled back too.
            blnTrans = True

            If DJ_IsSHFlag = True Then
                If Dj_UnDo(Djbh, "作废单据") = False Then
                    Return False
                End If
            End If

            '将采购入库单状态设置为“作废”
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购入库单", "作废", True) = False Then
                Return False
            End If
            ''=============历史操作
            If Dj_Operation_History_Add("采购入库单", Djbh, "作废单据", "") = False Then
                Return False
            End If
            CNmain.Commit()
            ' Cleared only after Commit, so Finally does not try to roll back a committed
            ' transaction.
            blnTrans = False
            Return True
        Catch ex As Exception
            MessageBox.Show("单据作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            ' Runs on every early Return and every caught exception after BeginTransaction,
            ' because those paths never reset blnTrans.
            If blnTrans = True Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Applies a document's effects. For each line it writes a stock row and raises the stock
    ''' quantity, and updates cost price, last purchase price and optionally the supplier. It then
    ''' records state quantities, supplier prices and one amount-ledger entry. Check_FKC_Flag
    ''' enables the stock and purchase-order over-receipt checks. A failure shows a message and
    ''' returns False so the caller rolls back.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Mode As String, ByVal Check_FKC_Flag As Boolean)
        Try


            Dim ddr As New frmFrom_djbh_in("")

            ddr.Read_Dj(djbh, "采购入库单")

            ' Rec_num is the last line index, so -1 means no lines were read; every loop below
            ' runs 0 To Rec_num.
            If ddr.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            ''库存检查
            If Check_FKC_Flag = True Then
                ' The document's return flag goes in as the fourth argument; Dj_UnDo passes its
                ' inverse.
                If Sp.SPKC_Check_FKC(ddr.Spbh, ddr.SL, ddr.Ret_ck, IIf(ddr.Ret_TH_Flag = True, True, False)) = False Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If


            ' One stock-row slot per line, filled in the loop below; the shared Sp array is
            ' replaced on every call.
            ReDim Sp.Kcdtb_Arr(ddr.Rec_num)
            ''检查表格中产品编号的有效性
            If Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Nothing, ddr.Spbh) = False Then Return False

            ''================================================================
            ''======================检查订单是否可以DO==============================
            ''=======================================================================
            If Check_FKC_Flag = True Then
                ''====================检查采购入库单超卖===============================
                If Mdl_金额_收款单_付款单.Ywdj_SH_Check_DD(ddr.Ret_TH_Flag, "采购入库单", "采购订单", ddr.DDbh, ddr.Spbh, ddr.SL) = False Then Return False
            End If

            ' Cleared here and regrown with ReDim Preserve in the loop, so it holds exactly this
            ' document's lines when Gysdj_Save runs.
            Sp.Jhjg = Nothing

            For i As Integer = 0 To ddr.Rec_num

                ' Return documents are stored with negated values. For example, a return line with
                ' SL 5 and JE 50 becomes -5 and -50, so the same add and cost calls act in the
                ' opposite direction.
                Dim Ls_Cur_sl As Decimal = ddr.SL(i) * IIf(ddr.Ret_TH_Flag = True, -1, 1)
                Dim Ls_Je As Decimal = ddr.JE(i) * IIf(ddr.Ret_TH_Flag = True, -1, 1)

                ReDim Preserve Sp.Jhjg(i)
                Sp.Jhjg(i).Cpbh = ddr.Spbh(i)
                Sp.Jhjg(i).Dj = ddr.Dj(i)
                Sp.Jhjg(i).SuiLi = ddr.SuiLi(i)
                Sp.Jhjg(i).Dwlx = "供应商"
                Sp.Jhjg(i).Dwlx_Dwbh = ddr.Ret_Dwbh
                Sp.Jhjg(i).Rq_Str = ddr.Ret_Rq.ToString(OC_format_DateTime)
                Sp.Jhjg(i).Sl = Ls_Cur_sl

                Sp.Kcdtb_Arr(i).Ywlx = "采购入库单"
                Sp.Kcdtb_Arr(i).Djbh = djbh
                Sp.Kcdtb_Arr(i).Dwlx = "供应商"
                Sp.Kcdtb_Arr(i).Dwlx_dwbh = ddr.Ret_Dwbh
                Sp.Kcdtb_Arr(i).Dwlx_dwmc = Gys.Get_Gys_Mc(ddr.Ret_Dwbh)

                Sp.Kcdtb_Arr(i).Rq = ddr.Ret_Rq

                Sp.Kcdtb_Arr(i).Ck = ddr.Ret_ck
                Sp.Kcdtb_Arr(i).Cpbh = ddr.Spbh(i)
                Sp.Kcdtb_Arr(i).Sl = Ls_Cur_sl
                Sp.Kcdtb_Arr(i).Dj = ddr.Dj(i)
                Sp.Kcdtb_Arr(i).Je = Ls_Je
                ' Cost price and cost amount come straight from the purchase unit price and the
                ' signed line amount.
                Sp.Kcdtb_Arr(i).Cbdj = Sp.Kcdtb_Arr(i).Dj
                Sp.Kcdtb_Arr(i).Cbje = Sp.Kcdtb_Arr(i).Je
                Sp.Kcdtb_Arr(i).Gh = ddr.Ret_ZDR
                Sp.Kcdtb_Arr(i).Jqbh = ddr.Ret_Jqbh
                Sp.Kcdtb_Arr(i).PC = ddr.PC(i)
                Sp.Kcdtb_Arr(i).Scrq = ddr.Scrq(i)
                Sp.Kcdtb_Arr(i).Dqrq = ddr.Dqrq(i)


                '--设置产品的成本价格为：购买价格
                Sp.SP_Chg_CBJ_From_cgrkd(ddr.Spbh(i), Ls_Cur_sl, ddr.Dj(i), True)

                ''若是非退货,设置最后进货价，更新采购更新的库存表格的成本价
                If ddr.Ret_TH_Flag = False Then Sp.SP_Chg_ZhjhSjAndDj(ddr.Spbh(i), ddr.Ret_Rq, ddr.Dj(i))
                ''''将上级主管部门更新到产品表格中
                If LOA_int_cgrk_sh_update_cp_gys = 1 Then Sp.SP_Chg_Gys(ddr.Spbh(i), Gys.Get_Gys_Mc(ddr.Ret_Dwbh))

                ''=======================增加库存表格
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(i)) = False Then Return False
                ''======================记录最新生产工艺
                If ddr.Ret_TH_Flag = False And ddr.Cur_scgx(i) <> "" Then Sp.SP_Chg_Hjh(ddr.Spbh(i), ddr.Cur_scgx(i))
            Next


            ' Parallel arrays with one slot per line for the state update; quantity signs follow
            ' the same return rule as the loop above.
            Dim Ls_spbh(ddr.Rec_num) As String
            Dim Ls_sl(ddr.Rec_num) As Decimal
            Dim Ls_Dj(ddr.Rec_num) As Decimal
            Dim LS_Dqrq(ddr.Rec_num) As Date
            Dim LS_Ddbh(ddr.Rec_num) As String
            Dim Ls_Scrwd_Djbh As String = ""
            Dim Ls_Scrwd_Spbh(ddr.Rec_num) As String

            For i As Integer = 0 To ddr.Rec_num
                Ls_spbh(i) = ddr.Spbh(i)
                Ls_sl(i) = ddr.SL(i) * IIf(ddr.Ret_TH_Flag = True, -1, 1)
                Ls_Dj(i) = ddr.Dj(i)
                ' Every line takes the form's date picker value, not the document's stored date.
                LS_Dqrq(i) = DTPrq.Value
                LS_Ddbh(i) = ddr.DDbh(i)
                ' Assigned on every pass but holds a single document-level value; each per-line
                ' Scrwd product code is left empty.
                Ls_Scrwd_Djbh = ddr.Ret_Scrwd_Djbh
                Ls_Scrwd_Spbh(i) = ""
            Next

            ''将单据状态设置为已审核，同时获取入库单的采购价格,修改单据时，使用原产品的采购价格
            Mdl_金额_收款单_付款单.Ywdj_State_get_and_update("采购入库单", djbh, "sh", Ls_spbh, Ls_sl, Ls_Dj, LS_Dqrq, LS_Ddbh, Ls_Scrwd_Djbh, Ls_Scrwd_Spbh)

            ' Saves the supplier price records built in Jhjg; a False here aborts, so the caller
            ' rolls back.
            If Sp.Gysdj_Save(Sp.Jhjg, "采购入库单") = False Then Return False

            ' The ledger total is signed like the lines: a return with Ret_Hjje 200 is booked as
            ' -200 against the supplier, with cash (现金) as the settlement method.
            Dim Hjje As Decimal = ddr.Ret_Hjje * IIf(ddr.Ret_TH_Flag = True, -1, 1)
            If Mdl_金额_收款单_付款单.JEB_Add(New Mdl_金额_收款单_付款单._DJStruct_Jeb With {.Djbh = djbh, _
                                                  .Ywlx = "采购入库单", _
                                                  .Je = Hjje, _
                                                  .Bz = ddr.Ret_Djbz, _
                                                  .DwType = "供应商", _
                                                  .DwType_Dwbh = ddr.Ret_Dwbh, _
                                                  .Jqbh = ddr.Ret_Jqbh, _
                                                  .Jsfs = "现金", _
                                                  .Jsr = ddr.Ret_ZDR, _
                                                  .Rq = ddr.Ret_Rq}, True) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverses Dj_Do. It checks that stock can absorb the reversal, reverses the cost-price
    ''' changes and reports negated quantities to the state update. It then deletes this document's
    ''' stock rows and amount-ledger entry. Like Dj_Do, it needs the caller's transaction.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Mode As String)
        Try

            Dim ddr As New frmFrom_djbh_in("")

            ddr.Read_Dj(djbh, "采购入库单")


            If ddr.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If
            ''检查库存是否充足
            If Sp.SPKC_Check_FKC(ddr.Spbh, ddr.SL, ddr.Ret_ck, IIf(ddr.Ret_TH_Flag = False, True, False)) = False Then
                MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                Return False
            End If
            ReDim Sp.Kcdtb_Arr(ddr.Rec_num)
            ''检查表格中产品编号的有效性
            If Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Nothing, ddr.Spbh) = False Then Return False
            For i As Integer = 0 To ddr.Rec_num
                ' Signs mirror Dj_Do: a normal line with SL 5 gives -5 here and a return line
                ' gives +5. The cost update (called with False) therefore sees the opposite
                ' movement.
                Dim Ls_Cur_sl As Decimal = ddr.SL(i) * IIf(ddr.Ret_TH_Flag = False, -1, 1)
                Sp.SP_Chg_CBJ_From_cgrkd(ddr.Spbh(i), Ls_Cur_sl, ddr.Dj(i), False)
            Next
            Dim Ls_spbh(ddr.Rec_num) As String
            Dim Ls_sl(ddr.Rec_num) As Decimal
            Dim Ls_Dj(ddr.Rec_num) As Decimal
            Dim LS_Dqrq(ddr.Rec_num) As Date
            Dim LS_Ddbh(ddr.Rec_num) As String
            Dim Ls_Scrwd_Djbh As String = ""
            Dim Ls_Scrwd_Spbh(ddr.Rec_num) As String

            For i As Integer = 0 To ddr.Rec_num
                Ls_spbh(i) = ddr.Spbh(i)
                Ls_sl(i) = ddr.SL(i) * IIf(ddr.Ret_TH_Flag = False, -1, 1)
                Ls_Dj(i) = ddr.Dj(i)
                LS_Dqrq(i) = DTPrq.Value
                LS_Ddbh(i) = ddr.DDbh(i)
                Ls_Scrwd_Djbh = ddr.Ret_Scrwd_Djbh
                Ls_Scrwd_Spbh(i) = ""
            Next


            ' The same state update Dj_Do calls, now with the negated quantities, so it receives
            ' the reverse of what the audit reported.
            Mdl_金额_收款单_付款单.Ywdj_State_get_and_update("采购入库单", djbh, "sh", Ls_spbh, Ls_sl, Ls_Dj, LS_Dqrq, LS_Ddbh, Ls_Scrwd_Djbh, Ls_Scrwd_Spbh)

            ' Removes every stock row recorded under this document number and type and lowers
            ' stock quantity, rather than working line by line.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "采购入库单") = False Then Return False

            Dim Hjje As Decimal = ddr.Ret_Hjje * IIf(ddr.Ret_TH_Flag = False, -1, 1)
            ' The ledger entry is located by document type, number, party type and supplier code.
            If Mdl_金额_收款单_付款单.Jeb_Del("采购入库单", djbh, "供应商", ddr.Ret_Dwbh) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cancels a void, and accepts only a voided document. If the document still carries the
    ''' audited flag, its effects were reversed when it was voided, so Dj_Do re-applies them before
    ''' the void flag is cleared.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim blnTrans As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing

        Try
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            Dim DJ_IsSHFlag As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "已审核")

            ''开始事务，即开始本操作，后面只要有中断全部Roolback操作，回到操作前状态
            CNmain.BeginTransaction()
            blnTrans = True

            If DJ_IsSHFlag = True Then
                ' Checks run here (True), so un-voiding fails when stock or the purchase order no
                ' longer allows the receipt.
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If


            ''撤消作废状态
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购入库单", "作废", False) = False Then
                Return False
            End If
            ''=============历史操作
            If Dj_Operation_History_Add("采购入库单", Djbh, "撤消作废", "") = False Then
                Return False
            End If

            If blnTrans = True Then CNmain.Commit()
            blnTrans = False
            Return True

        Catch ex As Exception
            MessageBox.Show("单据撤消作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If blnTrans = True Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Audits a document after a permission check. With Check_Dj_State_Flag False, the voided and
    ''' already-audited checks are skipped. Check_FKC_Flag is forwarded to Dj_Do to turn its stock
    ''' and purchase-order checks on or off.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        ''Prompt_Sh_Select_Window_Flag 是否提示是审核，还是反审核
        ''Check_Dj_State_Flag 是否检查单据状态： TRUE 检查  FALSE 不检查 一般用于 作废操作时自动审核用
        Dim blnTrans As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing

        Try

            If OC_Check_Ygqx("采购入库单_存为正式单", True, "") = False Then Return False

            If Check_Dj_State_Flag = True Then

                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            ''开始事务，即开始本操作，后面只要有中断全部Roolback操作，回到操作前状态
            CNmain.BeginTransaction()
            blnTrans = True

            ' Effects are applied before the audited flag is set, both inside one transaction, so
            ' a failure in either leaves neither in place.
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            ''更新采购入库单的状态为：已审核
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购入库单", "已审核", True) = False Then
                Return False
            End If

            ''=============历史操作
            If Dj_Operation_History_Add("采购入库单", Djbh, "审核单据", "") = False Then
                Return False
            End If

            CNmain.Commit()
            blnTrans = False
            Return True
        Catch ex As Exception
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If blnTrans = True Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Cancels an audit. It requires the permission and a document that is not voided, is audited
    ''' and is not settled, plus optional confirmation. The prompt comes before the transaction
    ''' starts, so answering No changes nothing.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim blnTrans As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing

        Try

            If OC_Check_Ygqx("采购入库单_存为正式单", True, "") = False Then Return False

            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购入库单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("采购入库单", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以撤消审核！" + vbCrLf + vbCrLf + "您可以使用【付款单】取消结款!")
                Return False
            End If

            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If

            ''开始事务，即开始本操作，后面只要有中断全部Roolback操作，回到操作前状态
            CNmain.BeginTransaction()
            blnTrans = True

            ' Reversal runs before the audited flag is cleared, so a failed reversal rolls back
            ' with the flag still set.
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            ''更新采购单的状态为：未审核
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购入库单", "已审核", False) = False Then
                Return False
            End If

            ''=============历史操作
            If Dj_Operation_History_Add("采购入库单", Djbh, "撤消审核", "") = False Then
                Return False
            End If

            CNmain.Commit()
            blnTrans = False
            Return True

        Catch ex As Exception
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If blnTrans = True Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Wraps the single number in a one-element array for the shared Ywdj_Del, passing its three
    ''' flags as fixed values.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim ls_djbh() As String = {Djbh}
        Return Ywdj_Del(ls_djbh, "采购入库单", False, True, True)
    End Function
    ''' <summary>
    ''' Checks stock for the quantities currently entered in the grid against the warehouse text in
    ''' cmbck.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try

            ''====================== 采购入库单中 的数量相差太大,仅当单据审核/反审核时检查
            If Me.Dj_Sh_Flag = False Or Me.Dj_TH_Flag = False Then Return True

            Dim i_spbh() As String = Nothing
            Dim i_sl() As Decimal = Nothing

            Dim li_index As Long = -1
            For i As Integer = 0 To Me.DGV.Rows.Count - 1
                ''获取产品编号
                Dim Ls_Spbh As String = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("产品编号").Value.ToString)
                ''获取数量
                Dim Ls_fpgg As Decimal = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("数量").Value.ToString)

                ' Rows with no product code or a zero quantity are skipped and not collected.
                If Ls_Spbh = "" Then
                    Continue For
                End If
                If Ls_fpgg = 0 Then Continue For

                ' li_index is the last filled slot, and both arrays grow together; for example,
                ' three kept rows leave li_index 2 and arrays of length 3.
                li_index = li_index + 1
                ReDim Preserve i_spbh(li_index)
                i_spbh(li_index) = Ls_Spbh
                ReDim Preserve i_sl(li_index)
                i_sl(li_index) = Ls_fpgg
            Next
            ' With no rows kept there is nothing to check, so the grid passes.
            If li_index = -1 Then
                Return True
            End If

            ' Always passes True as the fourth argument, whereas Dj_Do passes the document's
            ' return flag.
            If Me.Sp.SPKC_Check_FKC(i_spbh, i_sl, Me.cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检查库存失败!" + vbCrLf + ex.Message)
            Return False
        End Try

    End Function
End Class
