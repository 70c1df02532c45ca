' Handles approving, un-approving, deleting and saving an outsourced processing order from this
' form, plus the grid editing menus and row import. Save_dj validates the order, asks whether to
' save as approved, and then works inside one CNmain transaction. In that transaction it deletes
' the old order or assigns a number, fills ZB from the header controls and MX from grid rows that
' have a product code, and writes them with history and pictures. It commits and only then calls
' DJ_SH if approval was chosen. DJ_SH and DJ_CxSH follow the same pattern: permission check, state
' checks, then one transaction that changes the approved state and logs history. Grid-changing
' handlers end with Re_Cmp_HjVal so the total labels, which Save_dj parses back with CDec, match
' the rows.
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_wtwjgd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Save_dj from the save-type dialog, True on Yes and False on No. It is copied into ZB
    ''' and every MX row and decides whether DJ_SH runs after commit.
    ''' </summary>
    Public Property Dj_Sh_Flag As Boolean
    ''' <summary>
    ''' Copied into ZB.ZF on save; nothing here assigns it.
    ''' </summary>
    Public Property Dj_ZF_Flag As Boolean

    '*******************************************************************************
    '* 功能描述: 单据审核，通过Ywdj_Set_State设置单据为已审核状态
    '*******************************************************************************
    Public Function DJ_SH(ByVal Djbh As String, _
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                          ByVal Check_Dj_State_Flag As Boolean) As Boolean
        ' Tracks whether a transaction is open. An early Return between BeginTransaction and
        ' Commit leaves it True, so the Finally block rolls that work back.
        Dim LOC_Trans_STATUS As Boolean
        Dim SQL As String
        Dim Command As System.Data.OleDb.OleDbCommand
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        LOC_Trans_STATUS = False  'Ture启动事务，False关闭事务
        Try
            ' A failed permission check returns False before any database work.
            If OC_Check_Ygqx("委托外加工单_存为正式单", True, "") = False Then
                Return False
            End If
            '2010/10/17添加,解决已作废单据再审核问题
            If Check_Dj_State_Flag = True Then
                If Ywdj_Read_State(Djbh, "委托外加工单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "委托外加工单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            ' The state change and the history entry share one transaction, so an approval is
            ' never kept without its log record.
            CNmain.BeginTransaction()
            LOC_Trans_STATUS = True
            ' A False from either call returns without a message; the rollback then happens in
            ' Finally because LOC_Trans_STATUS is still True.
            If Ywdj_Set_State(Djbh, "委托外加工单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("委托外加工单", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            ' Clearing the flag right after Commit stops Finally from rolling back committed work.
            LOC_Trans_STATUS = False
            Return True
        Catch ex As Exception
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function

    '******************************************************
    '* 撤消单据审核
    '******************************************************
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim LOC_Trans_STATUS As Boolean
        Dim SQL As String
        Dim Command As System.Data.OleDb.OleDbCommand
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        LOC_Trans_STATUS = False  'Ture启动事务，False关闭事务
        Try
            If OC_Check_Ygqx("委托外加工单_存为正式单", True, "") = False Then
                Return False
            End If
            ' Unlike DJ_SH, these state checks always run, so voided orders and orders not
            ' currently approved are refused before any prompt.
            If Ywdj_Read_State(Djbh, "委托外加工单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "委托外加工单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            ' With Prompt_Flag True the user must confirm; answering No returns False and nothing
            ' is changed.
            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            CNmain.BeginTransaction()
            LOC_Trans_STATUS = True
            ' Passing False to the same state call clears the approved state that DJ_SH sets, and
            ' the reversal is logged in the same transaction.
            If Ywdj_Set_State(Djbh, "委托外加工单", "已审核", False) = False Then Return False
            If Dj_Operation_History_Add("委托外加工单", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            LOC_Trans_STATUS = False
            Return True
        Catch ex As Exception
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
            If Not IsNothing(Reader) Then Reader.Close()
        End Try
    End Function

    '******************************************************
    '* 删除单据
    '******************************************************
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' The delete routine takes an array of numbers, so the single number is wrapped in a
        ' one-element array.
        Dim Djbh_List(0) As String
        Djbh_List(0) = Djbh
        Return Ywdj_Del(Djbh_List, "委托外加工单", False, True, True)
    End Function

    '******************************************************
    '* 保存单据，成功返回单据编号，失败返回空串
    '******************************************************
    Private Function Save_dj() As String
        ' Every failure or cancel path returns an empty string, so callers test the result against
        ' "" to detect success.
        Dim LOC_Trans_STATUS As Boolean = False  'Ture启动事务，False关闭事务
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim MySp As New Class_SP
        Dim frmSave As Frmdjsavetype_select
        Dim MX() As _DJStruct_Ywdj_MX
        Dim Mx_num As Integer
        Dim Ret As Integer
        Dim ZB As _DJStruct_Ywdj_ZB
        Dim Cpbh As String
        Dim row_no As Integer
        Dim Del_Djbh() As String
        Try
            Mx_num = -1
            ' These checks run before the dialog and before any transaction, so a False here
            ' aborts with nothing written.
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            frmSave = New Frmdjsavetype_select("委托外加工单")
            If frmSave Is Nothing OrElse frmSave.IsDisposed Then Return ""
            ' When an approved order is being edited, the dialog's btnyd button is hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then frmSave.btnyd.Visible = False
            Ret = frmSave.ShowDialog()
            frmSave.Dispose()
            ' Yes saves as approved and No saves as pending. Any other dialog result, such as
            ' closing it, cancels the save.
            Select Case Ret
                Case Windows.Forms.DialogResult.Yes
                    Dj_Sh_Flag = True
                Case Windows.Forms.DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            ' The transaction opens before the number checks, so every Return "" from here until
            ' Commit is undone by the Finally rollback.
            CNmain.BeginTransaction()
            LOC_Trans_STATUS = True

            ' A non-empty Sou_djbh means an existing order is being edited; an empty one means a
            ' new order.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                ' The comparison ignores case, so changing only the letter case of the number
                ' skips the existence check. Any other change must not clash with an existing
                ' order.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("委托外加工单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' Turning a pending order into an approved one is refused if the number already
                ' shows up in the check made with 1 instead of -1.
                If Sou_djbh <> "" And Not Sou_Dj_Sh_Flag And Dj_Sh_Flag Then
                    If Check_Djbh_Exist_Flag("委托外加工单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If
                ' An approved order being edited is voided first, then the rows under the source
                ' number are deleted, so Ywdj_Add below writes the order fresh instead of
                ' duplicating it.
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                ' Old rows are deleted under Sou_djbh, not the edited number, so a renamed order
                ' leaves no copy under its old number.
                ReDim Del_Djbh(0)
                Del_Djbh(0) = Sou_djbh
                If Ywdj_Del(Del_Djbh, "委托外加工单", True, False, False) = False Then Return ""
            Else
                ' For a new order, a number already in use is replaced in TxtDjbh by a newly
                ' generated one, and the order is saved under that number. Otherwise the typed
                ' number is passed to Compute_Djbh_Lsh_And_Update_Currlsh.
                If Check_Djbh_Exist_Flag("委托外加工单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("委托外加工单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("委托外加工单", TxtDjbh.Text)
                End If
                ' This is checked after generation, so it still fails if no number came back.
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            '单据主表
            ZB = Nothing
            ' ZB is reset and initialised first, so any field not assigned below keeps its initial
            ' value.
            Ywdj_Zb_Init(ZB)
            MX = Nothing
            ZB.Ywlx = "委托外加工单"
            ZB.Djbh = TxtDjbh.Text
            ZB.Dwbh = Uc_Gys1.GetBh
            ZB.Dwlx = "供应商"
            ZB.ZF = Dj_ZF_Flag
            ZB.Already_SH_Flag = Dj_Sh_Flag
            ZB.rq = DTPrq.Value
            ZB.Yxrq = DTPyxrq.Value.ToString(OC_format_Date)
            ZB.Jsr = CmbJsr.GetGh
            ZB.Dj_State = cmbDj_State.Text
            ZB.Jqbh = OC_Curr_jqbh
            ZB.Zdr = OC_Curr_Gh
            ZB.djbz = cmbdjbz.Text
            ZB.Fkfs = cmbfkfs.Text
            ZB.Jhfs = cmbjhfs.Text
            ZB.Fzr = cmbfzr.Text
            ZB.Other_ydsx = TxtOther_ydsx.Text
            ' CDec parses the labels written by Re_Cmp_HjVal. Non-numeric text throws, and the
            ' Catch rolls the save back.
            ZB.Hjsl = CDec(LBhjsl.Text)
            ZB.Hjzl = CDec(lbhjzl.Text)
            ZB.Hjje = CDec(lbhjje.Text)
            ZB.Sendywlx = cmbsendywlx.Text
            ZB.SendBz = cmbsendbz.Text

            '单据明细表
            Mx_num = -1
            ' Rows without a product code are skipped and Mx_num counts only kept rows, so MX has
            ' no gaps. Example: rows with codes A, empty, B give MX(0)=A, MX(1)=B and Mx_num 1. If
            ' no row has a code, MX stays Nothing.
            For row_no = 0 To DGV.Rows.Count - 1
                Cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(row_no).Cells("产品编号").Value.ToString)
                If Cpbh = "" Then Continue For
                Mx_num = Mx_num + 1
                ' ReDim Preserve grows MX by one slot for each kept row and keeps the earlier
                ' entries.
                ReDim Preserve MX(Mx_num)
                Ywdj_Mxb_Init(MX(Mx_num))
                MX(Mx_num).djbh = ZB.Djbh
                MX(Mx_num).Ywlx = "委托外加工单"
                MX(Mx_num).Already_SH_Flag = Dj_Sh_Flag
                MX(Mx_num).Cpbh = Cpbh
                MX(Mx_num).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("数量").Value.ToString)
                MX(Mx_num).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("单价").Value.ToString)
                MX(Mx_num).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("折扣").Value.ToString)
                MX(Mx_num).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("税率").Value.ToString)
                MX(Mx_num).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("金额").Value.ToString)
                MX(Mx_num).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(row_no).Cells("备注").Value.ToString)
                MX(Mx_num).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("单品重量").Value.ToString)
                MX(Mx_num).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_no).Cells("重量小计").Value.ToString)
            Next

            ' Order data, history and pictures are written in the same transaction, so a failure
            ' in any of them discards all three.
            If Ywdj_Add(ZB, MX, Nothing) = False Then Return ""
            ' The history entry records 新增单据 or 更改单据 depending on whether Sou_djbh was empty, and
            ' 正式单 or 待审核 depending on the chosen save type.
            If Dj_Operation_History_Add("委托外加工单", ZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""
            If ywdj_pic.ywdj_pic.ywdj_save("委托外加工单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            CNmain.Commit()
            LOC_Trans_STATUS = False

            ' DJ_SH runs after Commit because it opens its own transaction on CNmain, and False
            ' skips its state checks. If it fails, the saved order stays pending but Save_dj still
            ' returns "".
            If ZB.Already_SH_Flag Then
                If DJ_SH(ZB.Djbh, False, False) = False Then Return ""
            End If

            Me.Cursor = Cursors.Default
            ' Pointing Sou_djbh at the saved number makes a second save an edit of this order
            ' rather than a new one.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text, MsgBoxStyle.OkOnly)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(Reader) Then Reader.Close()
            Me.Cursor = Cursors.Default
            If LOC_Trans_STATUS = True Then CNmain.Rollback()
        End Try
    End Function

    '************************************************************************************
    '* Dgv操作
    '************************************************************************************
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmMenu As frmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If frmMenu Is Nothing OrElse frmMenu.IsDisposed Then Exit Sub
        frmMenu.Left = MousePosition.X
        frmMenu.Top = MousePosition.Y
        frmMenu.ShowDialog()
        frmMenu.Dispose()
        ' Check_Qx runs after the grid settings dialog has closed and been disposed.
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    Private Sub Look_Doc()

        ' Without a current row there is no product code to read, so the method stops with a
        ' message.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Totals are recomputed after each delete so the labels, which Save_dj reads back, match
        ' the remaining rows.
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Call Re_Cmp_HjVal()
    End Sub

    '******************************************************************************************
    '* 单据导入数据处理
    '******************************************************************************************
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Rows are inserted starting at the current row, so import needs one.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim frm As frmIn_Data
        Dim In_Data As Class_MyInData = New Class_MyInData
        frm = New frmIn_Data("委托外加工单", In_Data)
        frm.Left = MousePosition.X
        frm.Top = MousePosition.Y - 30
        ' If the dialog's bottom would pass the primary screen height, it is moved up to leave a
        ' 50 pixel margin.
        If frm.Top + frm.Height > Screen.PrimaryScreen.Bounds.Height Then
            frm.Top = Screen.PrimaryScreen.Bounds.Height - frm.Height - 50
        End If
        Dim Dlg_Result As Windows.Forms.DialogResult = frm.ShowDialog
        frm.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' Import starts at the current row and shows the error report at the end, because
        ' Prompt_Flag is True.
        Call 导入增加行(DGV.CurrentRow.Index, In_Data, True)
    End Sub

    '************************************************************************************
    '* 功能描述: 从Excel表导入的数据，增加行到DGV表格
    '************************************************************************************
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm_in As frmproc_in
        Dim Jump_Rows As Integer
        Dim row_no As Integer
        Try
            Try
                ' IN_Rec_num is the last record index, so -1 means nothing to import and
                ' IN_Rec_num + 1 is the count given to the progress form. The outer Finally still
                ' recomputes totals on this early return.
                If MyInData.IN_Rec_num = -1 Then
                    Return False
                End If
                ' Moving the current cell and calling EndEdit commits any pending cell edit before
                ' rows are inserted.
                DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
                DGV.EndEdit()
                frm_in = New frmproc_in(1, MyInData.IN_Rec_num + 1)
                frm_in.Show(Me)
                MyInData.InData_Err_Init()

                ' The supplier control is set only when the import returned a supplier code.
                If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then
                    Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
                End If

                ' Jump_Rows is the next grid row to fill. It advances only when a row is added, so
                ' after a failed product the same row is reused.
                Jump_Rows = Start_Row
                For row_no = 0 To MyInData.IN_Rec_num
                    ' The loop stops early when the progress form reports its end flag; DoEvents
                    ' keeps that form responsive meanwhile.
                    If frm_in.Get_End_Flag Then Exit For
                    frm_in.Add_1()
                    System.Windows.Forms.Application.DoEvents()
                    ' An empty row is appended past the grid end, or inserted when the target row
                    ' already holds a product, so imports never overwrite existing products.
                    If Jump_Rows > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                    If DGV.Rows(Jump_Rows).Cells("产品编号").Value.ToString <> "" Then
                        DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Jump_Rows, 1)
                    End If
                    '改为统一增加行函数
                    If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(row_no), Jump_Rows, "委托外加工单", Uc_Gys1.GetBh) = False Then
                        ' Failed records are logged with their 1-based position for the report.
                        MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(row_no), row_no + 1)
                    Else

                        DGV.Rows(Jump_Rows).Cells("数量").Value = MyInData.IN_SL(row_no)
                        ' Price, discount and tax cells are written only when the imported value
                        ' differs from -987654321; otherwise they keep what Add_row placed there.
                        If MyInData.IN_DJ(row_no) <> -987654321 Then DGV.Rows(Jump_Rows).Cells("单价").Value = MyInData.IN_DJ(row_no)
                        If MyInData.IN_ZK(row_no) <> -987654321 Then DGV.Rows(Jump_Rows).Cells("折扣").Value = MyInData.IN_ZK(row_no)
                        If MyInData.IN_SuiLi(row_no) <> -987654321 Then DGV.Rows(Jump_Rows).Cells("税率").Value = MyInData.IN_SuiLi(row_no)
                        ' The row's derived cells are recomputed from the new quantity before
                        ' moving on.
                        Call Re_Cmp_RowVal(Jump_Rows, "数量")
                        Jump_Rows = Jump_Rows + 1
                    End If
                Next
                If frm_in.Visible Then frm_in.Close()
                ' If the last fill ran past the grid, the current cell moves to the last row in
                ' the same column.
                If Jump_Rows > DGV.Rows.Count - 1 Then
                    Jump_Rows = DGV.Rows.Count - 1
                    DGV.CurrentCell = DGV.Rows(Jump_Rows).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                End If
                ' A full loop leaves row_no at IN_Rec_num + 1, so it is clamped to the last index.
                ' After Exit For it is the first record not read, so it steps back one.
                If row_no > MyInData.IN_Rec_num Then row_no = MyInData.IN_Rec_num Else row_no = row_no - 1
                If Prompt_Flag = True Then
                    MyInData.InData_Err_Disp_Report(row_no, "")
                End If
                Return True
            Catch ex As Exception
                If frm_in IsNot Nothing AndAlso frm_in.Visible Then frm_in.Close()
                MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
                Return False
            End Try
        Finally
            '更新合计字段的值
            Call Re_Cmp_HjVal()
        End Try
    End Function

    Private Function Re_Cmp_HjVal() As Boolean

        Dim Hj_Sl As Decimal
        Dim Hj_je As Decimal
        Dim Hj_Zl As Decimal
        Dim row_no As Integer
        Try
            Hj_Sl = 0
            Hj_je = 0
            Hj_Zl = 0
            ' Only rows with a product code count, and non-numeric quantity, amount or weight
            ' cells are skipped rather than failing. Example: rows (2, 10.5) and (3, blank amount)
            ' give a quantity of 5 and an amount of 10.5.
            For row_no = 0 To DGV.Rows.Count - 1
                If DGV.Rows(row_no).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(row_no).Cells("数量").Value) Then Hj_Sl = Hj_Sl + DGV.Rows(row_no).Cells("数量").Value
                    If IsNumeric(DGV.Rows(row_no).Cells("金额").Value) Then Hj_je = Hj_je + DGV.Rows(row_no).Cells("金额").Value
                    If IsNumeric(DGV.Rows(row_no).Cells("重量小计").Value) Then Hj_Zl += DGV.Rows(row_no).Cells("重量小计").Value
                End If
            Next

            ' The amount uses LOA_Str_dj_xsd while quantity and weight use OC_format_Num. Save_dj
            ' converts these strings back with CDec.
            LBhjsl.Text = Hj_Sl.ToString(OC_format_Num)
            lbhjje.Text = Hj_je.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = Hj_Zl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Class
