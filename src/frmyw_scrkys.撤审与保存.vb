' Saves, deletes and reverses approval of production acceptance slips (生产验收单) on this form, and
' handles the grid editing and import that feed them. Save_dj asks for a save type. Then, inside
' one CNmain transaction, it removes any earlier copy of the slip, writes the header and detail
' rows built from the grid, and logs history; approval through DJ_SH runs after the commit.
' DJ_CxSH undoes approval in its own transaction, running Dj_UNDo and the state change before the
' history entry. Grid edits and imports refresh the total labels through Re_Cmp_HjVal, and Save_dj
' copies those labels into the header, so they must be current before a save.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH

Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a 生产入库单 from an existing 生产验收单 and returns what Cread_YwDj returns. Each exit before
    ''' that call returns the default False.
    ''' </summary>
    Private Function Creat_scrkd(ByVal djbh As String) As Boolean
        ' A zero setting turns automatic creation off, and the method returns False without
        ' reading anything.
        If LOA_Int_scrkysd_djsh_auto_creat_scrkd = 0 Then
            Creat_scrkd = False
            Exit Function
        End If
        ' Uses And, not AndAlso, so both permission checks run. The method stops only when the
        ' user holds neither permission.
        If OC_Check_Ygqx("生产入库单_存为待审核单", False, "") = False And OC_Check_Ygqx("生产入库单_存为正式单", False, "") = False Then '权限检查
            MsgBox("权限不够:您没有生产入库单【保存为待审核单、正式单】的权限！", MsgBoxStyle.OkOnly)
            Exit Function
        End If
        '获取生产验收单-->生产入库单数据
        Dim frmFrom_djbh_in1 As New frmFrom_djbh_in("")
        frmFrom_djbh_in1.Read_Dj(djbh, "生产验收单")
        ' Rec_num of -1 means Read_Dj found no slip with this number.
        If frmFrom_djbh_in1.Rec_num = -1 Then
            MessageBox.Show("不能找到单据:" & djbh & "'，生成生产入库单失败！")
            Exit Function
        End If
        Dim DJywlx() As String
        Dim djrq() As Date
        Dim djBz() As String
        Dim i As Integer
        ' The three per-row arrays are sized to match Spbh, because Cread_YwDj takes parallel
        ' arrays with one entry per detail row.
        ReDim DJywlx(frmFrom_djbh_in1.Spbh.GetUpperBound(0))
        ReDim djrq(frmFrom_djbh_in1.Spbh.GetUpperBound(0))
        ReDim djBz(frmFrom_djbh_in1.Spbh.GetUpperBound(0))

        ' Every row receives the same header values (the name looked up from Ret_Dwbh, Ret_Jhrq
        ' and Ret_Djbz), repeated so the arrays line up with the detail arrays.
        For i = 0 To frmFrom_djbh_in1.Spbh.GetUpperBound(0)
            DJywlx(i) = Gys.Get_Gys_Mc(frmFrom_djbh_in1.Ret_Dwbh)
            djrq(i) = frmFrom_djbh_in1.Ret_Jhrq
            djBz(i) = frmFrom_djbh_in1.Ret_Djbz
        Next
        Creat_scrkd = Cread_YwDj("生产入库单", frmFrom_djbh_in1.Spbh, _
                                 frmFrom_djbh_in1.YkSL, _
                                 frmFrom_djbh_in1.Dj, _
                                 DJywlx, _
                                 frmFrom_djbh_in1.DDbh, _
                                 djrq, _
                                 djBz)

    End Function
    ''' <summary>
    ''' Returns True only when Dj_UNDo, the state change and the history entry all succeed and the
    ''' transaction commits. Prompt_Flag False skips the confirmation box.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, _
                                  ByVal Prompt_Flag As Boolean) As Boolean
        Dim Tr_Flag As Boolean  '事务处理标志
        Tr_Flag = False
        Dim DDR As OleDb.OleDbDataReader = Nothing
        '读取单据主表、明细表
        Try
            '检查处理时间权限
            If Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为正式单", True, "") = False Then
                ' The permission check runs before any state reads, so a user without the right
                ' sees no slip details.
                DJ_CxSH = False
                Exit Function
            End If
            '检查单据是否已经作废
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产验收单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                DJ_CxSH = False
                Exit Function
            End If
            '检查单据是否已经审核
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产验收单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                DJ_CxSH = False
                Exit Function
            End If

            If Prompt_Flag = True Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = MsgBoxResult.No Then
                    DJ_CxSH = False
                    Exit Function
                End If
            End If

            '开始事务处理            
            CNmain.BeginTransaction()
            ' From here on, each Exit Function leaves Tr_Flag True, so the Finally block rolls
            ' back the partly done work.
            Tr_Flag = True
            '取消库存数据
            If Dj_UNDo(Djbh) = False Then
                DJ_CxSH = False
                Exit Function
            End If

            '更改单据状态
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产验收单", "已审核", False) = False Then
                DJ_CxSH = False
                Exit Function
            End If
            '添加单据操作历史记录
            If Dj_Operation_History_Add("生产验收单", Djbh, _
                                         "撤消审核", "") = False Then
                DJ_CxSH = False
                Exit Function
            End If

            '提交事务处理
            CNmain.Commit()
            ' Clearing Tr_Flag after Commit stops the Finally block from rolling back committed
            ' work.
            Tr_Flag = False
            DJ_CxSH = True
        Catch ex As Exception
            If Tr_Flag = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            DJ_CxSH = False
        Finally
            If Tr_Flag = True Then CNmain.Rollback()
            If IsNothing(DDR) = False Then
                DDR.Close()
            End If

        End Try


    End Function
    ''' <summary>
    ''' Returns True straight away; the Catch branch only reports an exception message with the slip
    ''' number.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Check_FKC_Flag As Boolean)
        Try
            Dj_Do = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Dj_Do = False
        End Try

    End Function
    ''' <summary>
    ''' DJ_CxSH depends on this result: False stops the reversal before the state changes.
    ''' </summary>
    Private Function Dj_UNDo(ByVal djbh As String)
        Try
            Dj_UNDo = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Dj_UNDo = False
        End Try

    End Function
    ''' <summary>
    ''' Wraps the single slip number in a one-element array, because Ywdj_Del works on arrays of
    ''' numbers.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim Sou_djbh(0) As String
        Sou_djbh(0) = Djbh
        DJ_Del = Ywdj_Del(Sou_djbh, "生产验收单", False, True, True)

    End Function
