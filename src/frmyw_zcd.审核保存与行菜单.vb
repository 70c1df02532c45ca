' Approves, un-approves, deletes and saves transfer vouchers (转仓单), and runs the row menu of the
' transfer grid DGV. Save_dj gathers the header and grid rows and writes them with Ywdj_Add in one
' transaction on CNmain. When editing, it first deletes the rows stored under Sou_djbh. After
' committing, a formal voucher goes to DJ_SH, which opens its own transaction and posts the stock
' movements through Dj_Do. DJ_CxSH reverses them through Dj_UnDo. Re_Cmp_RowVal keeps each row's
' subtotals current, and Re_Cmp_HjVal fills the total labels that Save_dj copies into the header.
' Sou_djbh, Sou_Dj_Sh_Flag, Dj_Sh_Flag and Dj_ZF_Flag are form state shared with the rest of the
' class.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_zcd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Books the transfer: every line leaves the out warehouse (仓库) and enters the in warehouse
    ''' (转入仓库) at the same cost, as two stock movements under the voucher's number.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, Optional ByVal Work_Mode As String = "单据审核", Optional ByVal Check_FKC_Flag As Boolean = True)
        ' The reader holds the stored voucher's lines in parallel arrays. Rec_num is the last
        ' index, and -1 means the voucher was not found.
        Dim Dd_child_Ck As frmFrom_djbh_in
        Try
            Dd_child_Ck = New frmFrom_djbh_in("")
            Dd_child_Ck.Read_Dj(djbh, "转仓单")
            If Dd_child_Ck.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            ' The in warehouse is kept only in the header table, so it is read separately.
            ' Doubling the single quotes keeps the number intact inside the SQL literal.
            Dim In_Ck As String = OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 转入仓库 from 业务单据 where 业务类型='转仓单' and 单据编号='" & djbh.Replace("'", "''") & "'"))
            If In_Ck = "" Then
                MessageBox.Show("单据:" & djbh & " 没有转入仓库，【" & Work_Mode & "】操作失败！")
                Return False
            End If

            ' Checks that the out warehouse holds the quantities. Save_dj passes False here,
            ' because Check_DGV_spkc already ran the same check on the grid before saving.
            If Check_FKC_Flag Then
                If Not Sp.SPKC_Check_FKC(Dd_child_Ck.Spbh, Dd_child_Ck.SL, Dd_child_Ck.Ret_ck, True) Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If

            ' Every product code on the voucher must still exist before any stock is moved.
            If Not Check_Dgv_Cpbh_Exist(Nothing, Dd_child_Ck.Spbh) Then Return False

            ' Two movements per line: index 2j leaves the out warehouse, 2j+1 enters the in one.
            ReDim Sp.Kcdtb_Arr(Dd_child_Ck.Rec_num * 2 + 1)
            For j As Integer = 0 To Dd_child_Ck.Rec_num
                For k As Integer = 0 To 1
                    Dim n As Integer = j * 2 + k
                    ' The out movement has sign -1 and the in movement +1. Example: a line of
                    ' quantity 10 and amount 50 becomes -10/-50 in the out warehouse and +10/+50
                    ' in the in warehouse.
                    Dim Sign As Integer = IIf(k = 0, -1, 1)
                    Sp.Kcdtb_Arr(n).Ywlx = "转仓单"
                    Sp.Kcdtb_Arr(n).Djbh = djbh
                    Sp.Kcdtb_Arr(n).Dwlx = ""
                    Sp.Kcdtb_Arr(n).Dwlx_dwbh = ""
                    Sp.Kcdtb_Arr(n).Dwlx_dwmc = ""
                    Sp.Kcdtb_Arr(n).Rq = Dd_child_Ck.Ret_Rq
                    Sp.Kcdtb_Arr(n).Ck = IIf(k = 0, Dd_child_Ck.Ret_ck, In_Ck)
                    Sp.Kcdtb_Arr(n).Cpbh = Dd_child_Ck.Spbh(j)
                    Sp.Kcdtb_Arr(n).Sl = Dd_child_Ck.SL(j) * Sign
                    Sp.Kcdtb_Arr(n).Dj = Dd_child_Ck.Dj(j)
                    Sp.Kcdtb_Arr(n).Je = Dd_child_Ck.JE(j) * Sign
                    ' Cost is set equal to the voucher price, so the goods arrive at the same cost
                    ' at which they left.
                    Sp.Kcdtb_Arr(n).Cbdj = Sp.Kcdtb_Arr(n).Dj
                    Sp.Kcdtb_Arr(n).Cbje = Sp.Kcdtb_Arr(n).Je
                    Sp.Kcdtb_Arr(n).Gh = Dd_child_Ck.Ret_ZDR
                    Sp.Kcdtb_Arr(n).Jqbh = Dd_child_Ck.Ret_Jqbh
                    Sp.Kcdtb_Arr(n).PC = Dd_child_Ck.PC(j)
                    ' Each movement is written and its stock updated at once. A failure returns
                    ' False, and the caller's transaction then rolls back the movements already
                    ' written.
                    If Not Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(n)) Then Return False
                Next
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes the transfer back: the voucher's stock movements in both warehouses are removed and
    ''' their quantities reversed. The in warehouse must still hold what it received.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, Optional ByVal Work_Mode As String = "撤消审核")
        Try
            Dim MyTable As New frmFrom_djbh_in("")
            MyTable.Read_Dj(djbh, "转仓单")
            If MyTable.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If

            Dim In_Ck As String = OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 转入仓库 from 业务单据 where 业务类型='转仓单' and 单据编号='" & djbh.Replace("'", "''") & "'"))
            ' Unlike Dj_Do, this stock check always runs. It tests the voucher quantities against
            ' the in warehouse read just above.
            If Sp.SPKC_Check_FKC(MyTable.Spbh, MyTable.SL, In_Ck, True) = False Then
                MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                Return False
            End If

            If Not Check_Dgv_Cpbh_Exist(Nothing, MyTable.Spbh) Then Return False
            ' Removes every movement stored under this number and type and reduces the stock by
            ' them, covering both warehouses at once.
            If Sp.kcdtb_del_And_DecKcSL(djbh, "转仓单") = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Check_Dj_State_Flag False skips the void and already-approved checks, which Save_dj does
    ''' when it approves a voucher it has just written. Check_FKC_Flag is passed through to Dj_Do.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, _
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                          ByVal Check_Dj_State_Flag As Boolean, _
                          Optional ByVal Check_FKC_Flag As Boolean = True) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            ' Approval needs the 转仓单_存为正式单 permission, which is checked before any state or stock
            ' is read.
            If Not OC_Check_Ygqx("转仓单_存为正式单", True, "") Then Return False

            If Check_Dj_State_Flag Then

                If Ywdj_Read_State(Djbh, "转仓单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "转仓单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If


            ' From here on, every early Return leaves InsaveTran True, so the Finally block rolls
            ' back the stock moved so far.
            CNmain.BeginTransaction()
            InsaveTran = True

            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            ' The state is set only after all movements succeed, so an approved voucher always has
            ' its movements in the same transaction.
            If Ywdj_Set_State(Djbh, "转仓单", "已审核", True) = False Then Return False

            If Not Dj_Operation_History_Add("转仓单", _
                                          Djbh, "审核单据", "") Then Return False

            CNmain.Commit()
            ' Cleared right after Commit, so neither Catch nor Finally rolls back committed work.
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function

    ''' <summary>
    ''' The exact reverse of DJ_SH. The voucher must not be void and must be approved, and the user
    ''' may be asked to confirm when Prompt_Flag is True.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, _
                            ByVal Prompt_Flag As Boolean) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            If Not OC_Check_Ygqx("转仓单_存为正式单", True, "") Then Return False

            If Ywdj_Read_State(Djbh, "转仓单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Not Ywdj_Read_State(Djbh, "转仓单", "已审核") Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            InsaveTran = True

            ' Stock is reversed before the approved flag is cleared. If the reversal fails, the
            ' whole undo is rolled back and the voucher stays approved.
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "转仓单", "已审核", False) = False Then Return False

            If Not Dj_Operation_History_Add("转仓单", _
                                          Djbh, "撤消审核", "") Then Return False

            CNmain.Commit()
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Ywdj_Del works on arrays, so the single number is wrapped in a one-element array.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Djbh

        Return Ywdj_Del(Djbh_arr, "转仓单", False, True, True)

    End Function

    ''' <summary>
    ''' Only a formal save checks stock. Pending vouchers pass. Rows with no product or zero
    ''' quantity are left out. Example: rows A 5, blank, B 0 and C 3 give the arrays [A, C] and [5,
    ''' 3].
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean

        Try
            If Dj_Sh_Flag = False Then Return True

            Dim spbh_arr() As String
            Dim sl_arr() As Decimal


            Dim num As Long
            Dim i As Integer

            spbh_arr = Nothing
            sl_arr = Nothing

            num = -1

            For i = 0 To _
                DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                Dim Temp_sl As Decimal = _
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)

                If Temp_cpbh = "" Then Continue For
                If Temp_sl = 0 Then Continue For

                num = num + 1
                ' Both arrays grow together, so the same index pairs a product with its quantity.
                ReDim Preserve spbh_arr(num)
                spbh_arr(num) = Temp_cpbh

                ReDim Preserve sl_arr(num)
                sl_arr(num) = Temp_sl

            Next

            ' With no countable row there is nothing to check, and the save may continue.
            If num = -1 Then Return True

            ' The grid is checked against the out warehouse chosen in cmbck, the same one Dj_Do
            ' will draw from.
            If Sp.SPKC_Check_FKC(spbh_arr, sl_arr, cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检查库存失败!" _
                            & vbCrLf & ex.Message)
            Return False
        End Try


    End Function

    Private Function Save_dj() As String

        Dim InSaveTran As Boolean = False
        Dim Clssp As New Class_SP
        Dim MrsTemp As OleDbDataReader = Nothing

        Try

            Dim i As Integer = -1

            ' The period-closing check, the booking-date check and the product-code check all run
            ' before the save-type dialog, so a refusal never shows it.
            If Not END_QCJZ(False) Then Return ""

            If Not Check_JZ_Date(Me.DTPrq.Value) Then Return ""

            If Not Check_Dgv_Cpbh_Exist(DGV, Nothing) Then Return ""

            Dim Dis As New Frmdjsavetype_select("转仓单")

            If Dis Is Nothing OrElse Dis.IsDisposed Then
                Return ""
            End If

            ' When an approved source voucher is being edited, btnyd is hidden on the save-type
            ' dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Dis.btnyd.Visible = False

            Dim Sel_Ret As Integer = Dis.ShowDialog()

            Dis.Dispose()

            ' 6 makes the voucher formal and 7 leaves it pending. Any other result, such as
            ' closing the dialog, abandons the save.
            Select Case Sel_Ret

                Case 6 '保存为正式单据
                    Dj_Sh_Flag = True

                Case 7 '保存单据-待审核

                    Dj_Sh_Flag = False

                Case Else
                    Return ""

            End Select

            ' Runs after the save type is known, because Check_DGV_spkc checks stock only for
            ' formal saves.
            If Not Check_DGV_spkc() Then
                Return ""
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Everything up to Commit is one transaction. Every Return "" below leaves InSaveTran
            ' True, so the Finally block rolls back.
            CNmain.BeginTransaction()
            InSaveTran = True

            If Sou_djbh <> "" Then

                '删除单据(更改单据)
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' A changed number must not already exist. The comparison ignores case, so
                ' changing only the letter case is not treated as a new number.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("转仓单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' Turning a pending voucher into a formal one is refused if the number is already
                ' found with approval state 1.
                If Sou_djbh <> "" And _
                    Not Sou_Dj_Sh_Flag And _
                    Dj_Sh_Flag Then

                    If Check_Djbh_Exist_Flag("转仓单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & _
                                            vbCrLf & vbCrLf & _
                                            "1.是否重复审核此单据" & _
                                            vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An approved source voucher first goes through Dj_ZF, and its failure cancels the
                ' save.
                If Sou_Dj_Sh_Flag = True Then
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If

                ' The rows stored under the source number are deleted so Ywdj_Add can write them
                ' again.
                If Not Ywdj_Del(New String() {Sou_djbh}, "转仓单", True, False, False) Then Return ""
            Else

                ' For a new voucher, a typed number that is already taken is replaced by a freshly
                ' issued one. A free number is instead handed to
                ' Compute_Djbh_Lsh_And_Update_Currlsh.
                If Check_Djbh_Exist_Flag("转仓单", TxtDjbh.Text, -1) Then

                    TxtDjbh.Text = GetORSet_New_Djbh("转仓单", True, True)

                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("转仓单", TxtDjbh.Text)

                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            Dim MyDjzb_info As New _DJStruct_Ywdj_ZB

            Ywdj_Zb_Init(MyDjzb_info)

            Dim MyDJMx_info() As _DJStruct_Ywdj_MX = Nothing

            With MyDJMx_info

                MyDjzb_info.Ywlx = "转仓单"
                MyDjzb_info.Djbh = TxtDjbh.Text

                MyDjzb_info.Dwbh = ""
                MyDjzb_info.Dwlx = ""

                ' Header flags come from form state: Dj_ZF_Flag for void, and Dj_Sh_Flag as chosen
                ' in the save-type dialog.
                MyDjzb_info.ZF = Dj_ZF_Flag

                MyDjzb_info.Already_SH_Flag = Dj_Sh_Flag

                MyDjzb_info.rq = Me.DTPrq.Value
                MyDjzb_info.ck = Me.cmbck.Text
                MyDjzb_info.Zrck = Me.cmbinck.Text


                MyDjzb_info.Jsr = CmbJsr.GetGh
                MyDjzb_info.Dj_State = cmbDj_State.Text


                MyDjzb_info.Jqbh = OC_Curr_jqbh
                MyDjzb_info.Zdr = OC_Curr_Gh

                MyDjzb_info.djbz = Me.cmbdjbz.Text

                ' Totals are copied from the labels, so Re_Cmp_HjVal must have run after the last
                ' grid change for them to match the rows.
                MyDjzb_info.Hjsl = Me.LBhjsl.Text
                MyDjzb_info.Hjzl = Me.lbhjzl.Text
                MyDjzb_info.Hjcbje = Me.lbhjcb.Text

                MyDjzb_info.Scrw_Djbh = txtscrwdh.Text

                MyDjzb_info.Sendywlx = cmbsendywlx.Text
                MyDjzb_info.SendBz = cmbsendbz.Text

            End With


            ' i counts stored rows, separately from the grid index k. Rows without a product are
            ' skipped, but rows with zero quantity are still stored.
            i = -1
            For k As Integer = 0 To DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("产品编号").Value.ToString)
                If Temp_cpbh = "" Then Continue For

                i = i + 1
                ' The array grows by one element per stored row. With no product rows it stays
                ' Nothing when passed to Ywdj_Add.
                ReDim Preserve MyDJMx_info(i)
                Ywdj_Mxb_Init(MyDJMx_info(i))


                With MyDJMx_info(i)

                    .djbh = MyDjzb_info.Djbh
                    .Ywlx = "转仓单"

                    .Already_SH_Flag = Dj_Sh_Flag

                    .Cpbh = Temp_cpbh
                    .Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("数量").Value.ToString)


                    .Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("备注").Value.ToString)
                    .Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("批次").Value.ToString)


                    .cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("成本单价").Value.ToString)
                    .cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("成本金额").Value.ToString)

                    .Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("单品重量").Value.ToString)
                    .Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("重量小计").Value.ToString)


                    ' A transfer carries cost only, so the price and amount repeat the cost
                    ' fields.
                    .Dj = .cbdj
                    .je = .cbje

                End With

            Next


            If Not Ywdj_Add(MyDjzb_info, MyDJMx_info, Nothing) Then Return ""


            ' The action is 新增单据 for a new voucher and 更改单据 for an edit. The detail notes whether
            ' it was saved formal or pending.
            If Not Dj_Operation_History_Add("转仓单", _
                                            MyDjzb_info.Djbh, _
                                            IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                            IIf(Dj_Sh_Flag, "正式单", "待审核")) Then Return ""

            ' The voucher is committed before approval because DJ_SH opens its own transaction. If
            ' DJ_SH then fails, the method returns "" with the saved rows already committed.
            CNmain.Commit()
            InSaveTran = False

            If MyDjzb_info.Already_SH_Flag Then
                ' No prompt, no state checks and no stock check, because Check_DGV_spkc already
                ' checked stock before the save transaction.
                If Not DJ_SH(MyDjzb_info.Djbh, False, False, False) Then
                    Return ""
                End If
            End If


            Me.Cursor = Cursors.Default

            ' Recording the saved number makes the next save of this form an edit of this voucher
            ' rather than a new one.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & _
                                "单据编号:" & TxtDjbh.Text)

            Dim Dret As MsgBoxResult = MsgBox("您现在要打印当前单据吗？", _
                                            MsgBoxStyle.YesNo)

            If Dret = vbYes Then
                '打印单据

                If MyDjzb_info.Already_SH_Flag Then
                    ' After approval the stock column is refreshed from the out warehouse, so the
                    ' printout shows post-transfer quantities.
                    DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If


                Prn_Dj("", False, "")

            End If

            Return TxtDjbh.Text

        Catch ex As Exception


            Me.Cursor = Cursors.Default

            If InSaveTran Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return ""

        Finally

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()

            Me.Cursor = Cursors.Default

            ' Rolls back only when a Return left the transaction open. After Commit, InSaveTran is
            ' False.
            If InSaveTran Then CNmain.Rollback()

        End Try

    End Function

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim DIS As New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)

        If DIS Is Nothing OrElse DIS.IsDisposed Then
            Exit Sub
        End If

        ' The settings window opens at the mouse pointer. After it closes, Check_Qx reapplies
        ' permissions to the reconfigured grid.
        DIS.Left = MousePosition.X
        DIS.Top = MousePosition.Y

        DIS.ShowDialog()

        DIS.Dispose()

        Me.Check_Qx()


    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click

        Look_Doc()

    End Sub

    Private Sub Look_Doc()
        ' Opening a product view needs a selected row, whose product code is used.
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Deleting rows changes the totals, so the labels are recomputed.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Import inserts at the current row's index, so a selected row is required.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub


        Dim MyIndata As New Class_MyInData

        Dim Dis As New frmIn_Data("转仓单", MyIndata)

        '不停靠
        Dis.Left = MousePosition.X
        Dis.Top = MousePosition.Y - 30


        ' Keeps the dialog on screen. Example: with screen height 1080, dialog height 400 and top
        ' 900, 1300 exceeds 1080, so top becomes 630.
        If (Dis.Top + Dis.Height > Screen.PrimaryScreen.Bounds.Height) Then Dis.Top = Screen.PrimaryScreen.Bounds.Height - Dis.Height - 50

        Dim Dlg_Result As DialogResult = Dis.ShowDialog()
        Dis.Dispose()
        If Dlg_Result <> DialogResult.OK Then Exit Sub

        导入增加行(Me.DGV.CurrentRow.Index, MyIndata, True)

    End Sub

    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last record index, so -1 means there is nothing to import.
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and calling EndEdit commits any cell still being edited
            ' before rows are inserted around it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress window counts IN_Rec_num + 1 records. Its end flag lets the user stop
            ' the loop early.
            frm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frm.Show(Me)
            MyInData.InData_Err_Init()
            Dim I As Integer = Start_Row
            Dim J As Integer
            For J = 0 To MyInData.IN_Rec_num
                If frm.Get_End_Flag = True Then Exit For
                frm.Add_1()
                Application.DoEvents()
                ' Importing past the last grid row appends an empty row to write into.
                If I > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                '检查当前行是否append记录
                If DGV.Rows(I).Cells("产品编号").Value.ToString() <> "" Then
                    '如果不是空行则添加一行.."
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I, 1)
                End If
                '开始导入数据....
                Dim Ret As Boolean
                Ret = DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(J), I, "转仓单", "")
                If Ret = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(J), J + 1)
                    GoTo Next_Loop
                End If
                DGV.Rows(I).Cells("数量").Value = MyInData.IN_SL(J)
                ' Setting the quantity is followed by recomputing the row, so the second unit,
                ' weight and cost follow it.
                Re_Cmp_RowVal(I, "数量")
                I = I + 1
