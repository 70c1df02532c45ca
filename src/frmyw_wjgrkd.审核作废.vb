' Handles approving, un-approving, un-voiding and deleting an outsourced-processing receipt
' (外加工入库单) on this form. DJ_SH and Dj_CXZF open a transaction on CNmain, call Dj_Do to post the
' document, then set its state flag and add an operation-history entry. DJ_CxSH follows the same
' pattern with Dj_UnDo. Dj_Do and Dj_UnDo never begin, commit or roll back themselves, so any
' False they return is rolled back by the caller's Finally block. Both fill the shared
' Sp.Kcdtb_Arr buffer, and Dj_Do also fills Sp.Jhjg.
Imports System.Data.OleDb
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 单据审核/反审核操作
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Mode As String, ByVal Check_FKC_Flag As Boolean)
        Try
            ' The document is loaded through a helper form, where Rec_num is the last row index
            ' and -1 means the document was not found.
            Dim frm = New frmfrom_djbh_in("")
            frm.read_dj(djbh, "外加工入库单")
            If frm.Rec_num = -1 Then MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！") : Return False
            If Check_FKC_Flag Then
                ' The stock check runs only when the caller asks for it. It passes the document's
                ' return flag, so returns are checked the other way round from normal receipts.
                If Sp.SPKC_Check_FKC(frm.Spbh, frm.SL, frm.Ret_ck, IIf(frm.Ret_TH_Flag, True, False)) = False Then MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！") : Return False
            End If

            ' VB ReDim takes an upper bound, so this creates Rec_num+1 stock-row slots, one for
            ' each document row.
            ReDim Sp.Kcdtb_Arr(frm.Rec_num)
            If Check_Dgv_Cpbh_Exist(Nothing, frm.Spbh) = False Then Return False
            ' Clearing Jhjg lets the ReDim Preserve inside the loop rebuild it from index 0 on
            ' every call, so no rows from an earlier document remain.
            Sp.Jhjg = Nothing
            For I As Integer = 0 To frm.Rec_num
                ' Return documents post negative quantities and amounts. For example, SL 5 on a
                ' return gives -5.
                Dim Lngsl As Decimal = frm.SL(I) * IIf(frm.Ret_TH_Flag, -1, 1)
                Dim Lngje As Decimal = frm.JE(I) * IIf(frm.Ret_TH_Flag, -1, 1)
                Dim ExistCpFlag As Boolean = Sp.check_Spbh_already_wjgrk(frm.Spbh(I))

                ReDim Preserve Sp.Jhjg(I)
                Sp.Jhjg(I).Cpbh = frm.Spbh(I)
                Sp.Jhjg(I).Dj = frm.Dj(I)
                Sp.Jhjg(I).Dwlx = "供应商"
                Sp.Jhjg(I).Dwlx_Dwbh = frm.Ret_Dwbh
                Sp.Jhjg(I).Rq_Str = frm.Ret_Rq.ToString(OC_format_DateTime)
                Sp.Jhjg(I).Sl = Lngsl

                Sp.Kcdtb_Arr(I).Ywlx = "外加工入库单"
                Sp.Kcdtb_Arr(I).Djbh = djbh
                Sp.Kcdtb_Arr(I).Dwlx = "供应商"
                Sp.Kcdtb_Arr(I).Dwlx_dwbh = frm.Ret_Dwbh
                Sp.Kcdtb_Arr(I).Dwlx_dwmc = Gys.Get_Gys_Mc(frm.Ret_Dwbh)
                Sp.Kcdtb_Arr(I).Rq = frm.Ret_Rq
                Sp.Kcdtb_Arr(I).Ck = frm.Ret_ck
                Sp.Kcdtb_Arr(I).Cpbh = frm.Spbh(I)
                Sp.Kcdtb_Arr(I).Sl = Lngsl
                Sp.Kcdtb_Arr(I).Dj = frm.Dj(I)
                Sp.Kcdtb_Arr(I).Je = Lngje
                ' When the product check returns True, the cost price is CbDj alone. Otherwise the
                ' unit price is added: Dj 3 plus CbDj 2 gives Cbdj 5, and with Lngsl 10 the Cbje
                ' is 50.
                If ExistCpFlag Then
                    Sp.Kcdtb_Arr(I).Cbdj = frm.CbDj(I)
                Else
                    Sp.Kcdtb_Arr(I).Cbdj = frm.Dj(I) + frm.CbDj(I)
                End If
                Sp.Kcdtb_Arr(I).Cbje = Sp.Kcdtb_Arr(I).Cbdj * Lngsl
                Sp.Kcdtb_Arr(I).Gh = frm.Ret_ZDR
                Sp.Kcdtb_Arr(I).Jqbh = frm.Ret_Jqbh
                Sp.Kcdtb_Arr(I).PC = frm.PC(I)
                Sp.Kcdtb_Arr(I).Scrq = frm.Scrq(I)
                Sp.Kcdtb_Arr(I).Dqrq = frm.Dqrq(I)

                ' The product cost price is updated from this row before the stock row is added. A
                ' failed add aborts the whole document.
                Sp.SP_Chg_CBJ_From_cgrkd(frm.Spbh(I), Lngsl, Sp.Kcdtb_Arr(I).Cbdj, False)
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(I)) = False Then Return False
            Next

            ' Supplier price rows are saved once, after every row has been built.
            If Sp.Gysdj_Save(Sp.Jhjg, "外加工入库单") = False Then Return False
            ' The document total takes the same sign as the rows, so a return records a negative
            ' amount for the supplier.
            Dim WlDj_Je As Decimal = frm.Ret_Hjje * IIf(frm.Ret_TH_Flag, -1, 1)
            If MyDJ.Mdl_金额_收款单_付款单.JEB_Add(New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb With {.Djbh = djbh, .DwType = "供应商", .DwType_Dwbh = frm.Ret_Dwbh, .Je = WlDj_Je, .Jqbh = frm.Ret_Jqbh,
                                                   .Jsfs = "现金", .Jsr = frm.Ret_ZDR, .Rq = frm.Ret_Rq, .Ywlx = "外加工入库单", .Bz = frm.Ret_Djbz}, True) = False Then Return False
            Return True
        Catch ex As Exception
            ' Errors are reported here and come back as False, which the caller turns into a
            ' rollback.
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 单据UnDo操作
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Mode As String)
        Try
            Dim frm = New frmfrom_djbh_in("")
            frm.read_dj(djbh, "外加工入库单")
            If frm.Rec_num = -1 Then MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！") : Return False
            ' Reversal checks stock with the flag opposite to Dj_Do, because undoing a receipt
            ' takes stock out.
            If Sp.SPKC_Check_FKC(frm.Spbh, frm.SL, frm.Ret_ck, IIf(frm.Ret_TH_Flag = False, True, False)) = False Then MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！") : Return False

            ReDim Sp.Kcdtb_Arr(frm.Rec_num)
            If Check_Dgv_Cpbh_Exist(Nothing, frm.Spbh) = False Then Return False
            For I As Integer = 0 To frm.Rec_num
                ' The sign is the reverse of Dj_Do's: normal receipts become negative and returns
                ' become positive.
                Dim Lngsl As Decimal = frm.SL(I) * IIf(frm.Ret_TH_Flag = False, -1, 1)

                ' Cost is always recomputed with CbDj + Dj here, without Dj_Do's product-check
                ' branch.
                Sp.SP_Chg_CBJ_From_cgrkd(frm.Spbh(I), Lngsl, frm.CbDj(I) + frm.Dj(I), False)
            Next

            ' Stock rows are removed by document number and type, and stock quantities are reduced
            ' in the same call.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "外加工入库单") = False Then Return False
            ' The supplier amount record that Dj_Do added is deleted.
            If Mdl_金额_收款单_付款单.Jeb_Del("外加工入库单", djbh, "供应商", frm.Ret_Dwbh) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 外加工入库单撤消作废操作
    ''' </summary>
    Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim DR As OleDbDataReader = Nothing
        Dim BeginTran_flag As Boolean = False
        Try
            ' Only a voided document can be un-voided.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "作废") = False Then MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！") : Return False

            ' The approval state is read before the transaction starts. If the document was
            ' approved, it is posted again through Dj_Do with the stock check on.
            Dim IsSh_Flag As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "已审核")
            CNmain.BeginTransaction()
            BeginTran_flag = True
            If IsSh_Flag Then If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工入库单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("外加工入库单", Djbh, "撤消作废", "") = False Then Return False
            ' The flag is cleared after Commit so the Finally block does not roll back a committed
            ' transaction.
            If BeginTran_flag Then CNmain.Commit()
            BeginTran_flag = False
            Return True
        Catch ex As Exception
            If BeginTran_flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Every early Return False inside the transaction leaves the flag set, so the work is
            ' rolled back here.
            If BeginTran_flag Then CNmain.Rollback()
            If IsNothing(DR) = False Then DR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Approves a document. Check_Dj_State_Flag lets callers skip the void and already-approved
    ''' checks, and Check_FKC_Flag is passed through to Dj_Do's stock check.
    ''' </summary>
    Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim DR As OleDbDataReader = Nothing
        Dim BeginTran_flag As Boolean = False
        Try
            ' The user needs the permission for saving this document type as final. Without it
            ' nothing runs.
            If OC_Check_Ygqx("外加工入库单_存为正式单", True, "") = False Then Return False

            If Check_Dj_State_Flag Then
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "作废") Then MessageBox.Show("单据已被作废，不可以审核！") : Return False
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "已审核") Then MessageBox.Show("单据已经是审核状态，不可以再次审核！") : Return False
            End If

            ' Posting, setting the state and writing history share one transaction, so a failure
            ' in any of them undoes all three.
            CNmain.BeginTransaction()
            BeginTran_flag = True
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工入库单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("外加工入库单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            BeginTran_flag = False
            Return True
        Catch ex As Exception
            If BeginTran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If BeginTran_flag Then CNmain.Rollback()
            If IsNothing(DR) = False Then DR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reverses an approval. Prompt_Flag controls whether the user must confirm first.
    ''' </summary>
    Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim DR As OleDbDataReader = Nothing
        Dim BeginTran_flag As Boolean = False
        Try
            If OC_Check_Ygqx("外加工入库单_存为正式单", True, "") = False Then Return False

            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "作废") Then MessageBox.Show("单据已被作废，不可以撤消审核！") : Return False
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工入库单", "已审核") = False Then MessageBox.Show("单据已经是待审核状态，不可以撤消审核！") : Return False
            ' A document that has already been settled against payments is refused. The user is
            ' directed to the payment document to undo the settlement.
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("外加工入库单", Djbh) Then MessageBox.Show("单据已结款，不可以撤消审核！" & vbCrLf & vbCrLf & "您可以使用【付款单】取消结款!") : Return False
            If Prompt_Flag Then If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False

            ' The same transaction pattern as DJ_SH is used, but with Dj_UnDo and the approved
            ' flag set to False.
            CNmain.BeginTransaction()
            BeginTran_flag = True
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工入库单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("外加工入库单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            BeginTran_flag = False
            Return True
        Catch ex As Exception
            If BeginTran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If BeginTran_flag Then CNmain.Rollback()
            If IsNothing(DR) = False Then DR.Close()
        End Try
    End Function
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' The single number is wrapped in a one-element array because Ywdj_Del takes a list of
        ' documents.
        Dim djbhs(0) As String
        djbhs(0) = Djbh
        Return Ywdj_Del(djbhs, "外加工入库单", False, True, True)
    End Function
    ''' <summary>
    ''' Checks stock for the grid rows before approval. Returns True when no check is needed or the
    ''' stock suffices.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try
            ' The check applies only when both the approve flag and the return flag are set. In
            ' every other case it passes straight away.
            If (Dj_Sh_Flag And Dj_TH_Flag) = False Then Return True
            Dim Spbh() As String = Nothing
            Dim SL() As Decimal = Nothing
            Dim SL_Num As Long = -1
            ' Rows with an empty product code or zero quantity are skipped. The remaining rows
            ' fill parallel code and quantity arrays that grow one slot at a time.
            For i As Integer = 0 To DGV.Rows.Count - 1
                Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                Dim Cpsl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)

                If Cpbh = "" Then Continue For
                If Cpsl = 0 Then Continue For

                SL_Num += 1
                ReDim Preserve Spbh(SL_Num)
                ReDim Preserve SL(SL_Num)
                Spbh(SL_Num) = Cpbh
                SL(SL_Num) = Cpsl
            Next

            ' When no row qualifies, SL_Num stays at -1 and there is nothing to check.
            If SL_Num = -1 Then Return True
            ' Stock is checked in the warehouse currently shown in the warehouse combo box, not
            ' the one stored on the document.
            If Sp.SPKC_Check_FKC(Spbh, SL, Me.cmbck.Text, True) = False Then MessageBox.Show("库存不足,不能通过审核!") : Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("检查库存失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Class
