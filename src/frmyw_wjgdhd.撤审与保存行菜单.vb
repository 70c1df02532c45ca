' Handles the outsourced-processing arrival note form: saving, reversing approval, deleting,
' creating an acceptance note from a stored arrival note, and grid editing. Save_dj copies the
' header controls and the grid rows into a header struct and a detail array. It writes them inside
' a CNmain transaction, commits, and then runs DJ_SH when the note is saved as approved. DJ_CxSH
' reverses approval inside its own transaction. Import and row-deletion handlers change the grid
' and then call Re_Cmp_HjVal, which refreshes the total labels that Save_dj later copies into the
' header.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH
Imports lanrinia.MyYgxx
Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

#Region "全局变量"

#End Region

    ''' <summary>
    ''' 根据到货单 源单据
    ''' </summary>
    ''' <param name="djbh"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Creat_wjgysd(ByVal djbh As String) As Boolean
        ' A setting of 0 turns the feature off and returns False at once; any other value
        ' continues.
        If LOA_Int_wjgdhd_djsh_auto_creat_wjgysd = 0 Then Return False
        ' Fails only when both rights are missing, so either saving right on the acceptance note
        ' is enough; because the operator is And, both checks are always evaluated.
        If OC_Check_Ygqx("外加工验收单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工验收单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有外加工验收单【保存为待审核单、正式单】的权限！")
            Return False
        End If
        ' Read_Dj loads the stored arrival note into this helper; a Rec_num of -1 afterwards means
        ' no note with that number was found.
        Dim ddjdj As New frmFrom_djbh_in("")
        Call ddjdj.Read_Dj(djbh, "外加工到货单")
        If ddjdj.Rec_num = -1 Then
            MessageBox.Show("不能找到单据:" & djbh & "'，生成外加工验收单失败！")
            Return False
        End If
        ' These arrays run parallel to Spbh because Cread_YwDj takes one value per item row, even
        ' for fields that are the same for every row.
        Dim Dwmc() As String, Jhrq() As Date, Djbz() As String
        ReDim Dwmc(ddjdj.Spbh.GetUpperBound(0))
        ReDim Jhrq(ddjdj.Spbh.GetUpperBound(0))
        ReDim Djbz(ddjdj.Spbh.GetUpperBound(0))
        ' Every row gets the same header supplier name, date and remark; a note with 3 item rows
        ' yields three identical copies of each.
        For I = 0 To ddjdj.Spbh.GetUpperBound(0)
            '更改为从单头获取
            Dwmc(I) = Gys.Get_Gys_Mc(ddjdj.Ret_Dwbh)
            Jhrq(I) = ddjdj.Ret_Jhrq
            Djbz(I) = ddjdj.Ret_Djbz
        Next
        ' The result is whatever Cread_YwDj returns; item codes, quantities, prices and order
        ' numbers are passed straight from the loaded note.
        Return Cread_YwDj("外加工验收单", ddjdj.Spbh, ddjdj.SL, ddjdj.Dj, Dwmc, _
                                       ddjdj.DDbh, Jhrq, Djbz)

    End Function
