' Saves a sales order from this form and handles the grid's row menu: import, inserting and
' deleting rows, product lookup and column setup. Save_dj first checks setup and the period date,
' then asks whether to save the order as audited or pending. Inside one database transaction it
' either replaces the document under its source number or assigns a new number, then builds the
' header and detail structures from the controls and grid. It adds them with history and pictures
' and commits before running the audit. Every handler that changes rows ends in Re_Cmp_HjVal,
' which rebuilds the footer totals from the grid. Sou_djbh is shared state: empty means a new
' order, otherwise it holds the number being changed.
Imports System.Data.OleDb
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH
Imports lanrinia.MyProg

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

    '来源单据编号

    '来源单据编号 审核标志

    ''' <summary>
    ''' 处理保存单据
    ''' </summary>
    Private Function Save_dj() As String
        ' In this work mode only arrival dates and received quantities are saved, through a
        ' separate routine, and none of the steps below run.
        If Work_State_str = "更改实际到货日期和已入库数量" Then
            Return Save_Chg_SjDhRqAndYrkSL()
        Else
            ' ISF_trans is set just after BeginTransaction and cleared just after Commit, so the
            ' Catch and Finally blocks roll back only a transaction that is still open.
            Dim ISF_trans As Boolean = False
            Dim sdr As OleDbDataReader = Nothing
            Dim Sp As Class_SP = New Class_SP
            Try
                Dim Rec_num As Integer = -1
                ' Each early exit returns an empty string, which is how a failed or cancelled save
                ' is signalled; only a completed save returns the document number.
                If END_QCJZ(False) = False Then Return ""   '检查本系统是否已经期初建帐了！

                If Check_JZ_Date(DTPrq.Value) = False Then Return ""

                '检查表格，是否有产品编号
                If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""
                Dim frmxtsavetype As Frmdjsavetype_select = New Frmdjsavetype_select("销售订单")
                If frmxtsavetype Is Nothing OrElse frmxtsavetype.IsDisposed Then
                    Return ""
                Else
                    ' When the source document is already audited, the dialog's btnyd button is
                    ' hidden before it is shown.
                    If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then frmxtsavetype.btnyd.Visible = False
                    Dim Msg_Ret As Integer
                    Msg_Ret = frmxtsavetype.ShowDialog
                    frmxtsavetype.Dispose()
                    ' The dialog result is read as an integer: 6 and 7 are the DialogResult values
                    ' Yes and No, choosing an audited or a pending save; any other result returns
                    ' without saving.
                    Select Case Msg_Ret
                        Case 6
                            Dj_Sh_Flag = True
                        Case 7
                            Dj_Sh_Flag = False
                        Case Else
                            Return ""
                    End Select
                End If
                Me.Cursor = Cursors.WaitCursor
                '开始事务
                CNmain.BeginTransaction()
                ' From here until Commit, any Return leaves ISF_trans True, so the Finally block
                ' rolls the transaction back and nothing done so far is kept.
                ISF_trans = True

                If Sou_djbh <> "" Then      '表示其它单据传进来生成销售订单(更改单据)
                    If TxtDjbh.Text = "" Then   '检查输入单据编号是否为空!
                        MessageBox.Show("请先录入单据编号！")
                        Return ""
                    End If
                    ' Uniqueness is checked only when the user changed the number, compared
                    ' case-insensitively; keeping the source number is allowed because that record
                    ' is deleted further down.
                    If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                        If Check_Djbh_Exist_Flag("销售订单", TxtDjbh.Text) = True Then
                            MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                            Return ""
                        End If
                    End If
                    ' When a pending source is now being saved as audited, a match from this check
                    ' is reported as an already audited document and the save stops.
                    If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                        If Check_Djbh_Exist_Flag("销售订单", TxtDjbh.Text, 1) = True Then
                            MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                            Return ""
                        End If
                    End If
                    If Sou_Dj_Sh_Flag = True Then '表示原单据是已审核的要红冲
                        If Dj_ZF(Sou_djbh) = False Then Return ""
                    End If
                    ' Changing a document means deleting it under the source number and re-adding
                    ' it, all inside the same transaction.
                    If Ywdj_Del(New String() {Sou_djbh}, "销售订单", True, False, False) = False Then Return ""  '先删除该单据
                Else
                    ' For a new order, a number already in use is silently replaced by a fresh
                    ' one; an unused number is passed on so the running serial is updated. The
                    ' blank-number check comes after both calls.
                    If Check_Djbh_Exist_Flag("销售订单", TxtDjbh.Text) = True Then
                        TxtDjbh.Text = GetORSet_New_Djbh("销售订单", True)
                    Else     '可以录入
                        Compute_Djbh_Lsh_And_Update_Currlsh("销售订单", TxtDjbh.Text)     '处理流水号问题
                    End If
                    If TxtDjbh.Text = "" Then   '检查输入单据编号是否为空!
                        MessageBox.Show("请先录入单据编号！")
                        Return ""
                    End If
                End If
                ' The header is filled from the form's controls; the total fields take the label
                ' texts that Re_Cmp_HjVal last formatted.
                Dim MyDj As Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                Ywdj_Zb_Init(MyDj)
                Dim My_Mx() As Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing
                MyDj.Ywlx = "销售订单"
                MyDj.Djbh = TxtDjbh.Text
                MyDj.Dwbh = Uc_kh1.GetBh
                MyDj.Dwlx = "客户"
                MyDj.ZF = Dj_ZF_Flag
                MyDj.Already_SH_Flag = Dj_Sh_Flag
                MyDj.rq = DTPrq.Value
                MyDj.Jhrq = DTPjhrq.Value.ToString(OC_format_Date)
                MyDj.Jsr = CmbJsr.GetGh
                MyDj.Dj_State = cmbDj_State.Text
                MyDj.Jqbh = OC_Curr_jqbh
                MyDj.Zdr = OC_Curr_Gh

                MyDj.Hjsl = LBhjsl.Text
                MyDj.djbz = cmbdjbz.Text
                MyDj.Zrck = cmbxs_type.Text

                MyDj.Hjzl = lbhjzl.Text
                MyDj.Hjje = lbhjje.Text
                MyDj.Hjpd_Qje = lbhjsqje.Text

                MyDj.Sendywlx = cmbsendywlx.Text
                MyDj.SendBz = cmbsendbz.Text

                ' DK_flag is True only when the combo text is exactly 已到款; any other text,
                ' including empty, gives False.
                MyDj.DK_flag = IIf(cmbdk_flag.Text = "已到款", True, False)
                MyDj.DK_yjrq = txtDK_yjrq.Text
                MyDj.kdfh_flag = chkkdfh_flag.Checked
                MyDj.skzq = txtskzq.Text
                MyDj.kp_flag = chkkp_flag.Checked
                MyDj.fplx = cmbfplx.Text

                Rec_num = -1
                Dim Hjpd_Ykje As Decimal = 0
                ' Rows with a blank product number are skipped, so My_Mx holds one entry per
                ' product row in grid order. Rec_num starts at -1 and ReDim Preserve grows the
                ' array by one each time. Example: rows A, blank, B give My_Mx(0)=A and
                ' My_Mx(1)=B.
                For M As Integer = 0 To DGV.Rows.Count - 1
                    Dim Str_Cpbh As String
                    Str_Cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("产品编号").Value.ToString)
                    If Str_Cpbh = "" Then Continue For
                    Rec_num += 1
                    ReDim Preserve My_Mx(Rec_num)
                    Ywdj_Mxb_Init(My_Mx(Rec_num))
                    My_Mx(Rec_num).Djbh = MyDj.Djbh
                    My_Mx(Rec_num).Ywlx = "销售订单"
                    My_Mx(Rec_num).Already_SH_Flag = Dj_Sh_Flag
                    My_Mx(Rec_num).Cpbh = Str_Cpbh
                    My_Mx(Rec_num).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("数量").Value.ToString)
                    ' Both unit prices are read from FormattedValue, the text the grid displays,
                    ' while the other numeric cells are read from Value.
                    My_Mx(Rec_num).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("不含税单价").FormattedValue.ToString)
                    My_Mx(Rec_num).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("折扣").Value.ToString)
                    My_Mx(Rec_num).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("税率").Value.ToString)
                    My_Mx(Rec_num).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("含税金额").Value.ToString)
                    My_Mx(Rec_num).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("含税单价").FormattedValue.ToString)
                    My_Mx(Rec_num).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("不含税金额").Value.ToString)
                    My_Mx(Rec_num).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("备注").Value.ToString)
                    '已销售出库数量
                    My_Mx(Rec_num).Already_Cksl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(M).Cells("已销售出库数").Value.ToString)
                    '要求到货日期 实际到货日期
                    My_Mx(Rec_num).YqDhRq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("要求到货日期").Value.ToString)
                    My_Mx(Rec_num).SjDhRq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(M).Cells("实际到货日期").Value.ToString)

                    ' The header's Hjpd_Ykje ends up as the sum of every row's already-shipped
                    ' quantity.
                    Hjpd_Ykje += My_Mx(Rec_num).Already_Cksl
                Next M
                MyDj.Hjpd_Ykje = Hjpd_Ykje
                If Ywdj_Add(MyDj, My_Mx, Nothing) = False Then
                    Return ""
                Else
                    ' The history entry reads 新增单据 for a new order and 更改单据 for a change, and the
                    ' status follows the audited or pending choice.
                    If Dj_Operation_History_Add("销售订单", MyDj.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Return ""
                End If

                If ywdj_pic.ywdj_pic.ywdj_save("销售订单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

                ' The commit comes before the audit, so DJ_SH runs outside this transaction. If it
                ' fails, the method returns an empty string but the order remains saved as
                ' pending.
                CNmain.Commit()
                ISF_trans = False

                If MyDj.Already_SH_Flag = True Then      '保存之后要审核单据
                    If DJ_SH(MyDj.Djbh, False, False) = False Then Return ""
                End If
                ' After a successful save, an order that came in under wxxcx_in_djbh is removed by
                ' that number.
                If wxxcx_in_djbh <> "" Then
                    Call Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
                End If
                Me.Cursor = Cursors.Default
                ' Storing the saved number in Sou_djbh makes a later save on this form count as a
                ' change, which deletes and re-adds this record.
                Sou_djbh = TxtDjbh.Text
                MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
                If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj()
                Return TxtDjbh.Text
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                If ISF_trans Then CNmain.Rollback()
                MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return ""
            Finally
                If Not IsNothing(sdr) Then sdr.Close()
                Me.Cursor = Cursors.Default
                ' Early returns inside the transaction reach this point with ISF_trans still True,
                ' which is where their rollback happens.
                If ISF_trans Then CNmain.Rollback()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Opens the grid column setup dialog at the mouse position and runs Check_Qx after it closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmset2 As frmDgvMenu = New frmDgvMenu(Me, DGV)
        If frmset2 Is Nothing OrElse frmset2.IsDisposed Then Exit Sub
        frmset2.Left = MousePosition.X
        frmset2.Top = MousePosition.Y
        frmset2.ShowDialog()
        frmset2.Dispose()
        Call Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As System.Object, e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    ''' <summary>
    ''' Opens the product view for the current row's product number; it needs a current row.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub


    ''' <summary>
    ''' Each deletion handler recomputes the footer totals so the labels that Save_dj copies stay in
    ''' step with the grid.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Imported rows are placed from the current row onward, so one must be selected. The dialog
    ''' fills MyIn_DATA, and only an OK result goes on to 导入增加行.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyIn_DATA As Class_MyInData = New Class_MyInData     '读入数据的类
        Dim f2 As frmIn_Data = New frmIn_Data("销售订单", MyIn_DATA)
        f2.Left = MousePosition.X
        f2.Top = MousePosition.Y - 30
        ' If the dialog's bottom edge would pass the screen height, it is moved up so that it ends
        ' 50 pixels above the bottom.
        If f2.Top + f2.Height > Screen.PrimaryScreen.Bounds.Height Then f2.Top = Screen.PrimaryScreen.Bounds.Height - f2.Height - 50
        Dim Dlg_Result As System.Windows.Forms.DialogResult = f2.ShowDialog()
        f2.Dispose()
        If Dlg_Result <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        导入增加行(DGV.CurrentRow.Index, MyIn_DATA, True)
    End Sub

    ''' <summary>
    ''' Writes the records in MyInData into the grid from Start_Row onward. It returns False when
    ''' IN_Rec_num is -1 (no records) or when an exception occurs. Prompt_Flag controls whether the
    ''' error report is shown.
    ''' </summary>
    Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Frm_wait As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted around it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()     '将编辑模式强制关闭
            Frm_wait = New frmproc_in(1, MyInData.IN_Rec_num + 1) '显示进度条
            Frm_wait.Show(Me)
            MyInData.InData_Err_Init()      '信息初始化
            If MyInData.IN_Ret_Dwlx = "客户" And MyInData.IN_Ret_Dwbh <> "" Then
                Call Uc_kh1.SetBh(MyInData.IN_Ret_Dwbh)
            End If
            ' A value of -987654321 is handled like an empty one and leaves the combo unchanged.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz '单据币种
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then cmbxs_type.Text = MyInData.IN_Ret_inck '内/外销类型

            Dim M As Integer = 0
            Dim Row_Idx As Integer = Start_Row
            ' The user can stop the import through the wait form. A row is appended when Row_Idx
            ' passes the end, and a blank row is inserted when the target row already has a
            ' product, so existing rows shift down instead of being overwritten.
            For M = 0 To MyInData.IN_Rec_num
                If Frm_wait.Get_End_Flag = True Then Exit For
                Frm_wait.Add_1()
                System.Windows.Forms.Application.DoEvents()
                If Row_Idx > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                If DGV.Rows(Row_Idx).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Row_Idx)
                ' A failed Add_row is logged with its source text and 1-based record number, and
                ' Row_Idx does not advance, so the next record reuses that row. Example: with
                ' Start_Row 2 holding a product, a blank is inserted at 2, the record fills it and
                ' Row_Idx becomes 3.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(M), Row_Idx, "销售订单", Uc_kh1.GetBh) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(M), M + 1)
                Else       '增加行成功
                    '数量
                    DGV.Rows(Row_Idx).Cells("数量").Value = MyInData.IN_SL(M)
                    If MyInData.IN_DJ(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("不含税单价").Value = MyInData.IN_DJ(M)
                    If MyInData.IN_ZK(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("折扣").Value = MyInData.IN_ZK(M)
                    If MyInData.IN_SuiLi(M) <> -987654321 Then DGV.Rows(Row_Idx).Cells("税率").Value = MyInData.IN_SuiLi(M)
                    ' Recomputes the row's derived cells as if 数量 had just been edited, after the
                    ' optional price, discount and tax cells are set.
                    Call Re_Cmp_RowVal(Row_Idx, "数量")
                    Row_Idx += 1
                End If
            Next M
            If Frm_wait.Visible = True Then Frm_wait.Close()
            ' When rows ran past the end of the grid, the current cell moves to the last row, in
            ' the same column.
            If Row_Idx > DGV.Rows.Count - 1 Then
                Row_Idx = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Row_Idx).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a full loop M equals IN_Rec_num + 1. Clamping keeps it a valid index for the
            ' report. After a stop, M is the first record not read, so it steps back one.
            If M > MyInData.IN_Rec_num Then M = MyInData.IN_Rec_num Else M = M - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(M) '显示窗体
            Return True
        Catch ex As Exception
            If Frm_wait IsNot Nothing AndAlso Frm_wait.Visible Then Frm_wait.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are recomputed in Finally, so the footer is refreshed even after an empty,
            ' stopped or failed import.
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, both amounts and weight over rows with a product number, skipping non-numeric
    ''' cells. Example: quantities 2 and 3.5 with one blank row give 5.5. Quantity and weight use
    ''' OC_format_Num and amounts use LOA_Str_dj_xsd. It returns False after showing a message if
    ''' reading the grid throws.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim hjsl As Decimal = 0
            Dim hj_hsje As Decimal = 0
            Dim hj_bhsje As Decimal = 0
            Dim hj_zl As Decimal = 0
            For M As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(M).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(M).Cells("数量").Value) Then hjsl += CDec(DGV.Rows(M).Cells("数量").Value)
                    If IsNumeric(DGV.Rows(M).Cells("含税金额").Value) Then hj_hsje += CDec(DGV.Rows(M).Cells("含税金额").Value)
                    If IsNumeric(DGV.Rows(M).Cells("不含税金额").Value) Then hj_bhsje += CDec(DGV.Rows(M).Cells("不含税金额").Value)
                    If IsNumeric(DGV.Rows(M).Cells("重量小计").Value) Then hj_zl += CDec(DGV.Rows(M).Cells("重量小计").Value)
                End If
            Next M
            LBhjsl.Text = hjsl.ToString(OC_format_Num)
            lbhjsqje.Text = hj_bhsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = hj_hsje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = hj_zl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

End Class
