' Saves a production warehouse-receipt document and handles the grid's edit menu, row import and
' running totals. Save_dj checks the form, asks or takes the approval mode, then writes the header
' and detail rows in one transaction on CNmain. Approval, which updates stock, runs after the
' commit. The totals labels that Save_dj copies into the header are kept current by Re_Cmp_HjVal,
' so every action that changes grid rows calls it afterwards.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyDJBH
Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the saved document number, or an empty string when a check fails, the user cancels
    ''' or an error occurs. Auto_Proc_Save_Mode "审核" saves approved and "待审核" saves pending. Any
    ''' other value asks the user, and an empty value also shows the completion and print prompts.
    ''' </summary>
    Function Save_dj(Auto_Proc_Save_Mode As String) As String
        Dim Bcrole As Boolean = False
        Dim Jcr As OleDbDataReader = Nothing
        Dim Sp As New Class_SP
        Dim MX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim RecNum As Integer = -1
        Dim Zb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Try
            '核查数据
            If END_QCJZ(False) = False Then
                Return ""
            End If

            If Check_JZ_Date(DTPrq.Value) = False Then
                '检查期初建帐期间
                Return ""
            End If

            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            ' Sets Dj_Sh_Flag, which decides whether the document is saved approved and whether
            ' stock is updated after the commit.
            Select Case Auto_Proc_Save_Mode
                Case "审核"
                    Dj_Sh_Flag = True
                Case "待审核"
                    Dj_Sh_Flag = False
                Case Else
                    Dim My_frmdjsavetype_select As New Frmdjsavetype_select("生产入库单")
                    If My_frmdjsavetype_select Is Nothing OrElse My_frmdjsavetype_select.IsDisposed = True Then
                        Save_dj = ""
                        Exit Function
                    End If
                    ' When re-saving a document that was already approved, the btnyd button is
                    ' hidden, so the dialog offers fewer choices.
                    If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                        My_frmdjsavetype_select.btnyd.Visible = False
                    End If
                    Dim Ret As DialogResult = My_frmdjsavetype_select.ShowDialog()
                    My_frmdjsavetype_select.Dispose()
                    ' Yes means approved and No means pending. Closing the dialog any other way
                    ' cancels the save before any database work starts.
                    Select Case Ret
                        Case Windows.Forms.DialogResult.Yes
                            Dj_Sh_Flag = True
                        Case Windows.Forms.DialogResult.No
                            Dj_Sh_Flag = False
                        Case Else
                            Save_dj = ""
                            Exit Function
                    End Select
            End Select

            ' 检查生产入库单对数量是否大于任务单
            If Dj_Sh_Flag = True And txtscrwdh.Text <> "" Then
                Dim dhArr() As String = Nothing
                Dim spbhArr() As String = Nothing
                Dim djslArr() As Decimal = Nothing
                Dim i As Integer = -1
                For Each R As DataGridViewRow In DGV.Rows
                    Dim dh As String = txtscrwdh.Text
                    Dim spbh As String = OC_DbFiledVal_Ret_StrVal(R.Cells("产品编号").Value)
                    Dim dj As Decimal = OC_DbFiledVal_Ret_DecimalVal(R.Cells("数量").Value)
                    ' Rows with no product or a zero quantity are left out. If no row qualifies, i
                    ' stays -1 and the task check is skipped.
                    If spbh <> "" And dh <> "" And dj <> 0 Then
                        i += 1
                        ReDim Preserve dhArr(i)
                        dhArr(i) = dh
                        ReDim Preserve spbhArr(i)
                        spbhArr(i) = spbh
                        ReDim Preserve djslArr(i)
                        djslArr(i) = dj
                    End If
                Next
                If i > -1 Then
                    If Ywdj_SH_Check_DD(Dj_TH_Flag, "生产入库单", "生产任务单", dhArr, spbhArr, djslArr) = False Then
                        Return ""
                    End If
                End If
            End If

            If Check_DGV_spkc() = False Then Return ""

            Me.Cursor = Cursors.WaitCursor

            ' From here on, any early Return leaves Bcrole True, so the Finally block rolls the
            ' transaction back.
            CNmain.BeginTransaction()
            Bcrole = True

            ' A non-empty Sou_djbh means an existing document is being re-saved: it is deleted and
            ' then written again under TxtDjbh.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' A changed number is compared without regard to case and must not belong to any
                ' other document.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("生产入库单", TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' Going from pending to approved, the number is checked again with argument 1. The
                ' message shown says the number is already approved.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Check_Djbh_Exist_Flag("生产入库单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf &
                                        "1.是否重复审核此单据" & vbCrLf &
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' A source document that was already approved goes through Dj_ZF before its old
                ' rows are deleted.
                If Sou_Dj_Sh_Flag = True Then
                    If Not Dj_ZF(Sou_djbh) Then
                        Return ""
                    End If
                End If

                '删除单据①
                If Not Ywdj_Del({Sou_djbh}, "生产入库单", True, False, False) Then Return ""

            Else
                '产生新的单据编号
                If Check_Djbh_Exist_Flag("生产入库单", TxtDjbh.Text, -1) = True Then
                    '重新获取新的单据编号,如果当前单据编号已经有被分配
                    TxtDjbh.Text = GetORSet_New_Djbh("生产入库单", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("生产入库单", TxtDjbh.Text)
                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

            End If

            Call Ywdj_Zb_Init(Zb)
            MX = Nothing
            Zb.Ywlx = "生产入库单"
            Zb.Djbh = TxtDjbh.Text
            Zb.Dwbh = ""
            Zb.Dwlx = ""
            Zb.ZF = Dj_ZF_Flag
            Zb.Already_SH_Flag = Dj_Sh_Flag
            Zb.TH = Dj_TH_Flag
            Zb.rq = DTPrq.Value
            Zb.ck = cmbck.Text
            Zb.Jsr = CmbJsr.GetGh()
            Zb.Dj_State = cmbDj_State.Text
            Zb.Llr = cmbrkr.GetGh()
            Zb.Lycj = cmbgx.Text
            Zb.Jqbh = OC_Curr_jqbh
            Zb.Zdr = OC_Curr_Gh
            Zb.djbz = cmbdjbz.Text
            ' The totals come from the label text that Re_Cmp_HjVal fills. CDec throws if a label
            ' is not numeric, and that lands in the Catch block.
            Zb.Hjsl = CDec(LBhjsl.Text)
            Zb.Hjzl = CDec(lbhjzl.Text)
            Zb.Hjcbje = CDec(lbhjcb.Text)
            Zb.Scrw_Djbh = txtscrwdh.Text
            Zb.Sendywlx = cmbsendywlx.Text
            Zb.SendBz = cmbsendbz.Text

            ' RecNum counts only rows with a product code, so MX has no gaps. If no row has a
            ' product code, MX stays Nothing.
            RecNum = -1
            For i = 0 To DGV.Rows.Count - 1
                Dim spbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If spbh = "" Then
                    Continue For
                End If

                RecNum += 1
                ReDim Preserve MX(RecNum)
                Call Ywdj_Mxb_Init(MX(RecNum))
                MX(RecNum).djbh = Zb.Djbh
                MX(RecNum).Ywlx = "生产入库单"
                MX(RecNum).Already_SH_Flag = Dj_Sh_Flag
                MX(RecNum).Cpbh = spbh
                MX(RecNum).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
                MX(RecNum).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
                MX(RecNum).Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("批次").Value.ToString)
                MX(RecNum).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("入库单价").Value.ToString)
                ' Unit cost and price both come from 入库单价, and the amount je is taken from 入库金额,
                ' not computed here.
                MX(RecNum).cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("入库单价").Value.ToString)
                MX(RecNum).cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("入库金额").Value.ToString)
                MX(RecNum).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)
                MX(RecNum).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("重量小计").Value.ToString)
                MX(RecNum).Dj = MX(RecNum).cbdj
                MX(RecNum).je = MX(RecNum).cbje
                MX(RecNum).Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("保质期").Value.ToString)
                MX(RecNum).Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("生产日期").Value.ToString)
                MX(RecNum).Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("到期日期").Value.ToString)
            Next

            '更新单据主体
            If Ywdj_Add(Zb, MX, Nothing) = False Then
                Return ""
            End If

            ' The history entry records "新增单据" or "更改单据" depending on whether a source number
            ' existed, with the resulting status.
            If Dj_Operation_History_Add("生产入库单", Zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then
                Return ""
            End If

            '保存单据图片
            If ywdj_pic.ywdj_pic.ywdj_save("生产入库单", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Return ""
            End If

            ' Clearing Bcrole after the commit stops the Finally block from rolling back work that
            ' is already committed.
            CNmain.Commit()
            Bcrole = False

            '如果单据需要审核,就更新库存数量
            If Zb.Already_SH_Flag = True Then
                If DJ_SH(Zb.Djbh, False, False, False) = False Then
                    Return ""
                End If
            End If

            ' When wxxcx_in_djbh is set, it is passed to deldj only after a successful save.
            If wxxcx_in_djbh <> "" Then
                Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
            End If

            Me.Cursor = Cursors.Default

            ' Storing the saved number makes a further save on this form take the re-save path,
            ' replacing this document instead of adding another.
            Sou_djbh = TxtDjbh.Text

            If Auto_Proc_Save_Mode = "" Then
                MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
                If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' For approved documents, the grid's stock column is refreshed for the
                    ' selected warehouse before printing.
                    If Zb.Already_SH_Flag = True Then
                        DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                    End If
                    Prn_Dj("", False, "")
                End If
            End If

            Save_dj = TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Rolls back only if the transaction was opened. Failures before BeginTransaction just
            ' show the message.
            If Bcrole = True Then
                CNmain.Rollback()
            End If
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Save_dj = ""
        Finally
            If Not IsNothing(Jcr) Then
                Jcr.Close()
            End If
            Me.Cursor = Cursors.Default
            If Bcrole = True Then
                CNmain.Rollback()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Opens the grid settings dialog at the mouse position and runs Check_Qx again after it
    ''' closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim MyfrmDgvMenu As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)

        If MyfrmDgvMenu Is Nothing OrElse MyfrmDgvMenu.IsDisposed = True Then
            Exit Sub
        End If

        MyfrmDgvMenu.Left = MousePosition.X
        MyfrmDgvMenu.Top = MousePosition.Y
        MyfrmDgvMenu.ShowDialog()
        MyfrmDgvMenu.Dispose()

        Call Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    ''' <summary>
    ''' Looks up the product code of the selected grid row. With no row selected, it only shows a
    ''' message.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Call Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Call DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each row-removal action recalculates the totals afterwards, so the labels Save_dj reads
    ''' match the grid.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Call DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Call Re_Cmp_HjVal()
    End Sub


    ''' <summary>
    ''' The selected row becomes the insertion start. Rows are added only if the import dialog
    ''' returns OK and has filled MyInData.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim myfrmin_data As New frmIn_Data("生产入库单", MyInData)

        myfrmin_data.Left = MousePosition.X
        myfrmin_data.Top = MousePosition.Y - 30
        ' Moves the dialog up if it would extend past the bottom of the primary screen, keeping a
        ' 50-pixel margin.
        If myfrmin_data.Top + myfrmin_data.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            myfrmin_data.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - myfrmin_data.Height - 50
        End If

        Dim Dlg_Result As DialogResult = myfrmin_data.ShowDialog
        myfrmin_data.Dispose()
        If Dlg_Result <> DialogResult.OK Then
            Exit Sub
        End If

        导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub

    ''' <summary>
    ''' Places each imported record into the grid starting at Start_Row. IN_Rec_num is the last
    ''' record index, so -1 means nothing to import. Example: with IN_Rec_num = 2, Start_Row = 5 and
    ''' six empty rows, record 0 fills row 5, and records 1 and 2 each append a row.
    ''' </summary>
    Function 导入增加行(Start_Row As Integer,
                         ByRef MyInData As Class_MyInData,
                         Prompt_Flag As Boolean) As Boolean
        Dim myfrmproc_in As frmproc_in = Nothing
        Try

            If MyInData.IN_Rec_num = -1 Then

                Return False
            End If

            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            ' The progress window is sized for IN_Rec_num + 1 records and is shown modelessly so
            ' it can be stopped.
            myfrmproc_in = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            myfrmproc_in.Show(Me)
            MyInData.InData_Err_Init()

            Dim Dgv_Row As Integer
            Dgv_Row = Start_Row

            '将数据表中的记录增加到表格中
            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num
                ' Get_End_Flag stops the loop early. DoEvents lets the progress window repaint and
                ' react while the loop runs.
                If myfrmproc_in.Get_End_Flag Then
                    Exit For
                End If

                myfrmproc_in.Add_1()
                Application.DoEvents()

                If Dgv_Row > DGV.Rows.Count - 1 Then
                    Call DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                ' A row that already holds a product gets an empty row inserted at its position,
                ' so existing products shift down instead of being overwritten.
                If DGV.Rows(Dgv_Row).Cells("产品编号").Value.ToString <> "" Then
                    Call DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Dgv_Row, 1)
                End If

                ' A record that cannot be added is logged with its source text and 1-based number.
                ' Dgv_Row is not advanced, so the next record reuses the row.
                If Not DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(i), Dgv_Row, "生产入库单", "") Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                    Continue For
                End If

                ' Without a quantity list, every imported row gets 0. Re_Cmp_RowVal then
                ' recomputes the row's dependent values from the quantity.
                If Not IsNothing(MyInData.IN_SL) Then
                    DGV.Rows(Dgv_Row).Cells("数量").Value = MyInData.IN_SL(i)
                Else
                    DGV.Rows(Dgv_Row).Cells("数量").Value = 0
                End If
                Re_Cmp_RowVal(Dgv_Row, "数量")

                Dgv_Row += 1
            Next


            If myfrmproc_in.Visible = True Then
                myfrmproc_in.Close()
            End If

            ' If rows ran past the grid's end, the current cell is placed on the last row in the
            ' same column.
            If Dgv_Row > DGV.Rows.Count - 1 Then
                Dgv_Row = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Dgv_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' A full loop leaves i one past the last index. For example, with IN_Rec_num = 2 the
            ' loop ends at i = 3 and is clamped to 2. If the import is stopped early, i is the
            ' first record not read, so it steps back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1

            ' The error report is shown only when Prompt_Flag is set, and gets the last record
            ' index that was processed.
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(i, "")
            End If

            Return True
        Catch ex As Exception
            If myfrmproc_in IsNot Nothing AndAlso myfrmproc_in.Visible Then myfrmproc_in.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Totals are recalculated even when the import fails partway, so the labels match the
            ' rows that were added.
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, weight subtotal and receipt amount over rows that have a product code.
    ''' Non-numeric cells are skipped, so quantities 2, "abc" and 3.5 give 5.5.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean

        Try
            Dim Hjsl As Decimal = 0
            Dim hjzl As Decimal = 0
            Dim LBhjje As Decimal = 0

            For i = 0 To DGV.Rows.Count - 1

                If DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then
                    Continue For
                End If

                If IsNumeric(DGV.Rows(i).Cells("数量").Value) Then
                    Hjsl += CDec(DGV.Rows(i).Cells("数量").Value)
                End If

                If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) Then
                    hjzl += CDec(DGV.Rows(i).Cells("重量小计").Value)
                End If

                If IsNumeric(DGV.Rows(i).Cells("入库金额").Value) Then
                    LBhjje += CDec(DGV.Rows(i).Cells("入库金额").Value)
                End If
            Next

            ' Quantity and weight use OC_format_Num, while the amount uses LOA_Str_dj_xsd. Save_dj
            ' reads these labels back with CDec.
            LBhjsl.Text = Hjsl.ToString(OC_format_Num)
            lbhjzl.Text = hjzl.ToString(OC_format_Num)

            lbhjcb.Text = LBhjje.ToString(LOA_Str_dj_xsd)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

End Class