#Region "Do"
    '''<summary>
    ''' 外加工到货单 Do操作 
    '''<param name="Check_FKC_Flag">主要是根据编辑需求</param>
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Dj_Do(ByVal djbh As String, ByVal Check_FKC_Flag As Boolean)
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region
#Region "Undo"
    ''' <summary>
    ''' 外加工到货单 Undo操作 
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Dj_UNDo(ByVal djbh As String)
        ' DJ_CxSH stops and rolls back when this returns False; on an exception it shows the note
        ' number and returns False.
        Try

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region


#Region "撤销审核"
    ''' <summary>
    ''' 这个是针对外部调用的，此窗体查询新单据时，调用此函数即可。
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        ' Marks whether this call opened a transaction, so Catch and Finally roll back only while
        ' it is open; it is cleared right after Commit.
        Dim Trans_Flag As Boolean = False
        Dim DR As OleDbDataReader = Nothing
        Try


            ' Reversing approval requires the "save as formal" right on the arrival note.
            If OC_Check_Ygqx("外加工到货单_存为正式单", True, "") = False Then Return False

            ' The voided state is checked first, so a voided note gets the voided message even if
            ' it was also approved.
            If Ywdj_Read_State(Djbh, "外加工到货单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            ' Only an approved note can continue; a pending note is rejected here.
            If Ywdj_Read_State(Djbh, "外加工到货单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            ' When Prompt_Flag is False, the state changes without asking for confirmation.
            If Prompt_Flag Then
                If DialogResult.No = MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", _
                                     "撤消审核", _
                                     MessageBoxButtons.YesNo) Then Return False
            End If
            ' The undo, the state change and the history record succeed or fail together; an early
            ' Return False leaves Trans_Flag True, so Finally rolls the transaction back.
            CNmain.BeginTransaction()
            Trans_Flag = True

            If Dj_UNDo(Djbh) = False Then Return False
            If Ywdj_Set_State(Djbh, "外加工到货单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("外加工到货单", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Trans_Flag = False
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If IsNothing(DR) = False Then DR.Close()
        End Try

    End Function
#End Region
#Region "删除单据"

    ''' <summary>
    ''' 这个是属于外部调用删除过来的:
    ''' 因为采购到货单删除，会影响次数的值，所以需要删除此采购Rk单
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' Deletes just this one number through the shared Ywdj_Del, with a different flag
        ' combination from the one Save_dj uses when rewriting an edited note.
        Return Ywdj_Del(New String() {Djbh}, "外加工到货单", False, True, True)
    End Function
#End Region