Next_Loop:
            Next
            If frm.Visible = True Then frm.Close()
            If I > DGV.Rows.Count - 1 Then
                I = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a complete loop J is IN_Rec_num + 1. It is clamped back to the last index for
            ' the report. After a stop, J is the first record not read, so it steps back one.
            If J > MyInData.IN_Rec_num Then J = MyInData.IN_Rec_num Else J = J - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(J, "")
            Return True
        Catch ex As Exception
            If frm IsNot Nothing AndAlso frm.Visible Then frm.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are recomputed on success and failure alike, since rows may already have been
            ' added.
            Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Only rows with a product are summed, and non-numeric cells are skipped. Quantity and weight
    ''' use the number format, and cost uses the voucher decimal format.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ_SL As Decimal = 0 '总数量
            Dim HJ_Zl As Decimal = 0 '总重量
            Dim HJ_Cb As Decimal = 0 '总成本
            Dim I As Integer
            For I = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString() = "" Then Continue For
                If IsNumeric(DGV.Rows(I).Cells("数量").Value) = True Then HJ_SL = HJ_SL + CDec(DGV.Rows(I).Cells("数量").Value)
                If IsNumeric(DGV.Rows(I).Cells("重量小计").Value) = True Then HJ_Zl = HJ_Zl + CDec(DGV.Rows(I).Cells("重量小计").Value)
                If IsNumeric(DGV.Rows(I).Cells("成本金额").Value) = True Then HJ_Cb = HJ_Cb + CDec(DGV.Rows(I).Cells("成本金额").Value)
            Next
            LBhjsl.Text = HJ_SL.ToString(OC_format_Num)
            lbhjzl.Text = HJ_Zl.ToString(OC_format_Num)
            lbhjcb.Text = HJ_Cb.ToString(LOA_Str_dj_xsd)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    '*********************************************************************************************************************************************************
    '计算行数值
    '*********************************************************************************************************************************************************
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim CP_Bh As String = ""
        Dim CP_DwZl As Decimal = 0
        Dim CP_SL As Decimal = 0
        Dim CP_SL2 As Decimal = 0
        Dim CP_DJ As Decimal = 0
        Try
            CP_Bh = DGV.Rows(R).Cells("产品编号").Value.ToString()
            CP_SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = DGV.Rows(R).Cells("数量").Value.ToString()
            CP_SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString()) Then CP_SL2 = DGV.Rows(R).Cells("数量2").Value.ToString()
            CP_DwZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = DGV.Rows(R).Cells("单品重量").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()

            ' Whichever quantity column the user changed is converted into the other, so the two
            ' units stay consistent for the product.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CP_Bh, CP_SL, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CP_Bh, CP_SL2)
            End Select

            ' The cells are read again because the conversion above may have rewritten one of the
            ' quantity columns.
            CP_SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = DGV.Rows(R).Cells("数量").Value.ToString()
            CP_SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString()) Then CP_SL2 = DGV.Rows(R).Cells("数量2").Value.ToString()
            CP_DwZl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = DGV.Rows(R).Cells("单品重量").Value.ToString()
            CP_DJ = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) Then CP_DJ = DGV.Rows(R).Cells("成本单价").Value.ToString()
            '开始计算数值.....
            DGV.Rows(R).Cells("重量小计").Value = CP_SL * CP_DwZl
            ' Example: quantity 4, unit weight 2.5 and cost price 12 give a weight subtotal of 10
            ' and a cost amount of 48.
            DGV.Rows(R).Cells("成本金额").Value = CP_SL * CP_DJ
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        ' After confirmation, Dgv_init rebuilds the grid empty.
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' Finds the previous transfer voucher relative to the shown number and opens it. This
        ' window closes unless the setting says to keep it.
        Dim Up_Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "转仓单")
        If Up_Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Up_Djbh, "转仓单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        ' Same as the previous-voucher button, but moving to the next number.
        Dim NextDjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "转仓单")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "转仓单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("转仓单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        ' Links the transfer to a production task number chosen by the user.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        ' Opens the linked production task in 查看 mode, and only when a number has been entered.
        If txtscrwdh.Text <> "" Then MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        ' Changing the out warehouse refreshes its stock and the batch dates on every row that has
        ' a product. Dates are looked up by the row's 批次.
        DGV.YwDjTable.ZCD_OutCK = cmbck.Text
        For Each Row As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
            If Cpbh = "" Then Continue For
            Row.Cells("转出仓库当前库存数").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
            Dim Scrq As String = ""
            Dim Dqrq As String = ""
            Dim Bzq As String = ""
            Dim Kcsl As Decimal = 0
            ' Reads the batch's dates from the out warehouse through ByRef arguments. The returned
            ' quantity is not used.
            Sp.PC_Read_scrq_dqrq(Cpbh, cmbck.Text, OC_DbFiledVal_Ret_StrVal(Row.Cells("批次").Value), Scrq, Dqrq, Bzq, Kcsl)
            Row.Cells("保质期").Value = Bzq
            Row.Cells("生产日期").Value = Scrq
            Row.Cells("到期日期").Value = Dqrq
        Next
    End Sub

    Private Sub cmbinck_TextChanged(sender As Object, e As EventArgs) Handles cmbinck.TextChanged
        ' Changing the in warehouse refreshes its stock on every row that has a product.
        DGV.YwDjTable.ZCD_InCK = cmbinck.Text
        For Each Row As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
            If Cpbh = "" Then Continue For
            ' Only the in-warehouse stock column is refreshed. Batch dates follow the out
            ' warehouse alone.
            Row.Cells("转入仓库当前库存数").Value = Sp.Get_SP_KCSL(Cpbh, cmbinck.Text, 0)
        Next
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list and updates the link text to match.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub btnscrwd_in_zzqd_Click(sender As System.Object, e As System.EventArgs) Handles btnscrwd_in_zzqd.Click
        ' Builds the import list from the production task in txtscrwdh for a 转仓单.
        Dim myindata As Class_MyInData = Sp.from_ywdj_get_in_zzqd("转仓单", "生产任务单", txtscrwdh.Text)
        ' When nothing comes back from the task, nothing is imported.
        If IsNothing(myindata) Then Exit Sub
        Dim rowindex As Integer = 0
        ' Without a current row, the import starts at the first row.
        If Not IsNothing(DGV.CurrentRow) Then rowindex = DGV.CurrentRow.Index
        导入增加行(rowindex, myindata, True)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The barcode dialog edits DGV directly. Afterwards every row is recomputed from 数量, and
        ' then the totals.
        Dim frm As New frmInput_txm("转仓单", "", DGV, "数量", "")
        frm.ShowDialog()
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After rows of the same product are merged by adding their quantities, every row and the
        ' totals are recomputed.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_转仓单查询()
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub


End Class
