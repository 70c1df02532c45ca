' Handles a supplier-outsourcing acceptance slip from the form: saving it, approving it, reverting
' an approval and deleting it, plus the grid's edit menu and bulk import of rows. Save_dj writes
' the header and rows in one CNmain transaction and commits it, then calls DJ_SH, which opens a
' second transaction to set the approved state and log history. After that commit, DJ_SH may build
' an outsourcing inbound slip from the saved rows. Sou_djbh holds the number the form was loaded
' or last saved under, and it decides whether a save is an edit or a new slip.
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyDJBH

Partial Public Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

#Region "审核与反审核"

    ''' <summary>
    ''' Approves one slip. Eff becomes True only after BeginTransaction, so any early Return False
    ''' inside the Try leaves Eff set and the Finally rolls back; Commit clears Eff first. Save_dj
    ''' passes False for both check flags because it has just validated and written the slip itself.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim Eff As Boolean
        Dim MyRec As OleDb.OleDbDataReader = Nothing
        Eff = False
        Try
            If OC_Check_Ygqx("外加工验收单_存为正式单", True, "") = False Then
                Return False
            End If

            If Check_Dj_State_Flag = True Then ''检测单据状态
                If Ywdj_Read_State(Djbh, "外加工验收单", "作废") = True Then MessageBox.Show("单据已被作废，不可以审核！") : Return False
                If Ywdj_Read_State(Djbh, "外加工验收单", "已审核") = True Then MessageBox.Show("单据已经是审核状态，不可以再次审核！") : Return False
            End If

            CNmain.BeginTransaction() : Eff = True
            ' Dj_Do returns True for every slip number as shown, so this step never blocks
            ' approval.
            If Dj_Do(Djbh, Check_FKC_Flag) = False Then  ''对单据进行审核
                Return False
            End If

            If Ywdj_Set_State(Djbh, "外加工验收单", "已审核", True) = False Then
                Return False
            End If

            If (Dj_Operation_History_Add("外加工验收单", Djbh, "审核单据", "")) = False Then Return False

            CNmain.Commit() : Eff = False
            ' Runs after Commit and outside the transaction, and its result is ignored, so a
            ' failure here leaves the approval in place.
            Creat_wjgrkd(Djbh) : Return True
        Catch ex As Exception
            If Eff Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message) : Return False
        Finally
            If Eff Then CNmain.Rollback()
            If (Not IsNothing(MyRec)) Then MyRec.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds an outsourcing inbound slip from an approved acceptance slip when
    ''' LOA_Int_wjgysd_djsh_auto_creat_wjgrkd is non-zero. Returning Nothing from a Boolean function
    ''' yields False. Either of the two inbound-slip permissions is enough.
    ''' </summary>
    Private Function Creat_wjgrkd(djbh As String) As Boolean
        If LOA_Int_wjgysd_djsh_auto_creat_wjgrkd = 0 Then Return Nothing ''自动生成配置
        If OC_Check_Ygqx("外加工入库单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工入库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有外加工入库单【保存为待审核单、正式单】的权限！") : Return Nothing
        End If

        Dim MyDjs As New frmFrom_djbh_in("") : Dim _Rec_Num As Integer
        MyDjs.Read_Dj(djbh, "外加工验收单") : _Rec_Num = MyDjs.Rec_num
        ' Read_Dj reports a missing slip by setting Rec_num to -1.
        If _Rec_Num = -1 Then MessageBox.Show("不能找到单据:" + djbh + "'，生成外加工入库单失败！") : Return Nothing
        Dim djlb() As String, Dj_Dates() As Date, djlb_bz() As String
        ' Cread_YwDj takes per-row arrays, so header values are repeated once per product. With 3
        ' products (upper bound 2), each array gets 3 entries holding the same supplier name, date
        ' and remark.
        ReDim djlb(MyDjs.Spbh.GetUpperBound(0)) : ReDim Dj_Dates(MyDjs.Spbh.GetUpperBound(0)) : ReDim djlb_bz(MyDjs.Spbh.GetUpperBound(0))
        For i As Integer = 0 To MyDjs.Spbh.GetUpperBound(0)
            djlb(i) = Gys.Get_Gys_Mc(MyDjs.Ret_Dwbh) : Dj_Dates(i) = MyDjs.Ret_Jhrq : djlb_bz(i) = MyDjs.Ret_Djbz
        Next
        Return Cread_YwDj("外加工入库单", MyDjs.Spbh, MyDjs.YkSL, MyDjs.Dj, djlb, MyDjs.DDbh, Dj_Dates, djlb_bz)

    End Function
    ''' <summary>
    ''' Reverts approval in one transaction, using the same Eff and Finally rollback pattern as
    ''' DJ_SH. Unlike DJ_SH, the voided and approved checks always run, and the user is asked to
    ''' confirm only when Prompt_Flag is set.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Eff As Boolean
        Dim MyRec As OleDb.OleDbDataReader = Nothing
        Eff = False
        Try
            If OC_Check_Ygqx("外加工验收单_存为正式单", True, "") = False Then
                Return False
            End If

            If Ywdj_Read_State(Djbh, "外加工验收单", "作废") = True Then MessageBox.Show("单据已被作废，不可以撤消审核！") : Return False

            If Ywdj_Read_State(Djbh, "外加工验收单", "已审核") = False Then MessageBox.Show("单据已经是待审核状态，不可以撤消审核！") : Return False
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" + Djbh + "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return False
                End If

            End If

            CNmain.BeginTransaction() : Eff = True
            If Dj_UNDo(Djbh) = False Then
                Return False
            End If

            ' Passing False clears the approved state that DJ_SH set with True.
            If Ywdj_Set_State(Djbh, "外加工验收单", "已审核", False) = False Then
                Return False
            End If

            If (Dj_Operation_History_Add("外加工验收单", Djbh, "撤消审核", "")) = False Then
                Return False
            End If

            CNmain.Commit() : Eff = False
            Return True
        Catch ex As Exception
            If Eff Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" + vbCrLf + ex.Message) : Return False
        Finally
            If Eff Then CNmain.Rollback()
            If (Not IsNothing(MyRec)) Then MyRec.Close()
        End Try
    End Function
    ''' <summary>
    ''' Hook called inside DJ_SH's transaction. It gives True for any input, so the Catch only
    ''' matters if code is added to the Try.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Check_FKC_Flag As Boolean)
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show("【" + djbh + "】 的DO操作失败！" + vbCrLf + ex.Message) : Return False
        End Try
    End Function
    ''' <summary>
    ''' Counterpart hook for DJ_CxSH. It also returns True for any input.
    ''' </summary>
    Private Function Dj_UNDo(ByVal djbh As String)
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show("【" + djbh + "】 的DO操作失败！" + vbCrLf + ex.Message) : Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Ywdj_Del takes an array of numbers, so the single slip number is wrapped in a one-element
    ''' array.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim MyDjs(0) As String : MyDjs(0) = Djbh
        Return Ywdj_Del(MyDjs, "外加工验收单", False, True, True)
    End Function
    ''' <summary>
    ''' Saves the form as a slip and returns its number, or "" on any stop or failure. The
    ''' period-close and product checks run before the save-type dialog, so nothing is written when
    ''' they fail.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Eff As Boolean = False
        Dim MyRec As OleDb.OleDbDataReader = Nothing
        Dim ObjStr As New Class_SP
        Dim Mxb_Num As Integer = -1, DJZB As _DJStruct_Ywdj_ZB, DJMXB() As _DJStruct_Ywdj_MX = Nothing ''外加工验收单列表
        Dim Dj_Save_Type_Frm As Frmdjsavetype_select = Nothing
        Try
            If END_QCJZ(False) = False Then Return "" ''检查期初结转
            If Check_JZ_Date(DTPrq.Value) = False Then Return "" ''检查结转

            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return "" ''检查是否存在产品

            Dj_Save_Type_Frm = New Frmdjsavetype_select("外加工验收单")
            If Dj_Save_Type_Frm Is Nothing OrElse Dj_Save_Type_Frm.IsDisposed Then Return "" ''获得保存操作类型

            ' Editing a slip that was approved when loaded hides the dialog's move option.
            If (Sou_djbh <> "") And (Sou_Dj_Sh_Flag = True) Then Dj_Save_Type_Frm.btnyd.Visible = False ''屏蔽移动
            Dim _Dial_Result As Integer = Dj_Save_Type_Frm.ShowDialog() : Dj_Save_Type_Frm.Dispose()
            ' ShowDialog returns a DialogResult: 6 is Yes (save as approved) and 7 is No (save as
            ' pending). Any other result cancels without opening a transaction.
            Select Case _Dial_Result
                Case 6
                    Dj_Sh_Flag = True
                Case 7
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select
            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction() : Eff = True


            If (Sou_djbh <> "") Then
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
                ' Comparison ignores case, so changing only letter case does not trigger the
                ' in-use check.
                If (Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper) Then ''如果保存前后单据不一致
                    If Check_Djbh_Exist_Flag("外加工验收单", TxtDjbh.Text, -1) = True Then MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Return "" ''单据编号被使用无效结束
                End If
                ' A pending slip being promoted to approved must not collide with an
                ' already-approved slip under the typed number. The third argument of 1 selects
                ' that check, while -1 above checks any use.
                If (Sou_djbh <> "") And (Sou_Dj_Sh_Flag = False) And (Dj_Sh_Flag = True) Then
                    If Check_Djbh_Exist_Flag("外加工验收单", TxtDjbh.Text, 1) = True Then MessageBox.Show("当前单据编号已经被审核,请检查！" + vbCrLf + vbCrLf + "1.是否重复审核此单据" + vbCrLf + "2.可以修改单据编号,再保存审核") : Return ""
                End If
                ' An approved source slip is reverted before deletion. Both steps are inside the
                ' transaction, so a later failure undoes them.
                If Sou_Dj_Sh_Flag = True Then If Dj_ZF(Sou_djbh) = False Then Return "" '' 如果是已经审核的单据，将其反审核
                ' The old rows under the source number are deleted and then re-added below. Both steps
                ' share one transaction, so a later failure restores the original slip.
                If Ywdj_Del(New String() {Sou_djbh}, "外加工验收单", True, False, False) = False Then Return "" '' 如果单据已经存在，删除已有的单据
            Else
                ' For a new slip, a number that is already taken is silently replaced with a
                ' freshly generated one. A free number instead advances the stored serial counter
                ' past it.
                If Check_Djbh_Exist_Flag("外加工验收单", TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = GetORSet_New_Djbh("外加工验收单", True, True)
                Else
                    ''修正单据的流水号
                    Compute_Djbh_Lsh_And_Update_Currlsh("外加工验收单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
            End If



            ''ADD
            Ywdj_Zb_Init(DJZB)
            DJMXB = Nothing

            DJZB.Ywlx = "外加工验收单" : DJZB.Djbh = TxtDjbh.Text : DJZB.Dwbh = Uc_Gys1.GetBh : DJZB.Dwlx = "供应商"
            DJZB.ZF = Dj_ZF_Flag : DJZB.Already_SH_Flag = Dj_Sh_Flag
            DJZB.rq = DTPrq.Value : DJZB.Yxrq = DTPyxrq.Value.ToString(OC_format_Date) : DJZB.Jsr = CmbJsr.GetGh
            DJZB.Dj_State = cmbDj_State.Text : DJZB.Jqbh = OC_Curr_jqbh : DJZB.Zdr = OC_Curr_Gh
            ' CDec throws on a label that is not a number; the Catch then rolls back and reports
            ' the failure.
            DJZB.Hjsl = CDec(LBhjsl.Text) : DJZB.Hjpd_Qsl = CDec(lbhjbhgsl.Text) : DJZB.Hjpd_Yksl = CDec(lbhjhgsl.Text) ''合计

            DJZB.djbz = cmbdjbz.Text
            DJZB.Sendywlx = cmbsendywlx.Text
            DJZB.SendBz = cmbsendbz.Text
            DJZB.Scrw_Djbh = txtscrwdh.Text

            Mxb_Num = -1
            Dim cpbh As String
            ' Grid rows with a blank product code are skipped, so detail indexes count only filled
            ' rows. For example, grid rows 0, 2 and 3 with products become DJMXB(0..2). Mxb_Num
            ' starts at -1 and DJMXB stays Nothing if no row qualifies.
            For i As Integer = 0 To DGV.Rows.Count - 1
                cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If cpbh = "" Then Continue For
                Mxb_Num += 1
                ReDim Preserve DJMXB(Mxb_Num)
                Ywdj_Mxb_Init(DJMXB(Mxb_Num))

                DJMXB(Mxb_Num).djbh = DJZB.Djbh : DJMXB(Mxb_Num).Ywlx = "外加工验收单" : DJMXB(Mxb_Num).Already_SH_Flag = Dj_Sh_Flag

                DJMXB(Mxb_Num).Cpbh = cpbh : DJMXB(Mxb_Num).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("总数量").Value.ToString)
                DJMXB(Mxb_Num).PD_Qsl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不合格数量").Value.ToString)
                DJMXB(Mxb_Num).PD_yksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("合格数量").Value.ToString)
                DJMXB(Mxb_Num).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
            Next

            If Ywdj_Add(DJZB, DJMXB, Nothing) = False Then Return "" ''保存单据

            ' The history entry records "新增单据" when there was no source number and "更改单据"
            ' otherwise, plus "正式单" or "待审核" from the chosen save type.
            If Dj_Operation_History_Add("外加工验收单", DJZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""

            If ywdj_pic.ywdj_pic.ywdj_save("外加工验收单", TxtDjbh.Text, Me.UC_ywdj_pic_list1) = False Then Return ""


            CNmain.Commit() : Eff = False

            ' Approval is a separate committed step. If DJ_SH fails, the slip remains saved, but
            ' Save_dj returns "" and skips the completion message.
            If DJZB.Already_SH_Flag = True Then
                If DJ_SH(DJZB.Djbh, False, False, False) = False Then Return ""
            End If
            Me.Cursor = Cursors.Default
            ' Later saves from this form are treated as edits of the number just saved.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" + vbCrLf + vbCrLf + "单据编号:" + TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return Me.TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Eff Then CNmain.Rollback()
            MsgBox("单据保存失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical) : Return ""
        Finally
            If (Not IsNothing(MyRec)) Then MyRec.Close()
            Me.Cursor = Cursors.Default
            If Eff Then CNmain.Rollback()
        End Try
    End Function

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' Check_Qx runs after the grid settings dialog closes, so permission-based UI state is
        ' re-applied to any changed columns.
        Dim MyFrm As frmDgvMenu : MyFrm = New frmDgvMenu(Me, DGV, "", Nothing, Nothing) : If MyFrm Is Nothing OrElse MyFrm.IsDisposed Then Exit Sub
        MyFrm.Left = MousePosition.X : MyFrm.Top = MousePosition.Y
        MyFrm.ShowDialog() : MyFrm.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information) : Exit Sub
        ' Reads the product code of the current row; the guard above prevents a null CurrentRow.
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Each row-removal action recalculates the totals so the total labels read by Save_dj stay
        ' in step with the grid.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV) : Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号") : Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True) : Re_Cmp_HjVal()
    End Sub
    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim In_Data As New Class_MyInData
        Dim FRM As New frmIn_Data("外加工验收单", In_Data)
        ''设置窗口位
        FRM.Left = MousePosition.X : FRM.Top = MousePosition.Y - 30
        ' Keeps the import dialog on screen. For example, with screen height 1080, form height 400
        ' and mouse Y 900, Top is 870, and 870 + 400 exceeds 1080, so Top becomes 1080 - 400 - 50
        ' = 630.
        If FRM.Top + FRM.Height > Screen.PrimaryScreen.Bounds.Height Then FRM.Top = Screen.PrimaryScreen.Bounds.Height - FRM.Height - 50
        Dim Dlg_Result As Windows.Forms.DialogResult = FRM.ShowDialog
        FRM.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, In_Data, True)
    End Sub
    ''' <summary>
    ''' Inserts imported records into the grid starting at Start_Row, filling both total and
    ''' qualified quantity from IN_SL. Records that Add_row rejects are collected in MyInData's
    ''' error list and shown only when Prompt_Flag is set. An empty import (IN_Rec_num = -1) returns
    ''' False through Nothing.
    ''' </summary>
    Public Function 导入增加行(Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Proc_Win As frmproc_in = Nothing
        Try
            ''检查
            If MyInData.IN_Rec_num = -1 Then Return Nothing

            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            Proc_Win = New frmproc_in(1, MyInData.IN_Rec_num + 1) : Proc_Win.Show(Me)
            MyInData.InData_Err_Init()
            ''设置信息
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh) ''供应商
            ' The remark is copied only when it is non-empty and differs from the marker string.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz ''单据备注
            txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh
            Dim Start_Dgv_Row As Integer
            Start_Dgv_Row = Start_Row
            ''导入增加行数据
            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num
                ' The progress window can stop the import early; DoEvents lets it process that
                ' input during the loop.
                If Proc_Win.Get_End_Flag = True Then Exit For
                Proc_Win.Add_1()
                Application.DoEvents()
                If Start_Dgv_Row > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                ' A target row that already holds a product gets an empty row inserted in front of
                ' it, so existing rows shift down and are never overwritten.
                If DGV.Rows.Item(Start_Dgv_Row).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Start_Dgv_Row, 1) ''不是空行插入空行
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(i), Start_Dgv_Row, "外加工验收单", Uc_Gys1.GetBh) = False Then
                    ' Error entries use 1-based positions, so the first record is reported as 1.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    DGV.Rows.Item(Start_Dgv_Row).Cells("总数量").Value = MyInData.IN_SL(i) : DGV.Rows.Item(Start_Dgv_Row).Cells("合格数量").Value = MyInData.IN_SL(i)
                    Re_Cmp_RowVal(Start_Dgv_Row, "总数量") ''新增
                    Re_Cmp_RowVal(Start_Dgv_Row, "合格数量") ''新增
                End If
                ' The target row advances even when Add_row fails, so each record consumes one
                ' grid position.
                Start_Dgv_Row += 1 : Next
            If Proc_Win.Visible = True Then Proc_Win.Close()
            ' Single-line If: the row clamp and the current-cell move both run only when the
            ' insert position passed the last grid row.
            If Start_Dgv_Row > DGV.Rows.Count - 1 Then Start_Dgv_Row = DGV.Rows.Count - 1 : DGV.CurrentCell = DGV.Rows(Start_Dgv_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name) ''改变当前Cell位置
            ' When the loop runs to the end, i finishes one past IN_Rec_num. For example, with 3
            ' records (IN_Rec_num = 2) i ends at 3 and is clamped to 2. After a stop, i is the
            ' first record not read, so it steps back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            If Prompt_Flag Then MyInData.InData_Err_Disp_Report(i, "")
            Return True
        Catch ex As Exception
            If Proc_Win IsNot Nothing AndAlso Proc_Win.Visible Then Proc_Win.Close()
            MessageBox.Show("导入记录数据失败!" + vbCrLf + ex.Message) : Return False
        Finally
            ' Totals are recalculated in the Finally, so they are refreshed after both success and
            ' failure.
            Call Re_Cmp_HjVal()
        End Try
    End Function

End Class