#Region "保存"
    ''' <summary>
    ''' Returns the saved note number on success and an empty string on any check failure,
    ''' cancellation or exception.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Trans_Flag As Boolean = False
        Dim Trs As OleDbDataReader = Nothing
        Dim Spbh As String
        Dim OP_Flag As Integer
        Dim mYwdj_zb As _DJStruct_Ywdj_ZB
        Dim mywdj_mx() As _DJStruct_Ywdj_MX
        Dim mSP As New Class_SP
        Dim Ret As Integer

        Try
            OP_Flag = -1
            ' These checks run before the save-type dialog and before any transaction, so a
            ' failure here leaves the database untouched.
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""
            Dim Frmdjsavetype_select As New Frmdjsavetype_select("外加工到货单")
            If Frmdjsavetype_select Is Nothing OrElse Frmdjsavetype_select.IsDisposed Then Return ""
            ' When editing a note that was already approved, the btnyd choice is hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then Frmdjsavetype_select.btnyd.Visible = False
            Ret = Frmdjsavetype_select.ShowDialog()
            Frmdjsavetype_select.Dispose()
            ' 6 and 7 are the values of DialogResult.Yes and No; Yes saves as approved, No saves
            ' as pending, and any other result, such as Cancel, aborts the save.
            Select Case Ret
                Case 6
                    Dj_Sh_Flag = True
                Case 7
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select
            Me.Cursor = Cursors.WaitCursor
            ' Every Return "" from here on leaves Trans_Flag True, so Finally rolls back whatever
            ' was written.
            CNmain.BeginTransaction()
            Trans_Flag = True
            ' A non-empty Sou_djbh means an existing note is being edited rather than a new one
            ' created.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                '如果修改前后的编号一样，则不需要检测是否已存在
                If Sou_djbh.ToUpper() <> TxtDjbh.Text.ToUpper() Then
                    If Check_Djbh_Exist_Flag("外加工到货单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' When a pending note is being approved in this save, the number is checked again
                ' with the argument 1 instead of -1.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("外加工到货单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An edited note is rewritten inside the transaction by deleting the rows under
                ' the source number and adding them again. An approved source note first goes
                ' through Dj_ZF.
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                If Ywdj_Del(New String() {Sou_djbh}, "外加工到货单", True, False, False) = False Then Return ""
            Else
                ' For a new note, a number already in use is replaced by a generated one;
                ' otherwise the serial counter is moved to match the typed number.
                If Check_Djbh_Exist_Flag("外加工到货单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("外加工到货单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("外加工到货单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If
            ' The header is reset and initialised on every save, and the detail array starts as
            ' Nothing and grows one row at a time.
            mYwdj_zb = Nothing
            Ywdj_Zb_Init(mYwdj_zb)
            mywdj_mx = Nothing
            mYwdj_zb.Ywlx = "外加工到货单"
            mYwdj_zb.Djbh = TxtDjbh.Text
            mYwdj_zb.Dwbh = Uc_Gys1.GetBh
            mYwdj_zb.Dwlx = "供应商"
            mYwdj_zb.ZF = Dj_ZF_Flag
            mYwdj_zb.Already_SH_Flag = Dj_Sh_Flag

            mYwdj_zb.rq = DTPrq.Value
            mYwdj_zb.Jhrq = DTPjhrq.Value.ToString(OC_format_Date)
            mYwdj_zb.Jsr = CmbJsr.GetGh
            mYwdj_zb.Dj_State = cmbDj_State.Text
            mYwdj_zb.Jqbh = OC_Curr_jqbh
            mYwdj_zb.Zdr = OC_Curr_Gh
            mYwdj_zb.djbz = cmbdjbz.Text
            ' The totals come from the labels filled by Re_Cmp_HjVal, so they reflect the last
            ' recalculation rather than being summed here.
            mYwdj_zb.Hjsl = LBhjsl.Text
            mYwdj_zb.Hjzl = lbhjzl.Text
            ' The amount total, and each row's price, tax and amount below, are fixed at zero.
            mYwdj_zb.Hjje = 0
            mYwdj_zb.Sendywlx = cmbsendywlx.Text
            mYwdj_zb.SendBz = cmbsendbz.Text
            mYwdj_zb.Scrw_Djbh = txtscrwdh.Text
            ' OP_Flag holds the last filled index, so starting at -1 puts the first kept row at 0;
            ' grid rows coded A, blank, B become entries 0=A and 1=B.
            OP_Flag = -1
            For I = 0 To DGV.Rows.Count - 1
                Spbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("产品编号").Value.ToString)
                If Spbh = "" Then
                    Continue For
                Else
                    OP_Flag = OP_Flag + 1
                    ReDim Preserve mywdj_mx(OP_Flag)
                    Ywdj_Mxb_Init(mywdj_mx(OP_Flag))
                    mywdj_mx(OP_Flag).djbh = mYwdj_zb.Djbh
                    mywdj_mx(OP_Flag).Ywlx = "外加工到货单"
                    mywdj_mx(OP_Flag).Already_SH_Flag = Dj_Sh_Flag
                    mywdj_mx(OP_Flag).Cpbh = Spbh
                    mywdj_mx(OP_Flag).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("到货数量").Value.ToString)
                    mywdj_mx(OP_Flag).Dj = 0
                    mywdj_mx(OP_Flag).ZK = 1
                    mywdj_mx(OP_Flag).SuiLi = 0
                    mywdj_mx(OP_Flag).je = 0
                    mywdj_mx(OP_Flag).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(I).Cells("备注").Value.ToString)
                    mywdj_mx(OP_Flag).Already_Rksl = 0            ' 已入库数量
                    mywdj_mx(OP_Flag).YqDhRq = ""
                    mywdj_mx(OP_Flag).SjDhRq = ""
                    mywdj_mx(OP_Flag).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("单品重量").Value.ToString)
                    mywdj_mx(OP_Flag).SjDhRq = ""
                    mywdj_mx(OP_Flag).DD_Djbh = ""
                End If


            Next
            ' If every grid row is blank, mywdj_mx is still Nothing when it is passed here.
            If Ywdj_Add(mYwdj_zb, mywdj_mx, Nothing) = False Then Return ""
            ' The history entry records "新增单据" for a new note or "更改单据" for an edit, together with
            ' the saved state.
            If Dj_Operation_History_Add("外加工到货单", mYwdj_zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""
            '保存图片
            If ywdj_pic.ywdj_pic.ywdj_save("外加工到货单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""
            ' The commit comes before DJ_SH, so approval runs on stored rows; if approval fails,
            ' the saved note stays and the function still returns "".
            CNmain.Commit()
            Trans_Flag = False
            '审核操作
            If mYwdj_zb.Already_SH_Flag Then
                If DJ_SH(mYwdj_zb.Djbh, False, False, False) <> True Then Return ""
            End If

            Me.Cursor = Cursors.Default
            ' Storing the saved number makes the next save on this form an edit of this note.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Call Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Trans_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Trs) = False Then Trs.Close()
            Me.Cursor = Cursors.Default
            If Trans_Flag Then CNmain.Rollback()
        End Try
    End Function
#End Region


#Region "表格设置"
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        ' The grid settings dialog opens at the mouse position, and Check_Qx runs again after it
        ' closes.
        Dim mfrmDgvMenu As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If mfrmDgvMenu Is Nothing OrElse mfrmDgvMenu.IsDisposed Then Exit Sub
        mfrmDgvMenu.Left = MousePosition.X
        mfrmDgvMenu.Top = MousePosition.Y
        mfrmDgvMenu.ShowDialog()
        mfrmDgvMenu.Dispose()
        Check_Qx()

    End Sub

#End Region


#Region "编辑菜单"
    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

#End Region

#Region "编辑菜单"
    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product view for the code in the current row's 产品编号 cell.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        Else
            Call Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)

        End If
    End Sub
    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_Select_Row(DGV)

        ' The totals are recalculated so the labels match the rows that remain.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because imported items are inserted starting at that row.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim mfrmIn_Data As New frmIn_Data("外加工到货单", MyInData)
        mfrmIn_Data.Left = MousePosition.X
        mfrmIn_Data.Top = MousePosition.Y - 30
        If (mfrmIn_Data.Top + mfrmIn_Data.Height > Screen.PrimaryScreen.Bounds.Height) Then mfrmIn_Data.Top = Screen.PrimaryScreen.Bounds.Height - mfrmIn_Data.Height - 50
        Dim Dlg_Result As Windows.Forms.DialogResult = mfrmIn_Data.ShowDialog
        mfrmIn_Data.Dispose()
        ' Only an OK result proceeds to insert rows.
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, MyInData, True)
    End Sub

    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim mfrmproc_in As frmproc_in = Nothing
        Try
            Dim I As Integer
            ' IN_Rec_num is the last item index; -1 means there is nothing to import.
            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving the current cell and ending the edit commits any pending cell edit before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' A progress window runs from 1 to the item count; it is shown modeless so the loop
            ' keeps running.
            mfrmproc_in = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            mfrmproc_in.Show(Me)
            MyInData.InData_Err_Init()
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)

            ' Empty values and the value "-987654321" leave the remark box unchanged.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz

            txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh

            Dim Row As Integer = Start_Row
            ' A row that already holds a product gets an empty row inserted above it, so existing
            ' items move down instead of being overwritten; with a start row of 2 and a product in
            ' row 2, the item lands in row 2 and Row becomes 3.
            For I = 0 To MyInData.IN_Rec_num
                ' The loop stops early once the progress window's end flag is set.
                If mfrmproc_in.Get_End_Flag Then Exit For
                mfrmproc_in.Add_1()
                Application.DoEvents()
                If Row > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                If DGV.Rows(Row).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Row, 1)
                ' Row advances only on success, so a failed item's row is reused by the next item,
                ' and the failure is logged with its 1-based position.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(I), Row, "外加工到货单", Uc_Gys1.GetBh) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(I), I + 1)
                Else
                    DGV.Rows(Row).Cells("到货数量").Value = MyInData.IN_SL(I)
                    Re_Cmp_RowVal(Row, "到货数量")
                    Row = Row + 1
                End If
            Next
            If mfrmproc_in.Visible Then mfrmproc_in.Close()
            ' When the last insert ran past the grid, the row is clamped to the last row and the
            ' current cell moves there, keeping the same column.
            If Row > DGV.Rows.Count - 1 Then
                Row = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            If I > MyInData.IN_Rec_num Then I = MyInData.IN_Rec_num Else I = I - 1
            If Prompt_Flag Then Call MyInData.InData_Err_Disp_Report(I, "")

            Return True

        Catch ex As Exception
            If mfrmproc_in IsNot Nothing AndAlso mfrmproc_in.Visible Then mfrmproc_in.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are recalculated in Finally, so the labels stay in step with the grid even
            ' when the import fails partway.
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums 到货数量 over rows that have a product code and skip non-numeric quantities, so 3 and 2.5
    ''' give 5.5 in OC_format_Num. Hjzl is never added to, so the weight label always shows zero.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim Hjsl As Decimal = 0
            Dim Hjzl As Decimal = 0
            Dim Hjje As Decimal = 0
            For I = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(I).Cells("到货数量").Value) Then
                        Hjsl = Hjsl + CDec(DGV.Rows(I).Cells("到货数量").Value)
                    End If
                End If
            Next

            LBhjsl.Text = Hjsl.ToString(OC_format_Num)

            lbhjzl.Text = Hjzl.ToString(OC_format_Num)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
#End Region

End Class
