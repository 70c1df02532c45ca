' Saves, approves, un-approves and deletes purchase arrival notes for this form, and handles the
' detail grid's edit menu. Save_dj validates the grid and asks whether to save as draft or final.
' In one CNmain transaction it replaces any earlier version and writes the header, lines, history
' and pictures, then commits. When the user chose final, Save_dj then calls DJ_SH, which opens its
' own transaction and uses Dj_Do to add each line's arrival quantity to its purchase order line.
' DJ_CxSH reverses approval through Dj_UNDo, which subtracts those same quantities. Sou_djbh,
' Sou_Dj_Sh_Flag and Dj_Sh_Flag carry the loaded note's number and states between calls.
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJBH.Mdl_单据编号
Partial Public Class frmyw_cgdhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Approves an arrival note. The order-quantity update (Dj_Do) runs inside the transaction,
    ''' and the inspection note is created only after the commit.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim MyDR As OleDb.OleDbDataReader = Nothing
        ' Tran_flag is True only between BeginTransaction and Commit, so any early Return False
        ' inside that span leaves it set and the Finally block rolls the work back.
        Dim Tran_flag As Boolean = False
        DJ_SH = False
        Try
            ' Approval is gated by the same permission that allows saving an arrival note as
            ' final.
            If OC_Check_Ygqx("采购到货单_存为正式单", True, "") = False Then Return False


            ' Save_dj passes False here because it has just written the note itself as not
            ' approved and not voided.
            If Check_Dj_State_Flag Then ''检查单据表头的状态
                If Ywdj_Read_State(Djbh, "采购到货单", "作废") Then MessageBox.Show("单据已被作废，不可以审核！") : Return False
                If Ywdj_Read_State(Djbh, "采购到货单", "已审核") Then MessageBox.Show("单据已经是审核状态，不可以再次审核！") : Return False
            End If

            ' The order update, the state flag and the history entry are written inside this transaction.
            CNmain.BeginTransaction()
            Tran_flag = True

            ' A False result from Dj_Do, Ywdj_Set_State or the history write returns with
            ' Tran_flag still True, so none of the three writes survives.
            If Dj_Do(Djbh, Check_FKC_Flag) = False Then Return False

            ' True sets the approved flag; DJ_CxSH calls the same routine with False to clear it.
            If Ywdj_Set_State(Djbh, "采购到货单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("采购到货单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            Tran_flag = False


            ' The result is ignored, so DJ_SH still returns True when the inspection note is
            ' switched off, refused for permissions or fails to build.
            Creat_cgysd(Djbh)

            Return True
        Catch ex As Exception
            If Tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_flag Then CNmain.Rollback()
            If IsNothing(MyDR) = False Then MyDR.Close()
        End Try
    End Function

    '根据采购到货单 自动生成采购验收单
    Private Function Creat_cgysd(ByVal djbh As String) As Boolean

        ' Read_Dj loads the stored note into parallel arrays (Spbh, SL, Dj, DDbh), one entry per
        ' line, plus header values exposed as Ret_ fields.
        Dim MDebug As New frmFrom_djbh_in("")
        Dim i As Integer
        Dim dwmc() As String, jhrq() As Date, bz() As String


        ' A zero setting turns the feature off. DJ_SH ignores this False, so it is not treated as
        ' an error.
        If LOA_Int_Cgdhd_djsh_auto_creat_cgysd = 0 Then Return False '审核到货单时， 是否自动生成仓库验收单
        ' Holding either the draft or the final permission for inspection notes is enough; only
        ' lacking both stops creation.
        If OC_Check_Ygqx("采购验收_存为待审核单", False, "") = False And OC_Check_Ygqx("采购验收_存为正式单", False, "") = False Then MsgBox("权限不够:您没有采购验收单【保存为待审核单、正式单】的权限！") : Return False


        MDebug.Read_Dj(djbh, "采购到货单")
        If MDebug.Rec_num = -1 Then MessageBox.Show("不能找到单据:" & djbh & "'，生成采购到货单失败！") : Return False


        ' Cread_YwDj takes per-line arrays, so header values are copied into arrays sized like
        ' Spbh; a three-line note yields three identical supplier names, plan dates and remarks.
        ReDim dwmc(MDebug.Spbh.GetUpperBound(0))
        ReDim jhrq(MDebug.Spbh.GetUpperBound(0))
        ReDim bz(MDebug.Spbh.GetUpperBound(0))

        For i = 0 To MDebug.Spbh.GetUpperBound(0)
            dwmc(i) = Gys.Get_Gys_Mc(MDebug.Ret_Dwbh)
            jhrq(i) = MDebug.Ret_Jhrq
            bz(i) = MDebug.Ret_Djbz
        Next i

        ' Product, arrival quantity, price and order number arrays go straight from the arrival
        ' note into the new inspection note.
        Return lanrinia.MyProg.Mdl_公共子程序.Cread_YwDj("采购验收", MDebug.Spbh, MDebug.SL, MDebug.Dj, dwmc, MDebug.DDbh, jhrq, bz)
    End Function

    ''' <summary>
    ''' No return type is declared, so the Boolean comes back boxed as Object; callers compare it
    ''' with False.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Check_FKC_Flag As Boolean)
        Dim MDebug2 As frmFrom_djbh_in
        Dim MyFKC_DDbh() As String
        Dim MyFKC_DD_Spbh() As String
        Dim MyFKC_DD_SL() As Decimal
        Dim Fcount As Integer
        Dim i As Integer
        Dim SL As Decimal


        Try
            MDebug2 = New frmFrom_djbh_in("")
            MDebug2.Read_Dj(djbh, "采购到货单")
            If MDebug2.Rec_num = -1 Then MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！") : Return False

            ' Passing Nothing for the grid makes the product-existence check run on the stored
            ' note's product codes rather than the form's rows.
            If lanrinia.MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Nothing, MDebug2.Spbh) = False Then Return False

            If Check_FKC_Flag Then
                MyFKC_DDbh = MDebug2.DDbh
                MyFKC_DD_Spbh = MDebug2.Spbh
                ' The order check uses the arrival quantity SL, as the update loop below does.
                MyFKC_DD_SL = MDebug2.SL
                Fcount = MDebug2.DDbh.GetUpperBound(0)
                ' If the order check rejects the quantities, Dj_Do returns before any order line
                ' is updated.
                If Ywdj_SH_Check_DD(False, "采购到货单", "采购订单", MyFKC_DDbh, MyFKC_DD_Spbh, MyFKC_DD_SL) = False Then Return False
            End If

            ' Rec_num is the last line index (−1 meant not found), so the loop is inclusive. Lines
            ' with zero quantity or no order number are skipped. For example, a line of 5 against
            ' order A adds 5 to A's arrived quantity for that product.
            For i = 0 To MDebug2.Rec_num
                SL = MDebug2.SL(i)
                If SL <> 0 And MDebug2.DDbh(i) <> "" Then
                    ' The date passed is the form's DTPjhrq value, not a date read from the stored
                    ' note.
                    If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Cgdd_Update_Already_Dhsl(MDebug2.DDbh(i), MDebug2.Spbh(i), SL, DTPjhrq.Value) = False Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Mirrors Dj_Do with the same read and product check, but without the order check. Each
    ''' quantity is negated, so a line of 5 subtracts 5 and undoes what approval added.
    ''' </summary>
    Private Function Dj_UNDo(ByVal djbh As String)
        Dim MDebug2 As frmFrom_djbh_in
        Dim i As Integer
        Dim SL As Decimal

        Try
            MDebug2 = New frmFrom_djbh_in("")
            MDebug2.Read_Dj(djbh, "采购到货单")
            If MDebug2.Rec_num = -1 Then MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！") : Return False
            If lanrinia.MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Nothing, MDebug2.Spbh) = False Then Return False

            For i = 0 To MDebug2.Rec_num
                SL = MDebug2.SL(i) * -1
                If SL <> 0 And MDebug2.DDbh(i) <> "" Then
                    If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Cgdd_Update_Already_Dhsl(MDebug2.DDbh(i), MDebug2.Spbh(i), SL, DTPjhrq.Value) = False Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Unlike DJ_SH, the void and approved-state checks always run here; Prompt_Flag only controls
    ''' the confirmation box.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean


        Dim Mydr As OleDb.OleDbDataReader = Nothing
        Dim Tran_flag As Boolean = False
        DJ_CxSH = False
        Try
            If OC_Check_Ygqx("采购到货单_存为正式单", True, "") = False Then Return False

            If Ywdj_Read_State(Djbh, "采购到货单", "作废") Then MessageBox.Show("单据已被作废，不可以撤消审核！") : Return False
            ' Only an approved note can be un-approved; drafts are refused before any transaction
            ' opens.
            If Ywdj_Read_State(Djbh, "采购到货单", "已审核") = False Then MessageBox.Show("单据已经是待审核状态，不可以撤消审核！") : Return False


            If Prompt_Flag Then
                ' Answering No returns before BeginTransaction, so nothing is changed.
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = MsgBoxResult.No Then Return False
            End If

            CNmain.BeginTransaction()
            Tran_flag = True

            ' The quantity reversal, flag reset and history entry share one transaction, and any
            ' False return rolls all of them back in Finally.
            If Dj_UNDo(Djbh) = False Then Return False

            If Ywdj_Set_State(Djbh, "采购到货单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("采购到货单", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            Tran_flag = False 'False表示不需要回滚

            Return True

        Catch ex As Exception
            If Tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_flag Then CNmain.Rollback()
            If IsNothing(Mydr) = False Then Mydr.Close()
        End Try

    End Function
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim djbharr(0) As String
        djbharr(0) = Djbh
        ' The single number is wrapped in a one-element array because Ywdj_Del takes a list of
        ' note numbers.
        Return Ywdj_Del(djbharr, "采购到货单", False, True, True)
    End Function

    ''' <summary>
    ''' Returns the saved note number, or "" when the user cancels or any check or write fails.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Tran_flag As Boolean = False
        Dim MyDr As OleDb.OleDbDataReader = Nothing
        Dim MDebug4 As Class_SP = New Class_SP

        Dim MDebug As Frmdjsavetype_select

        Dim rtn As Integer
        Dim MyDj_ZB As _DJStruct_Ywdj_ZB
        Dim MyDj_mx() As _DJStruct_Ywdj_MX
        Dim MxIndex As Integer = -1

        Try
            ' Both date checks run before the save-type dialog, so a closed period stops the save
            ' without prompting.
            If Not END_QCJZ(False) Then Return "" '防止审核日期低于期初截止日期
            If Not Check_JZ_Date(DTPrq.Value) Then Return "" '防止新单日期低于截至日期
            If lanrinia.MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""
            MDebug = New Frmdjsavetype_select("采购到货单")
            If MDebug Is Nothing OrElse MDebug.IsDisposed Then Return ""
            ' When the loaded note is already approved, the btnyd button of the save-type dialog
            ' is hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then MDebug.btnyd.Visible = False
            rtn = MDebug.ShowDialog
            MDebug.Dispose()
            ' ShowDialog's result as an Integer: 6 (Yes) saves as final and triggers approval
            ' after commit, 7 (No) saves as draft, and anything else cancels.
            Select Case rtn
                Case 5 + 1 'vbYes
                    Me.Dj_Sh_Flag = True
                Case 5 + 2 'VBNO
                    Me.Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select
            If Me.Dj_Sh_Flag Then
                Dim MyDD_Spbh() As String = Nothing
                Dim MyDD_DDbh() As String = Nothing
                Dim MyDD_Sl() As Decimal = Nothing
                Dim DD_Count As Integer = -1
                ' Collects grid rows that have a product, an order number and a nonzero arrival
                ' quantity. With three rows, one lacking an order number, DD_Count ends at 1 and
                ' each array holds two entries.
                For Each DR As DataGridViewRow In DGV.Rows
                    Dim DD_Djbh As String = OC_DbFiledVal_Ret_StrVal(DR.Cells("采购订单编号").Value)
                    Dim Spbh As String = OC_DbFiledVal_Ret_StrVal(DR.Cells("产品编号").Value)
                    Dim DD_Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DR.Cells("到货数量").Value)
                    If Spbh <> "" And DD_Djbh <> "" And DD_Sl <> 0 Then
                        DD_Count += 1
                        ReDim Preserve MyDD_DDbh(DD_Count)
                        MyDD_DDbh(DD_Count) = DD_Djbh
                        ReDim Preserve MyDD_Spbh(DD_Count)
                        MyDD_Spbh(DD_Count) = Spbh
                        ReDim Preserve MyDD_Sl(DD_Count)
                        MyDD_Sl(DD_Count) = DD_Sl
                    End If
                Next
                ' When no row references an order, DD_Count stays −1 and the order check is
                ' skipped; it runs before the transaction, so a rejection writes nothing.
                If DD_Count > -1 Then
                    If Ywdj_SH_Check_DD(False, "采购到货单", "采购订单", MyDD_DDbh, MyDD_Spbh, MyDD_Sl) = False Then Return ""
                End If
            End If


            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            Tran_flag = True

            ' A non-empty Sou_djbh means an existing note is being edited; it is deleted and
            ' rewritten rather than updated in place.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
                ' A changed note number must not collide with a number already stored.
                If Sou_djbh.ToUpper <> TxtDjbh.Text Then
                    If lanrinia.MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购到货单", TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Return ""
                    End If
                End If
                ' Turning a draft into a final note is refused if this number is found with state
                ' argument 1.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If lanrinia.MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购到货单", TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核") : Return ""
                    End If
                End If
                ' An already approved original goes through Dj_ZF before deletion, inside the same
                ' transaction as the rewrite.
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                Dim DebugA(0) As String
                DebugA(0) = Sou_djbh
                If Ywdj_Del(DebugA, "采购到货单", True, False, False) = False Then Return ""
            Else
                ' For a new note, a number already taken is replaced by a freshly generated one;
                ' otherwise the current serial counter is advanced to match the typed number.
                If lanrinia.MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购到货单", TxtDjbh.Text, -1) = True Then '如果程序自己生成的单据编号与库里的重复,则重新生成单号，
                    TxtDjbh.Text = lanrinia.MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("采购到货单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("采购到货单", TxtDjbh.Text) '   更新当前流水号
                End If
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
            End If


            ' Arrival notes carry quantities only: total amount, price, discount factor, tax and
            ' line amount are written as 0, 1 or 0.
            MyDj_ZB = New _DJStruct_Ywdj_ZB
            Ywdj_Zb_Init(MyDj_ZB)
            MyDj_mx = Nothing
            MyDj_ZB.Ywlx = "采购到货单"
            MyDj_ZB.Djbh = TxtDjbh.Text
            MyDj_ZB.Dwbh = Uc_Gys1.GetBh
            MyDj_ZB.Dwlx = "供应商"
            MyDj_ZB.ZF = Dj_ZF_Flag
            ' The note is always stored unapproved; when the user chose final, approval is applied
            ' afterwards by DJ_SH.
            MyDj_ZB.Already_SH_Flag = False
            MyDj_ZB.rq = DTPrq.Value
            MyDj_ZB.Jhrq = DTPjhrq.Value.ToString(lanrinia.Mdl_全局变量.OC_format_Date)
            MyDj_ZB.Jsr = CmbJsr.GetGh
            MyDj_ZB.Dj_State = cmbDj_State.Text
            MyDj_ZB.Jqbh = lanrinia.Mdl_全局变量.OC_Curr_jqbh
            MyDj_ZB.Zdr = lanrinia.Mdl_全局变量.OC_Curr_Gh
            MyDj_ZB.djbz = cmbdjbz.Text
            MyDj_ZB.Zrck = cmbcg_type.Text
            MyDj_ZB.Hjsl = LBhjsl.Text
            MyDj_ZB.Hjzl = lbhjzl.Text
            MyDj_ZB.Hjje = 0
            MyDj_ZB.Sendywlx = cmbsendywlx.Text
            MyDj_ZB.SendBz = cmbsendbz.Text
            MyDj_ZB.Scrw_Djbh = txtscrwdh.Text

            MxIndex = -1
            Dim MyCpBh As String


            ' Rows with an empty product code are skipped and MxIndex counts only kept rows, so
            ' MyDj_mx has no gaps; if every row is empty it stays Nothing.
            For i As Integer = 0 To DGV.Rows.Count - 1
                MyCpBh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If MyCpBh = "" Then Continue For

                MxIndex = MxIndex + 1
                ReDim Preserve MyDj_mx(MxIndex)
                Ywdj_Mxb_Init(MyDj_mx(MxIndex))
                MyDj_mx(MxIndex).djbh = MyDj_ZB.Djbh
                MyDj_mx(MxIndex).Ywlx = "采购到货单"
                MyDj_mx(MxIndex).Already_SH_Flag = False
                MyDj_mx(MxIndex).Cpbh = MyCpBh
                MyDj_mx(MxIndex).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("到货数量").Value.ToString)
                MyDj_mx(MxIndex).Dj = 0
                MyDj_mx(MxIndex).ZK = 1
                MyDj_mx(MxIndex).SuiLi = 0
                MyDj_mx(MxIndex).je = 0
                MyDj_mx(MxIndex).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
                MyDj_mx(MxIndex).Already_Rksl = 0
                MyDj_mx(MxIndex).YqDhRq = ""
                MyDj_mx(MxIndex).SjDhRq = ""
                MyDj_mx(MxIndex).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)
                MyDj_mx(MxIndex).SjDhRq = ""

                MyDj_mx(MxIndex).DD_Djbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("采购订单编号").Value.ToString)
            Next
            If Ywdj_Add(MyDj_ZB, MyDj_mx, Nothing) = False Then Return ""

            ' The history entry records whether the note is new or changed, and whether it was
            ' saved as final or draft.
            If Dj_Operation_History_Add("采购到货单", MyDj_ZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Return ""
            ' Attached pictures are saved inside the same transaction, so a picture failure also
            ' rolls back the note.
            If ywdj_pic.ywdj_pic.ywdj_save("采购到货单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            CNmain.Commit()
            Tran_flag = False
            ' Approval opens its own transaction, so it can only run after this commit. State
            ' checks and the order check are skipped here. A failure returns "" but the saved note
            ' remains as a draft.
            If Dj_Sh_Flag Then
                If DJ_SH(MyDj_ZB.Djbh, False, False, False) = False Then Sou_djbh = TxtDjbh.Text : Sou_Dj_Sh_Flag = False : Return ""
            End If

            Me.Cursor = Cursors.Default


            ' Recording the number makes the next save treat the form as an edit of this note
            ' instead of creating another.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception

            Me.Cursor = Cursors.Default

            ' Rolls back only when the exception came before Commit.
            If Tran_flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(MyDr) = False Then MyDr.Close()

            Me.Cursor = Cursors.Default

            If Tran_flag Then CNmain.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Opens the grid settings menu at the mouse position, then Check_Qx refreshes this form's
    ''' permissions after the menu closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim MyFrmDgvMenu As frmDgvMenu
        MyFrmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If MyFrmDgvMenu Is Nothing OrElse MyFrmDgvMenu.IsDisposed Then Exit Sub
        MyFrmDgvMenu.Left = MousePosition.X
        MyFrmDgvMenu.Top = MousePosition.Y
        MyFrmDgvMenu.ShowDialog()
        MyFrmDgvMenu.Dispose()
        Check_Qx() ''刷新该窗体权限
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information) : Exit Sub
        ' Opens the product view for the product code in the currently selected row.
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Removing rows changes the quantity and weight totals, so Re_Cmp_HjVal recomputes them
        ' after each delete.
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

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles 导入ToolStripMenuItem.Click
        ' An import needs a selected row because the imported lines are inserted at its index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim FrmDebug As New frmIn_Data("采购到货单", MyInData)
        FrmDebug.Left = MousePosition.X
        FrmDebug.Top = MousePosition.Y - 30
        ' If the dialog would extend past the bottom of the primary screen, it is moved up so its
        ' bottom sits 50 pixels above the screen edge.
        If FrmDebug.Top + FrmDebug.Height > Screen.PrimaryScreen.Bounds.Height Then FrmDebug.Top = Screen.PrimaryScreen.Bounds.Height - FrmDebug.Height - 50
        Dim Dlg_Result As Windows.Forms.DialogResult = FrmDebug.ShowDialog
        FrmDebug.Dispose()
        ' Parsed as (Dlg_Result = OK) = False: anything but OK exits before the grid is touched.
        If Dlg_Result = Windows.Forms.DialogResult.OK = False Then Exit Sub
        Me.导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub

End Class
