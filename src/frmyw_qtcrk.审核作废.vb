' Approves, un-approves, un-voids and deletes stock documents whose business type is held in
' DjYwlx, keeping their stock records in step with the approval state. DJ_SH and Dj_CXZF post a
' document through Dj_Do, which reads its lines with frmFrom_djbh_in, fills Sp.Kcdtb_Arr and adds
' each line to stock. DJ_CxSH reverses this through Dj_UnDo, which checks stock and then deletes
' the document's stock records. Each public step runs posting, state change and history logging
' inside one CNmain transaction, and the Trans flag makes Finally roll back when a step returns
' False before the commit.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Partial Public Class frmyw_qtcrk
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts every line of document djbh to stock and returns True, or shows a message and returns
    ''' False. It reads the document, sizes Sp.Kcdtb_Arr to its line count and rejects unknown
    ''' product codes. When Check_FKC_Flag is set it also checks stock, then fills one record per
    ''' line and adds it. A failure part-way leaves earlier lines posted, so callers run it inside
    ''' an open CNmain transaction and roll that back on False.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Type As String, ByVal Check_FKC_Flag As Boolean)
        Try
            Dim Frm_From_djbh_In As frmFrom_djbh_in = New frmFrom_djbh_in("")
            Frm_From_djbh_In.Read_Dj(djbh, DjYwlx)
            ' Rec_num is the highest line index read, so -1 means the document was not found.
            If Frm_From_djbh_In.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "，操作失败！")
                Return False
            End If
            ' ReDim takes the upper bound, so Rec_num = 2 gives three slots, indices 0 to 2, one
            ' per document line.
            ReDim Sp.Kcdtb_Arr(Frm_From_djbh_In.Rec_num)
            If Check_Dgv_Cpbh_Exist(Nothing, Frm_From_djbh_In.Spbh) = False Then Return False
            ' The last argument is True only for an issue (其它出库), where approving takes stock out.
            ' Dj_UnDo passes the opposite case, a receipt, when reversing.
            If Check_FKC_Flag = True Then
                If Sp.SPKC_Check_FKC(Frm_From_djbh_In.Spbh, Frm_From_djbh_In.sl, Frm_From_djbh_In.Ret_ck, DjYwlx = "其它出库") = False Then MessageBox.Show("单据:" & djbh & ",【" & Work_Type & "】，操作失败！") : Return False
            End If
            For i As Integer = 0 To Frm_From_djbh_In.Rec_num
                ' An issue stores a negative quantity and amount, and a receipt a positive one;
                ' e.g. issuing 5 gives Sl = -5.
                Dim Sl As Decimal = Frm_From_djbh_In.sl(i) * IIf(DjYwlx = "其它出库", -1, 1)
                Dim Je As Decimal = Frm_From_djbh_In.Je(i) * IIf(DjYwlx = "其它出库", -1, 1)
                Sp.Kcdtb_Arr(i).Ywlx = DjYwlx
                Sp.Kcdtb_Arr(i).Djbh = djbh
                Sp.Kcdtb_Arr(i).Dwlx = ""
                Sp.Kcdtb_Arr(i).Dwlx_dwbh = ""
                Sp.Kcdtb_Arr(i).Dwlx_dwmc = ""
                Sp.Kcdtb_Arr(i).Rq = Frm_From_djbh_In.Ret_Rq
                Sp.Kcdtb_Arr(i).Ck = Frm_From_djbh_In.Ret_ck
                Sp.Kcdtb_Arr(i).Cpbh = Frm_From_djbh_In.Spbh(i)
                Sp.Kcdtb_Arr(i).Sl = Sl
                Sp.Kcdtb_Arr(i).Dj = Frm_From_djbh_In.Dj(i)
                Sp.Kcdtb_Arr(i).Je = Je
                ' Cost price is the unsigned document price, while cost amount takes the signed
                ' amount: issuing 5 at 10 with an amount of 50 gives Cbdj = 10 and Cbje = -50.
                Sp.Kcdtb_Arr(i).Cbdj = Sp.Kcdtb_Arr(i).Dj
                Sp.Kcdtb_Arr(i).Cbje = Sp.Kcdtb_Arr(i).Je
                Sp.Kcdtb_Arr(i).Gh = Frm_From_djbh_In.Ret_ZDR
                Sp.Kcdtb_Arr(i).Jqbh = Frm_From_djbh_In.Ret_Jqbh
                Sp.Kcdtb_Arr(i).PC = Frm_From_djbh_In.PC(i)
                ' Stops at the first line that fails to post and returns False; lines posted
                ' before it stay until the caller rolls back.
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(i)) = False Then Return False
            Next
            Return True
        Catch myerr As System.Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & myerr.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverses the stock posting of document djbh. It reads the document, checks stock for the
    ''' reversal and verifies product codes, then deletes all stock records of djbh and DjYwlx in
    ''' one call. The document lines serve only the checks; Sp.Kcdtb_Arr is sized here but not
    ''' filled.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Type As String)
        Try
            Dim Frm_From_djbh_In As frmFrom_djbh_in = New frmFrom_djbh_in("")
            Frm_From_djbh_In.Read_Dj(djbh, DjYwlx)
            If Frm_From_djbh_In.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If
            ' Reversing a receipt (其它入库) takes its quantities back out of stock, so the last
            ' argument is True for receipts, the mirror of Dj_Do.
            If Sp.SPKC_Check_FKC(Frm_From_djbh_In.Spbh, Frm_From_djbh_In.sl, Frm_From_djbh_In.Ret_ck, DjYwlx = "其它入库") = False Then MessageBox.Show("单据:" & djbh & ",【" & Work_Type & "】，操作失败！") : Return False
            ReDim Sp.Kcdtb_Arr(Frm_From_djbh_In.Rec_num)
            If Check_Dgv_Cpbh_Exist(Nothing, Frm_From_djbh_In.Spbh) = False Then Return False
            If Sp.kcdtb_del_And_DecKcSL(djbh, DjYwlx) = False Then Return False
            Return True
        Catch myerr As System.Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & myerr.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears the void flag of a voided document. When the document is also approved, its stock is
    ''' first posted again through Dj_Do with the stock check on. Re-posting, flag change and
    ''' history commit in one transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Trans As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, DjYwlx, "作废") = False Then MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！") : Return False
            Dim Is_Check As Boolean = Ywdj_Read_State(Djbh, DjYwlx, "已审核")
            CNmain.BeginTransaction()
            Trans = True
            If Is_Check = True Then
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, DjYwlx, "作废", False) = False Then Return False
            If Dj_Operation_History_Add(DjYwlx, Djbh, "撤消作废", "") = False Then Return False
            If Trans = True Then CNmain.Commit()
            ' Clearing Trans after the commit stops Finally from rolling back. Every Return False
            ' above leaves it True, so Finally rolls that work back.
            Trans = False
            Return True
        Catch myerr As System.Exception
            If Trans = True Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & myerr.Message)
            Return False
        Finally
            If Trans = True Then CNmain.Rollback()
            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Approves a document. It needs the DjYwlx &amp; "_存为正式单" permission and optionally checks
    ''' that the document is neither void nor already approved. Stock posting, approval flag and
    ''' history then run in one transaction. Check_Dj_State_Flag = False lets a caller that already
    ''' knows the state skip the two reads.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Trans As Boolean = False
        Try
            If OC_Check_Ygqx(DjYwlx & "_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag = True Then
                If Ywdj_Read_State(Djbh, DjYwlx, "作废") = True Then MessageBox.Show("单据已被作废，不可以审核！") : Return False
                If Ywdj_Read_State(Djbh, DjYwlx, "已审核") = True Then MessageBox.Show("单据已经是审核状态，不可以再次审核！") : Return False
            End If
            CNmain.BeginTransaction()
            Trans = True
            ' Posting comes first, so a stock failure stops the approval flag from being set in
            ' the same transaction.
            If Dj_Do(Djbh, "审核", Check_FKC_Flag) = False Then Return False
            If Ywdj_Set_State(Djbh, DjYwlx, "已审核", True) = False Then Return False
            If Dj_Operation_History_Add(DjYwlx, Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            Trans = False
            Return True
        Catch myerr As System.Exception
            If Trans = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & myerr.Message)
            Return False
        Finally
            If Trans = True Then CNmain.Rollback()
            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Withdraws approval. It needs the same permission and refuses void or unapproved documents.
    ''' When Prompt_Flag is True it asks for confirmation before any transaction opens, so answering
    ''' No changes nothing.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Trans As Boolean = False
        Try
            If OC_Check_Ygqx(DjYwlx & "_存为正式单", True, "") = False Then Return False
            If Ywdj_Read_State(Djbh, DjYwlx, "作废") = True Then MessageBox.Show("单据已被作废，不可以撤消审核！") : Return False
            If Ywdj_Read_State(Djbh, DjYwlx, "已审核") = False Then MessageBox.Show("单据已经是待审核状态，不可以撤消审核！") : Return False
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If
            CNmain.BeginTransaction()
            Trans = True
            ' Stock records are removed before the approval flag is cleared, and both roll back
            ' together if either fails.
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, DjYwlx, "已审核", False) = False Then Return False
            If Dj_Operation_History_Add(DjYwlx, Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            Trans = False
            Return True
        Catch myerr As System.Exception
            If Trans = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & myerr.Message)
            Return False
        Finally
            If Trans = True Then CNmain.Rollback()
            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Function
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim djbhs(0) As String
        djbhs(0) = Djbh
        Return Ywdj_Del(djbhs, DjYwlx, False, True, True)
    End Function
    ''' <summary>
    ''' Returns False when the grid's quantities exceed stock in warehouse cmbck.Text, and True
    ''' otherwise. Rows with no product code or zero quantity are skipped and the rest fill two
    ''' parallel arrays, so rows (A,3), (blank,2), (B,0), (C,1) give codes {A, C} and quantities {3,
    ''' 1}.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try
            ' Stock is checked only when approving an issue, which takes products out.
            If Dj_Sh_Flag = True And DjYwlx = "其它出库" Then
                Dim spbh_arr() As String = Nothing
                Dim sl_arr() As Decimal = Nothing
                ' Index is the last filled slot of both arrays. It stays -1 when every row is
                ' skipped, and then no stock check is made.
                Dim Index As Long = -1
                For i As Integer = 0 To Me.DGV.Rows.Count - 1
                    Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString())
                    Dim Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
                    If Cpbh = "" Then Continue For
                    If Sl = 0 Then Continue For
                    Index += 1
                    ReDim Preserve spbh_arr(Index)
                    spbh_arr(Index) = Cpbh
                    ReDim Preserve sl_arr(Index)
                    sl_arr(Index) = Sl
                Next
                If Index = -1 Then Return True
                If Sp.SPKC_Check_FKC(spbh_arr, sl_arr, cmbck.Text, True) = False Then MessageBox.Show("库存不足,不能通过审核!") : Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检查库存失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Class
