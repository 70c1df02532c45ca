' Saves the form's document and handles its grid menus, import and totals. Save_dj builds a header
' from the form's controls and one detail record per grid row with a product code, then writes
' them in a CNmain transaction; when editing, it first deletes the rows stored under Sou_djbh.
' Sou_djbh (empty for a new document), Dj_Sh_Flag and DjYwlx are shared form state that steer each
' save. Re_Cmp_HjVal refreshes the total labels after every grid change, and Save_dj reads those
' labels back with CDec, so the totals must be recomputed before a save.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports lanrinia.MyProg.Mdl_公共子程序
Imports Newtonsoft.Json
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_qtcrk
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the saved document number, or an empty string when any check, dialog or write step
    ''' refuses or fails. Every write runs inside one transaction; the audit step runs only after
    ''' the commit.
    ''' </summary>
    Private Function Save_dj() As String
        ' Set right after BeginTransaction and cleared right after Commit. Any Return in between
        ' goes through Finally, which rolls back while this flag is set.
        Dim InTrans_Flag As Boolean = False

        Dim Reader As OleDb.OleDbDataReader = Nothing
        Dim Sp As New Class_SP
        Try
            Dim MySelect As Frmdjsavetype_select
            Dim DialogRes As Integer
            Dim ZB As _DJStruct_Ywdj_ZB
            Dim MX() As _DJStruct_Ywdj_MX
            Dim MxRec As Integer = -1

            '检查是否已经进行期初数据禁止操作
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""

            '检查商品编号是否存在
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            MySelect = New Frmdjsavetype_select(DjYwlx)
            If MySelect Is Nothing OrElse MySelect.IsDisposed = True Then Return ""
            ' For an edit of a source document that is already audited, btnyd is hidden before the
            ' dialog opens.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                MySelect.btnyd.Visible = False
            End If

            DialogRes = MySelect.ShowDialog
            MySelect.Dispose()
            ' 6 and 7 are the DialogResult values Yes and No. Yes saves the document as audited
            ' and No saves it as pending; any other result cancels before the stock check and
            ' before a transaction exists.
            Select Case DialogRes
                Case 6
                    Dj_Sh_Flag = True
                Case 7
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            '检查商品库存数量
            If Check_DGV_spkc() = False Then Return ""

            Me.Cursor = Cursors.WaitCursor
            ' The transaction starts only after every interactive check, so a cancel up to this
            ' point leaves nothing to roll back.
            CNmain.BeginTransaction()
            InTrans_Flag = True

            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                '单据编号已经被修改
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    '改变了单据编号
                    '是否当前单据编号已经存在
                    If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                '是否更改了单据的审核标志
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    '当前单据编号已经被审核
                    If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An audited source document is passed to Dj_ZF before its rows are deleted. A
                ' False result aborts the save, and the Finally block rolls the transaction back.
                If Sou_Dj_Sh_Flag = True Then
                    If Dj_ZF(Sou_djbh) = False Then
                        Return ""
                    End If
                End If

                '第二种情况
                Dim Djh_Array(0) As String
                Djh_Array(0) = Sou_djbh
                ' An edit is saved as delete-then-add: rows under the source number are removed
                ' here and written again by Ywdj_Add below.
                If Ywdj_Del(Djh_Array, DjYwlx, True, False, False) = False Then
                    Return ""
                End If
            Else
                '直接保存记录
                '说明:如果光标离开单据编号Textbox控件时,将进行单据编号串行检查
                '     在此部分,仅仅检查特殊情况下存在重复记录,需要强制从新获取单号
                '判断是否单据编号已经存在
                If Check_Djbh_Exist_Flag(DjYwlx, TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = GetORSet_New_Djbh(DjYwlx, True, True)
                Else
                    '更新当前最大流水号
                    Compute_Djbh_Lsh_And_Update_Currlsh(DjYwlx, TxtDjbh.Text)
                End If

                '单号不可以为空
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Ywdj_Zb_Init(ZB)

            Erase MX
            ZB.Ywlx = DjYwlx
            ZB.Djbh = TxtDjbh.Text

            '往来单位
            ZB.Dwbh = cmbjqr.Text
            ZB.Dwlx = cmbcrktype.Text
            '作废标志
            ZB.ZF = Dj_ZF_Flag
            '审核标志
            ZB.Already_SH_Flag = Dj_Sh_Flag
            '日期
            ZB.rq = DTPrq.Value
            '仓库
            ZB.ck = cmbck.Text
            '经手人
            ZB.Jsr = CmbJsr.GetGh
            '单据状态
            ZB.Dj_State = cmbDj_State.Text
            ZB.Llr = ""
            ZB.Jqbh = OC_Curr_jqbh
            ZB.Zdr = OC_Curr_Gh
            '单据标志
            ZB.djbz = cmbdjbz.Text

            '合计数量
            ZB.Hjsl = CDec(LBhjsl.Text)
            '合计金额
            ZB.Hjje = CDec(lbhjje.Text)

            '合计重量
            ZB.Hjzl = CDec(lbhjzl.Text)

            '合计成本金额
            ZB.Hjcbje = CDec(lbhjcb.Text)

            '关联业务类型
            ZB.Sendywlx = cmbsendywlx.Text
            '关联单据编号
            ZB.SendBz = cmbsendbz.Text

            ' MX grows by one per grid row that has a product code, and blank rows are skipped.
            ' Grid rows A, blank, B give MX(0)=A and MX(1)=B. If no row qualifies, MX stays
            ' Nothing when it reaches Ywdj_Add.
            MxRec = -1
            For Rows_I As Integer = 0 To DGV.Rows.Count - 1
                Dim Row_Cpbh As String
                Row_Cpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("产品编号").Value.ToString)
                If Row_Cpbh = "" Then Continue For

                MxRec += 1
                ReDim Preserve MX(MxRec)
                Ywdj_Mxb_Init(MX(MxRec))
                MX(MxRec).djbh = ZB.Djbh
                MX(MxRec).Ywlx = DjYwlx
                MX(MxRec).Already_SH_Flag = Dj_Sh_Flag

                MX(MxRec).Cpbh = Row_Cpbh
                MX(MxRec).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("数量").Value.ToString)
                MX(MxRec).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("单价").Value.ToString)
                MX(MxRec).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("折扣").Value.ToString)
                MX(MxRec).Suili = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("税率").Value.ToString)
                MX(MxRec).Je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("金额").Value.ToString)
                MX(MxRec).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("备注").Value.ToString)
                MX(MxRec).Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("批次").Value.ToString)
                MX(MxRec).cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("成本单价").Value.ToString)
                MX(MxRec).cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("成本金额").Value.ToString)

                '单品重量
                MX(MxRec).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("单品重量").Value.ToString)
                MX(MxRec).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(Rows_I).Cells("重量小计").Value.ToString)
                MX(MxRec).Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("保质期").Value.ToString)
                MX(MxRec).Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("生产日期").Value.ToString)
                MX(MxRec).Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(Rows_I).Cells("到期日期").Value.ToString)

            Next

            ' Adding the header and details, writing the history and saving the pictures share the
            ' transaction. A False from any of them rolls back everything, including the deletion
            ' of the source rows.
            If Ywdj_Add(ZB, MX, Nothing) = False Then Return ""

            '写入操作历史
            If Dj_Operation_History_Add(DjYwlx, ZB.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                        IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then Return ""

            '更新单据图片
            If ywdj_pic.ywdj_pic.ywdj_save(DjYwlx, TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            CNmain.Commit()
            InTrans_Flag = False

            '已经审核
            '对历史进行重新核算
            If ZB.Already_SH_Flag = True Then
                If DJ_SH(ZB.Djbh, False, False, False) = False Then
                    Return ""
                End If
            End If

            Me.Cursor = Cursors.Default
            ' Later saves from this form treat the document as an edit of this number.
            Sou_djbh = TxtDjbh.Text

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", vbYesNo) = vbYes Then
                If ZB.Already_SH_Flag = True Then
                    ' For an audited document, the grid's stock quantities for the selected
                    ' warehouse are refilled before printing.
                    DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If
                Call Prn_Dj("", False, "")
            End If
            Return TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If InTrans_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Reader) = False Then
                Reader.Close()
            End If
            Me.Cursor = Cursors.Default
            If InTrans_Flag Then CNmain.Rollback()
        End Try
    End Function
    ''' <summary>
    ''' Opens the grid settings dialog at the mouse position and calls Check_Qx once the dialog has
    ''' been closed.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim MyFrm As frmDgvMenu
        MyFrm = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If MyFrm Is Nothing OrElse MyFrm.IsDisposed = True Then Exit Sub

        MyFrm.Left = MousePosition.X
        MyFrm.Top = MousePosition.Y
        MyFrm.ShowDialog()

        MyFrm.Dispose()

        Call Check_Qx()
    End Sub
    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub

    ''' <summary>
    ''' Opens the product view for the product code in the current grid row. With no current row,
    ''' the user gets a message instead.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Each of the three row-removal handlers recomputes the totals afterwards, so the labels
        ' that Save_dj reads stay in step with the grid.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because the imported rows are placed starting at its index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim MyFrm As frmIn_Data
        MyFrm = New frmIn_Data(DjYwlx, MyInData)
        MyFrm.Left = MousePosition.X
        MyFrm.Top = MousePosition.Y - 30
        ' Keeps the dialog vertically on the primary screen, leaving a 50 pixel margin at the
        ' bottom.
        If MyFrm.Top + MyFrm.Height > Screen.PrimaryScreen.Bounds.Height Then
            MyFrm.Top = Screen.PrimaryScreen.Bounds.Height - MyFrm.Height - 50
        End If

        Dim Dlg_Result As Windows.Forms.DialogResult = MyFrm.ShowDialog
        MyFrm.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub

        导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub

    ''' <summary>
    ''' Places the records of MyInData into the grid starting at Start_Row. Returns False when there
    ''' are no records (IN_Rec_num is -1) or an exception occurs. The Finally block recomputes the
    ''' totals on every path.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, _
                     ByVal Prompt_Flag As Boolean) As Boolean
        Dim TmpFrm As frmproc_in = Nothing
        Dim Rec_Row As Integer
        Dim MX_Rec As Integer
        Try
            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            ' The progress form counts from 1 to the number of records. Its Get_End_Flag lets the
            ' loop stop early.
            TmpFrm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            TmpFrm.Show(Me)

            MyInData.InData_Err_Init()

            Rec_Row = Start_Row

            For MX_Rec = 0 To MyInData.IN_Rec_num
                If TmpFrm.Get_End_Flag = True Then Exit For
                TmpFrm.Add_1()
                ' DoEvents lets the progress form repaint and lets a stop request reach
                ' Get_End_Flag.
                Application.DoEvents()

                ' Past the end of the grid, an empty row is appended. If the target row already
                ' holds a product, an empty row is inserted there, so existing products shift down
                ' instead of being overwritten.
                If Rec_Row > DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                If DGV.Rows(Rec_Row).Cells("产品编号").Value.ToString <> "" Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Rec_Row, 1)
                End If

                ' A failed record is logged with its source text and its 1-based record number.
                ' Rec_Row does not advance, so the next record reuses the same prepared row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(MX_Rec), Rec_Row, DjYwlx, "") = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(MX_Rec), MX_Rec + 1)
                Else
                    DGV.Rows(Rec_Row).Cells("数量").Value = MyInData.IN_SL(MX_Rec)
                    ' -987654321 marks a value the import did not supply, which leaves in place
                    ' the value that Add_row set.
                    If MyInData.IN_DJ(MX_Rec) <> -987654321 Then
                        DGV.Rows(Rec_Row).Cells("单价").Value = MyInData.IN_DJ(MX_Rec)
                    End If
                    If MyInData.IN_ZK(MX_Rec) <> -987654321 Then
                        DGV.Rows(Rec_Row).Cells("折扣").Value = MyInData.IN_ZK(MX_Rec)
                    End If
                    If MyInData.IN_SuiLi(MX_Rec) <> -987654321 Then
                        DGV.Rows(Rec_Row).Cells("税率").Value = MyInData.IN_SuiLi(MX_Rec)
                    End If
                    ' The row's dependent values are recomputed from the quantity that was just
                    ' written.
                    Re_Cmp_RowVal(Rec_Row, "数量")
                    Rec_Row += 1
                End If
            Next

            If TmpFrm.Visible = True Then TmpFrm.Close()

            ' After the last row is filled, the current cell is kept on the last existing row and
            ' stays in the same column.
            If Rec_Row > DGV.Rows.Count - 1 Then
                Rec_Row = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Rec_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' When the loop runs to the end, MX_Rec finishes one past IN_Rec_num; with 5 records
            ' (0..4) it ends at 5 and is clamped to 4 for the report. After a stop, MX_Rec is the
            ' first record not read, so it steps back one.
            If MX_Rec > MyInData.IN_Rec_num Then
                MX_Rec = MyInData.IN_Rec_num
            Else
                MX_Rec = MX_Rec - 1
            End If

            ' The report receives the index of the last record that was read.
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(MX_Rec, "")

            Return True
        Catch ex As Exception
            If TmpFrm IsNot Nothing AndAlso TmpFrm.Visible Then TmpFrm.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, amount, weight and cost only over rows that have a product code, and skips
    ''' cells that are not numeric. Quantities 2, empty and 3.5 give a total of 5.5. Quantity and
    ''' weight are formatted with OC_format_Num, and the two amounts with LOA_Str_dj_xsd.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Dim Hj_sl As Decimal
        Dim Hj_je As Decimal
        Dim Hj_zl As Decimal
        Dim Hj_CbJe As Decimal
        Try
            Hj_sl = 0
            Hj_je = 0
            Hj_zl = 0
            Hj_CbJe = 0
            For I As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(I).Cells("数量").Value) = True Then
                        Hj_sl += CDec(DGV.Rows(I).Cells("数量").Value)
                    End If

                    If IsNumeric(DGV.Rows(I).Cells("金额").Value) = True Then
                        Hj_je += CDec(DGV.Rows(I).Cells("金额").Value)
                    End If

                    If IsNumeric(DGV.Rows(I).Cells("重量小计").Value) = True Then
                        Hj_zl += CDec(DGV.Rows(I).Cells("重量小计").Value)
                    End If

                    If IsNumeric(DGV.Rows(I).Cells("成本金额").Value) = True Then
                        Hj_CbJe += CDec(DGV.Rows(I).Cells("成本金额").Value)
                    End If
                End If
            Next
            LBhjsl.Text = Hj_sl.ToString(OC_format_Num)
            lbhjje.Text = Hj_je.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = Hj_zl.ToString(OC_format_Num)
            lbhjcb.Text = Hj_CbJe.ToString(LOA_Str_dj_xsd)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

End Class
