' Audits, reverses the audit of, un-voids and deletes 外加工出库单 documents, and checks grid stock
' before an audit. DJ_SH, DJ_CxSH and Dj_CXZF check permission and document state, open a
' transaction on CNmain, then call Dj_Do or Dj_UnDo, set the state flag and add an
' operation-history entry before committing. Dj_Do and Dj_UnDo only report False or throw, so they
' rely on the caller's open transaction to undo partial writes. Any early Return False leaves
' trans_bz True, which makes the Finally block roll the whole transaction back.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Mdl_数据库相关
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the document's lines, checks that the product codes exist and optionally checks stock,
    ''' then builds one Sp.Kcdtb_Arr entry per line and passes it to Sp.kcdtb_add_And_AddKcSL.
    ''' Returns False after showing a message, never throws.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Mode As String, ByVal Check_FKC_Flag As Boolean)
        Try

            Dim Frm_Td_djbh As New frmFrom_djbh_in("")
            Frm_Td_djbh.Read_Dj(djbh, "外加工出库单")
            ' Rec_num is the last line index, so -1 means no lines were read. The message says
            ' 审核失败 whatever Work_Mode is.
            If Frm_Td_djbh.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Dj_Do = False
                Exit Function
            End If

            ' Sized so indices run 0..Rec_num; for example Rec_num 2 gives three entries.
            ReDim Sp.Kcdtb_Arr(Frm_Td_djbh.Rec_num)

            If Check_Dgv_Cpbh_Exist(Nothing, Frm_Td_djbh.Spbh) = False Then
                Dj_Do = False
                Exit Function
            End If

            '检查库存
            If Check_FKC_Flag Then
                ' The last argument is True when Ret_TH_Flag is False and False when it is True.
                If Sp.SPKC_Check_FKC(Frm_Td_djbh.Spbh, Frm_Td_djbh.SL, Frm_Td_djbh.Ret_ck, IIf(Frm_Td_djbh.Ret_TH_Flag = False, True, False)) = False Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Dj_Do = False
                    Exit Function
                End If
            End If

            For I As Integer = 0 To Frm_Td_djbh.Rec_num
                ' Quantity and amount are negated unless Ret_TH_Flag is set: a line of SL 5, JE
                ' 100 is written as -5 and -100, or as 5 and 100 when Ret_TH_Flag is True.
                Dim TdSL As Decimal = Frm_Td_djbh.SL(I) * IIf(Frm_Td_djbh.Ret_TH_Flag = False, -1, 1)
                Dim Tdje As Decimal = Frm_Td_djbh.JE(I) * IIf(Frm_Td_djbh.Ret_TH_Flag = False, -1, 1)
                Sp.Kcdtb_Arr(I).Ywlx = "外加工出库单"
                Sp.Kcdtb_Arr(I).Djbh = djbh
                Sp.Kcdtb_Arr(I).Dwlx = "供应商"
                Sp.Kcdtb_Arr(I).Dwlx_dwbh = Frm_Td_djbh.Ret_Dwbh
                Sp.Kcdtb_Arr(I).Dwlx_dwmc = Gys.Get_Gys_Mc(Frm_Td_djbh.Ret_Dwbh)
                Sp.Kcdtb_Arr(I).Rq = Frm_Td_djbh.Ret_Rq
                Sp.Kcdtb_Arr(I).Ck = Frm_Td_djbh.Ret_ck
                Sp.Kcdtb_Arr(I).Cpbh = Frm_Td_djbh.Spbh(I)
                Sp.Kcdtb_Arr(I).Sl = TdSL
                Sp.Kcdtb_Arr(I).Dj = Frm_Td_djbh.Dj(I)
                Sp.Kcdtb_Arr(I).Je = Tdje
                ' Cost fields copy the unit price and the already signed amount, so Cbje carries
                ' the same sign as Je.
                Sp.Kcdtb_Arr(I).Cbdj = Sp.Kcdtb_Arr(I).Dj
                Sp.Kcdtb_Arr(I).Cbje = Sp.Kcdtb_Arr(I).Je
                Sp.Kcdtb_Arr(I).Gh = Frm_Td_djbh.Ret_ZDR
                Sp.Kcdtb_Arr(I).Jqbh = Frm_Td_djbh.Ret_Jqbh
                Sp.Kcdtb_Arr(I).PC = Frm_Td_djbh.PC(I)

                ' The first failing line stops the loop; rows already written stay until the
                ' caller rolls back.
                If Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(I)) = False Then
                    Dj_Do = False
                    Exit Function
                End If

            Next

            Dj_Do = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Dj_Do = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Reverses Dj_Do: rereads the document, checks stock, deletes its stock rows by number and
    ''' type, then deletes its amount-table records for the supplier.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Mode As String)
        Try
            Dim Frm_Td_djbh As New frmFrom_djbh_in("")
            Frm_Td_djbh.Read_Dj(djbh, "外加工出库单")
            If Frm_Td_djbh.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Dj_UnDo = False
                Exit Function
            End If

            ' Unlike Dj_Do, this check always runs, and its last argument is the opposite of
            ' Dj_Do's: True only when Ret_TH_Flag is set.
            If Sp.SPKC_Check_FKC(Frm_Td_djbh.Spbh, Frm_Td_djbh.SL, Frm_Td_djbh.Ret_ck, IIf(Frm_Td_djbh.Ret_TH_Flag, True, False)) = False Then
                MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                Dj_UnDo = False
                Exit Function
            End If

            '删除库存
            ReDim Sp.Kcdtb_Arr(Frm_Td_djbh.Rec_num)
            If Check_Dgv_Cpbh_Exist(Nothing, Frm_Td_djbh.Spbh) = False Then Dj_UnDo = False : Exit Function

            ' Deletes by document number and type as a whole rather than line by line.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "外加工出库单") = False Then Dj_UnDo = False : Exit Function

            '删除金额表相关记录
            If MyDJ.Mdl_金额_收款单_付款单.Jeb_Del("外加工出库单", djbh, "供应商", Frm_Td_djbh.Ret_Dwbh) = False Then
                Dj_UnDo = False
                Exit Function
            End If

            Dj_UnDo = True : Exit Function
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Dj_UnDo = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Clears the 作废 flag. Stock is replayed through Dj_Do only when the document is also 已审核,
    ''' since an unaudited document wrote no stock rows.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Drd As System.Data.OleDb.OleDbDataReader = Nothing
        Dim trans_bz As Boolean = False
        Try
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            ' Read before the transaction opens; it decides whether stock must be rewritten.
            Dim Ywdj_Zt_Flag As Boolean = MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "已审核")

            CNmain.BeginTransaction() : trans_bz = True


            '恢复库存
            If Ywdj_Zt_Flag Then
                ' Passes True so stock is always checked when restoring, regardless of any caller
                ' setting.
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工出库单", "作废", False) = False Then Return False
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("外加工出库单", Djbh, "撤消作废", "") = False Then Return False


            ' trans_bz is cleared after the commit so Finally does not roll back a committed
            ' transaction.
            If trans_bz Then CNmain.Commit()
            trans_bz = False

            Return True

        Catch ex As Exception
            ' Covers exceptions; plain Return False paths are rolled back by Finally instead.
            If trans_bz Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)

            Return False
        Finally
            If trans_bz Then CNmain.Rollback()
            If IsNothing(Drd) = False Then Drd.Close()

        End Try
    End Function
    ''' <summary>
    ''' Audits one document: permission, optional state checks, then Dj_Do, the 已审核 flag and a
    ''' history entry in one transaction.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim Drd As System.Data.OleDb.OleDbDataReader = Nothing
        Dim trans_bz As Boolean = False
        Try
            ' Runs before any state read, so a user without the permission gets False with no
            ' database change.
            If OC_Check_Ygqx("外加工出库单_存为正式单", True, "") = False Then Return False

            ' With Check_Dj_State_Flag False, both the voided and already-audited checks are
            ' skipped and the document goes straight to the transaction.
            If Check_Dj_State_Flag Then
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction() : trans_bz = True

            '扣减库存
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工出库单", "已审核", True) = False Then Return False
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("外加工出库单", Djbh, "审核单据", "") = False Then Return False

            ' Commit and clearing trans_bz happen together so the Finally rollback is skipped only
            ' on success.
            CNmain.Commit() : trans_bz = False

            Return True
        Catch ex As Exception
            If trans_bz Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)

            Return False
        Finally
            If trans_bz Then CNmain.Rollback()
            If IsNothing(Drd) = False Then Drd.Close()

        End Try
    End Function
    ''' <summary>
    ''' Reverses an audit. Voided or unaudited documents are refused, and with Prompt_Flag True a No
    ''' answer returns False before any transaction opens.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Drd As System.Data.OleDb.OleDbDataReader = Nothing
        Dim trans_bz As Boolean = False
        Try

            If OC_Check_Ygqx("外加工出库单_存为正式单", True, "") = False Then Return False

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工出库单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction() : trans_bz = True

            '扣减库存
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            ' Clears 已审核 only after Dj_UnDo has removed the stock and amount records.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工出库单", "已审核", False) = False Then Return False
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("外加工出库单", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit() : trans_bz = False

            Return True
        Catch ex As Exception
            If trans_bz Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)

            Return False
        Finally
            If trans_bz Then CNmain.Rollback()
            If IsNothing(Drd) = False Then Drd.Close()

        End Try
    End Function

    ''' <summary>
    ''' Wraps the single number in a one-element array for Ywdj_Del.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim Djbh_arr(0) As String : Djbh_arr(0) = Djbh
        Return MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(Djbh_arr, "外加工出库单", False, True, True)
    End Function

    ''' <summary>
    ''' Checks grid stock before an audit. Returns True without checking unless Dj_Sh_Flag is True
    ''' and Dj_TH_Flag is False.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Try

            If Dj_Sh_Flag = False Or Dj_TH_Flag = True Then Return True

            Dim spbh_arr() As String = Nothing
            Dim Djsl_arr() As Decimal = Nothing

            Dim Ary_num As Long = -1

            For I As Integer = 0 To DGV.Rows.Count - 1
                ' Cell values go through OC_DbFiledVal_Ret_* before comparison, so blanks are
                ' tested as "" and 0.
                Dim Spbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells.Item("产品编号").Value.ToString)
                Dim SL As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells.Item("数量").Value.ToString)

                If Spbh = "" Then
                    GoTo Y
                End If
                If SL = 0 Then GoTo Y

                ' The two arrays grow together, so index N in each belongs to the same row; with
                ' three rows where one is blank, both end with two entries.
                Ary_num += 1 : ReDim Preserve spbh_arr(Ary_num) : spbh_arr(Ary_num) = Spbh
                ReDim Preserve Djsl_arr(Ary_num) : Djsl_arr(Ary_num) = SL
Y:
            Next

            ' If every row was skipped, there is nothing to check and the audit may proceed.
            If Ary_num = -1 Then Return True

            ' Uses the warehouse shown in cmbck and True as the last argument, matching Dj_Do for
            ' a document without Ret_TH_Flag.
            If Sp.SPKC_Check_FKC(spbh_arr, Djsl_arr, cmbck.Text, True) = False Then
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