#Region "保存单据"
    ''' <summary>
    ''' Returns the saved slip number. Any check failure, cancel or error returns an empty string.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Tr_Flag As Boolean
        Tr_Flag = False
        Dim DDR As OleDb.OleDbDataReader = Nothing
        Dim Cls_sp As New Class_SP
        Dim i, K As Integer
        Dim Scbh As String
        Dim Mxb_Ubound As Integer
        Try
            Mxb_Ubound = -1
            ' These three checks run before the dialog and the transaction, so a failure leaves
            ' nothing to roll back.
            If Mdl_公共子程序.END_QCJZ(False) = False Then Save_dj = "" : Exit Function '检查开启期初建账
            If Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Save_dj = "" : Exit Function
            If Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Save_dj = "" : Exit Function


            '保存菜单默认选项
            Dim Frmdjsavetype_select1 As New Frmdjsavetype_select("生产验收单")
            If (Frmdjsavetype_select1 Is Nothing OrElse Frmdjsavetype_select1.IsDisposed) Then
                Save_dj = "" : Exit Function
            End If


            ' When editing a slip that was already approved, btnyd is hidden before the dialog is
            ' shown.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                Frmdjsavetype_select1.btnyd.Visible = False
            End If
            K = Frmdjsavetype_select1.ShowDialog()
            Frmdjsavetype_select1.Dispose()
            ' Yes saves the slip as approved and No saves it as pending. Any other dialog result
            ' cancels the save.
            Select Case K
                Case DialogResult.Yes '存为已审核单据
                    Dj_Sh_Flag = True
                Case DialogResult.No '单据审核时，相当于另存当前单据为待审核单据
                    Dj_Sh_Flag = False
                Case Else
                    Save_dj = "" : Exit Function
            End Select


            Me.Cursor = Cursors.WaitCursor


            '开始事务处理
            CNmain.BeginTransaction()
            Tr_Flag = True


            ' A non-empty Sou_djbh means this form is editing an existing slip. An edit deletes
            ' the old copy and adds it back below, all in one transaction.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Save_dj = "" : Exit Function
                ' The case-insensitive compare means the duplicate check runs only when the number
                ' has really changed.
                If Sou_djbh.ToUpper() <> TxtDjbh.Text.ToUpper() Then
                    If Check_Djbh_Exist_Flag("生产验收单", TxtDjbh.Text, -1) = True Then MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Save_dj = "" : Exit Function
                End If

                '更改单据，如果原单据已经审核过，则需要执行撤消审核操作
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("生产验收单", TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Save_dj = ""
                        Exit Function
                    End If
                End If
                ' An approved source slip goes through Dj_ZF before its records are deleted.
                If Sou_Dj_Sh_Flag = True Then '原来单据已经审核过了，需要撤消审核，删除数据库内容
                    If Dj_ZF(Sou_djbh) = False Then Save_dj = "" : Exit Function
                End If

                Dim Sou_djbh_s(0) As String
                Sou_djbh_s(0) = Sou_djbh
                '删除原单据
                '删除原单据
                If Ywdj_Del(Sou_djbh_s, "生产验收单", True, False, False) = False Then Save_dj = "" : Exit Function
            Else
                ' For a new slip, a number already in use is replaced with a freshly generated
                ' one. Otherwise the serial counter is brought up to date from the typed number.
                If Check_Djbh_Exist_Flag("生产验收单", TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = GetORSet_New_Djbh("生产验收单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("生产验收单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Save_dj = "" : Exit Function
            End If

            '单据主表参数：
            Dim MyZB_Struct_S As New Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Mdl_金额_收款单_付款单.Ywdj_Zb_Init(MyZB_Struct_S)

            '单据明细表参数：
            Dim MyMX_Struct_S() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing


            '将记录读入数据结构体
            MyZB_Struct_S.Ywlx = "生产验收单"
            MyZB_Struct_S.Djbh = TxtDjbh.Text
            MyZB_Struct_S.Dwbh = ""
            MyZB_Struct_S.Dwlx = ""
            MyZB_Struct_S.ZF = Dj_ZF_Flag '单据作废标志
            MyZB_Struct_S.Already_SH_Flag = Dj_Sh_Flag
            MyZB_Struct_S.rq = DTPrq.Value
            MyZB_Struct_S.Jsr = CmbJsr.GetGh
            MyZB_Struct_S.Dj_State = cmbDj_State.Text

            MyZB_Struct_S.Jqbh = OC_Curr_jqbh
            MyZB_Struct_S.Zdr = OC_Curr_Gh

            ' These totals come from labels that Re_Cmp_HjVal sets, not from recounting the grid
            ' here.
            MyZB_Struct_S.Hjsl = LBhjsl.Text
            MyZB_Struct_S.Hjpd_Qsl = lbhjbhgsl.Text
            MyZB_Struct_S.Hjpd_Yksl = lbhjhgsl.Text
            MyZB_Struct_S.djbz = cmbdjbz.Text
            MyZB_Struct_S.Sendywlx = cmbsendywlx.Text
            MyZB_Struct_S.SendBz = cmbsendbz.Text
            MyZB_Struct_S.Scrw_Djbh = txtscrwdh.Text
            Mxb_Ubound = -1
            ' Rows with an empty product code are skipped. Mxb_Ubound counts the kept rows, and
            ' the array grows by one for each, so detail indexes stay packed with no gaps.
            For i = 0 To DGV.Rows.Count - 1
                '检查是否有空记录
                Scbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If Scbh = "" Then
                Else
                    Mxb_Ubound = Mxb_Ubound + 1
                    ReDim Preserve MyMX_Struct_S(Mxb_Ubound)
                    Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(MyMX_Struct_S(Mxb_Ubound))

                    MyMX_Struct_S(Mxb_Ubound).djbh = MyZB_Struct_S.Djbh
                    MyMX_Struct_S(Mxb_Ubound).Ywlx = "生产验收单"
                    MyMX_Struct_S(Mxb_Ubound).Already_SH_Flag = Dj_Sh_Flag

                    MyMX_Struct_S(Mxb_Ubound).Cpbh = Scbh
                    MyMX_Struct_S(Mxb_Ubound).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("总数量").Value.ToString)
                    MyMX_Struct_S(Mxb_Ubound).PD_Qsl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不合格数量").Value.ToString)
                    MyMX_Struct_S(Mxb_Ubound).PD_yksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("合格数量").Value.ToString)
                    MyMX_Struct_S(Mxb_Ubound).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
                End If
            Next

            '添加单据
            If Ywdj_Add(MyZB_Struct_S, MyMX_Struct_S, Nothing) = False Then Save_dj = "" : Exit Function

            '添加单据操作历史记录
            If Dj_Operation_History_Add("生产验收单", MyZB_Struct_S.Djbh, _
                                         IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                         IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Save_dj = "" : Exit Function
            '保存单据图片记录
            If ywdj_pic.ywdj_pic.ywdj_save("生产验收单", TxtDjbh.Text, Me.UC_ywdj_pic_list1) = False Then
                Save_dj = "" : Exit Function
            End If
            '提交事务处理
            CNmain.Commit()
            Tr_Flag = False
            ' After a save, this form treats the slip as existing, so the next save takes the edit
            ' branch, even when the approval below fails.
            Sou_djbh = TxtDjbh.Text

            '如果单据已经审核，则需要进行DO操作
            If MyZB_Struct_S.Already_SH_Flag = True Then
                ' DJ_SH runs after Commit, so a failure here is not rolled back; the slip stays
                ' saved as written.
                If DJ_SH(MyZB_Struct_S.Djbh, False, False, False) = False Then Save_dj = "" : Exit Function
            End If
            Me.Cursor = Cursors.Default
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text, MsgBoxStyle.OkOnly)

            ' Printing is offered only once the save and any approval have succeeded.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                Prn_Dj("", False, "")
            End If
            Save_dj = TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Tr_Flag = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
            Save_dj = ""
        Finally
            If IsNothing(DDR) = False Then
                DDR.Close()
            End If
            Me.Cursor = Cursors.Default
            ' Any early exit between BeginTransaction and Commit reaches this rollback, because
            ' Tr_Flag is still True.
            If Tr_Flag = True Then CNmain.Rollback()

        End Try

    End Function
#End Region

    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmDgvMenu1 As frmDgvMenu
        frmDgvMenu1 = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If (frmDgvMenu1 Is Nothing OrElse frmDgvMenu1.IsDisposed) Then
        Else
            frmDgvMenu1.Left = MousePosition.X
            frmDgvMenu1.Top = MousePosition.Y
            frmDgvMenu1.ShowDialog()
            frmDgvMenu1.Dispose()

            ' Permissions are checked again after the grid settings dialog closes.
            Check_Qx() '检查权限
        End If

    End Sub

    Private Sub BtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)

    End Sub
    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    Private Sub Look_Doc()
        ' Needs a current row, because the product code is read from that row.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Totals are recomputed after each row change so the labels that Save_dj reads stay
        ' correct.
        DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        Re_Cmp_HjVal() '重新计算合计数值
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Re_Cmp_HjVal() '重新计算合计数值
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Re_Cmp_HjVal() '重新计算合计数值
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Import writes rows starting at the current row, so one must be selected.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim Frm_In As New frmIn_Data("生产验收单", MyInData) '数据导入窗体
        Frm_In.Left = MousePosition.X
        Frm_In.Top = MousePosition.Y - 30
        ' Keeps the dialog on the primary screen. For example, with a 1080 screen height, a
        ' 400-high form and mouse Y of 900, Top becomes 870; 870 + 400 exceeds 1080, so Top is set
        ' to 1080 - 400 - 50 = 630.
        If Frm_In.Top + Frm_In.Height > Screen.PrimaryScreen.Bounds.Height Then
            Frm_In.Top = Screen.PrimaryScreen.Bounds.Height - Frm_In.Height - 50
        End If
        Dim Dlg_Result As Windows.Forms.DialogResult = Frm_In.ShowDialog()
        Frm_In.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        '数据表格中增加行
        导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub
    ''' <summary>
    ''' Writes imported records into the grid from Start_Row down and collects failed records for a
    ''' report. It returns False when there is nothing to import or an exception occurs.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, _
                               ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Frm_ProC_In As frmproc_in = Nothing
        Try
            '数据表格中增加行
            If MyInData.IN_Rec_num = -1 Then 导入增加行 = False : Exit Function
            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            Frm_ProC_In = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Frm_ProC_In.Show(Me)
            Dim i As Integer, j As Integer
            MyInData.InData_Err_Init()
            ' An empty value or that exact marker leaves cmbdjbz unchanged.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then '默认此单号为正式单据
                cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If
            txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh
            j = Start_Row
            ' The user can stop the loop from the progress form. j moves down once per record,
            ' whether or not the row was added.
            For i = 0 To MyInData.IN_Rec_num
                '检查处理进度条
                If Frm_ProC_In.Get_End_Flag = True Then
                    Exit For '退出处理进度
                End If
                Frm_ProC_In.Add_1()
                Application.DoEvents()
                '每单据行，检查行数是否已经足够
                If j > DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1) '添加空行
                End If
                ' A row that already holds a product gets an empty row inserted above it, so
                ' existing rows shift down rather than being overwritten.
                If DGV.Rows(j).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, j, 1) '插入空行
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(i), j, "生产验收单", "") = False Then
                    ' Failed records keep their source text and 1-based position for the error
                    ' report.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    ' Both total and qualified quantity start at the imported amount, and each
                    ' column is then recalculated for the row.
                    DGV.Rows(j).Cells("总数量").Value = MyInData.IN_SL(i)
                    DGV.Rows(j).Cells("合格数量").Value = MyInData.IN_SL(i)
                    Re_Cmp_RowVal(j, "总数量")
                    Re_Cmp_RowVal(j, "合格数量")
                End If
                j = j + 1
            Next
            If Frm_ProC_In.Visible = True Then Frm_ProC_In.Close()

            ' If j ran past the grid, it is clamped to the last row, and the current cell moves
            ' there in the same column.
            If j > DGV.Rows.Count - 1 Then j = DGV.Rows.Count - 1 : DGV.CurrentCell = DGV.Rows(j).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            ' After a full loop i is IN_Rec_num + 1. For example, 5 import rows give IN_Rec_num 4
            ' and i ends at 5, so i is pulled back to the last index before the report. A
            ' stopped run leaves i at the first record not read, so it steps back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(i, "")

            导入增加行 = True
        Catch ex As Exception
            If Frm_ProC_In IsNot Nothing AndAlso Frm_ProC_In.Visible Then Frm_ProC_In.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            导入增加行 = False
        Finally
            ' Runs in Finally, so totals reflect whatever rows were written even if the import
            ' failed partway.
            Re_Cmp_HjVal() '重新计算合计数值
        End Try
    End Function

    ''' <summary>
    ''' Sums the three quantity columns over rows that have a product code. Non-numeric cells are
    ''' skipped. For example, rows of 10/2/8 and 5/0/5 give labels of 15, 2 and 13.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        '计算合计数值
        Try
            Dim HjSL As Decimal = 0
            Dim Hj_Qsl As Decimal = 0
            Dim Hj_yksl As Decimal = 0
            Dim i As Integer
            For i = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(i).Cells("总数量").Value) Then HjSL = HjSL + CDec(DGV.Rows(i).Cells("总数量").Value)
                    If IsNumeric(DGV.Rows(i).Cells("不合格数量").Value) Then Hj_Qsl = Hj_Qsl + CDec(DGV.Rows(i).Cells("不合格数量").Value)
                    If IsNumeric(DGV.Rows(i).Cells("合格数量").Value) Then Hj_yksl = Hj_yksl + CDec(DGV.Rows(i).Cells("合格数量").Value)
                End If
            Next
            ' The labels are formatted with OC_format_Num, and Save_dj later copies this text into
            ' the header.
            LBhjsl.Text = HjSL.ToString(OC_format_Num)
            lbhjbhgsl.Text = Hj_Qsl.ToString(OC_format_Num)
            lbhjhgsl.Text = Hj_yksl.ToString(OC_format_Num)
            Re_Cmp_HjVal = True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Re_Cmp_HjVal = False
        End Try
    End Function
End Class
