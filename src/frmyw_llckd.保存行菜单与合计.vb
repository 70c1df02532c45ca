' Saves the 领料出库单 form and handles its grid menus and running totals. Save_dj checks the form,
' asks whether to save as approved or pending, and inside one CNmain transaction replaces any
' earlier copy of the document. It writes the header and detail records, the history entry and the
' pictures, and only after the commit runs approval. The menu handlers change grid rows and then
' call Re_Cmp_HjVal so the total labels match the rows. Save_dj reads its totals from those labels
' rather than summing them again. 导入增加行 fills rows from imported data through Re_Cmp_RowVal, which
' turns quantity into weight and cost subtotals for one row.
Imports System.Data.OleDb

Partial Public Class frmyw_llckd
    Inherits System.Windows.Forms.Form

    '原始单据审核标记


    Public Function Save_dj(ByVal Auto_Proc_Save_Mode As String) As String
        ' True from BeginTransaction until Commit. Finally rolls back while it is still set, so
        ' every early Return "" after the transaction opens undoes that save's partial writes.
        Dim Trans_Open_Flag As Boolean = False

        Dim TmpCpbh As String

        Dim TmpReader As OleDbDataReader = Nothing

        Dim TmpSp As New Class_SP

        Dim ZbVal As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim MxVal() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

        ' Highest filled index of MxVal; -1 means no detail row has been built yet, and MxVal then
        ' stays Nothing.
        Dim MxRec As Integer = -1

        Try
            '判断期初建帐是否完成
            If Not MyProg.Mdl_公共子程序.END_QCJZ() Then
                Return ""
            End If


            '判断日期是否<建帐日期
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.DTPrq.Value) Then
                Return ""
            End If


            '检查表格有无空产品行
            If Not MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Me.DGV, Nothing) Then
                Return ""
            End If


            ' Sets the form-level approval flag that the header, the detail rows, the history
            ' entry and the post-commit approval all read.
            Select Case Auto_Proc_Save_Mode
                Case "审核"
                    Dj_Sh_Flag = True
                Case "待审核"
                    Dj_Sh_Flag = False
                Case Else
                    Dim Frm As New Frmdjsavetype_select("领料出库单")
                    If Frm Is Nothing OrElse Frm.IsDisposed Then
                        Return ""
                    Else
                        ' When the form is editing a source document that is already approved, the
                        ' dialog's btnyd button is hidden.
                        If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                            Frm.btnyd.Visible = False
                        End If
                        Dim TmpRet As DialogResult = Frm.ShowDialog
                        Call Frm.Dispose()
                        ' Yes saves as approved, No saves as pending, and closing or cancelling
                        ' the dialog abandons the save.
                        Select Case TmpRet
                            Case DialogResult.Yes
                                Dj_Sh_Flag = True
                            Case DialogResult.No
                                Dj_Sh_Flag = False
                            Case Else
                                Return ""
                        End Select
                    End If

            End Select

            ' The production task number is only checked when saving as approved, the field is
            ' filled and the global setting LOA_Int_ywdj_SH_Check_DD_State equals 1.
            If Dj_Sh_Flag = True And Me.txtscrwdh.Text <> "" And Mdl_全局变量.LOA_Int_ywdj_SH_Check_DD_State = 1 Then
                If Not MyDJ.Mdl_金额_收款单_付款单.Check_xsDd_cgdd_scrwd_Allow_Use(Me.txtscrwdh.Text, "生产任务单") Then
                    Return ""
                End If
            End If

            '检查单据中的商品数量是否可以满足
            If Not Check_DGV_spkc() Then Return ""


            ' All checks that need no writes are done by now, so the transaction opens only for
            ' the part that changes data.
            Me.Cursor = Cursors.WaitCursor

            CNmain.BeginTransaction()
            Trans_Open_Flag = True


            ' A non-empty Sou_djbh means an existing document is being edited; otherwise this is a
            ' new document.
            If Sou_djbh <> "" Then
                If Me.TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                Else
                    ' The number is compared without case, so renaming only the case of the same
                    ' document is not treated as a clash.
                    If Sou_djbh.ToUpper <> Me.TxtDjbh.Text.ToUpper Then
                        If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("领料出库单", Me.TxtDjbh.Text) Then

                            MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                            Return ""
                        End If
                    End If

                    ' Moving a pending document to approved is refused if this number already
                    ' exists among approved records (the check with the extra argument 1).
                    If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                        If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("领料出库单", Me.TxtDjbh.Text, 1) Then
                            MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                            Return ""
                        End If
                    End If

                    ' An already approved source is voided through Dj_ZF before it is deleted, and
                    ' the delete runs before the new records are added, so the edited document can
                    ' keep the same number.
                    If Sou_Dj_Sh_Flag = True Then
                        If Not Dj_ZF(Sou_djbh) Then Return ""
                    End If

                    If Not MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(New String() {Sou_djbh}, "领料出库单", True, False, False) Then Return ""

                End If
            Else
                ' For a new document, a number that is already taken is replaced with a freshly
                ' generated one. Otherwise the typed number is passed on so the current serial
                ' counter is updated from it.
                If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("领料出库单", Me.TxtDjbh.Text) Then
                    Me.TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("领料出库单", True, True)
                Else
                    MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("领料出库单", Me.TxtDjbh.Text)
                End If

                If Me.TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZbVal)

            MxVal = Nothing
            ZbVal.Ywlx = "领料出库单"
            ZbVal.Djbh = Me.TxtDjbh.Text
            ZbVal.Dwbh = ""
            ZbVal.Dwlx = ""
            ZbVal.ZF = Dj_ZF_Flag
            ZbVal.Already_SH_Flag = Dj_Sh_Flag
            ZbVal.TH = Dj_TH_Flag
            ZbVal.rq = Me.DTPrq.Value
            ZbVal.ck = Me.cmbck.Text
            ZbVal.Jsr = Me.CmbJsr.GetGh
            ZbVal.Dj_State = Me.cmbDj_State.Text
            ZbVal.Llr = Me.cmbllr.GetGh
            ZbVal.Lycj = Me.cmbgx.Text
            ZbVal.Jqbh = Mdl_全局变量.OC_Curr_jqbh
            ZbVal.Zdr = OC_Curr_Gh
            ZbVal.djbz = Me.cmbdjbz.Text

            ' Totals come from the labels set by Re_Cmp_HjVal, so they hold whatever the last
            ' recompute produced.
            ZbVal.Hjsl = Me.LBhjsl.Text
            ZbVal.Hjzl = Me.lbhjzl.Text


            '成本信息
            ZbVal.Hjcbje = Me.lbhjcb.Text


            '生产任务单信息
            ZbVal.Scrw_Djbh = txtscrwdh.Text


            '发货方式
            ZbVal.Sendywlx = Me.cmbsendywlx.Text
            ZbVal.SendBz = Me.cmbsendbz.Text

            MxRec = -1
            ' Rows with a blank product number are skipped, so MxRec counts only filled rows. Four
            ' grid rows with one blank give indexes 0 to 2 in MxVal.
            For i As Integer = 0 To Me.DGV.Rows.Count - 1
                TmpCpbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("产品编号").Value.ToString)
                If TmpCpbh = "" Then Continue For
                MxRec = MxRec + 1
                ReDim Preserve MxVal(MxRec)
                Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(MxVal(MxRec))

                MxVal(MxRec).djbh = ZbVal.Djbh
                MxVal(MxRec).Ywlx = "领料出库单"
                MxVal(MxRec).Already_SH_Flag = Dj_Sh_Flag
                MxVal(MxRec).Cpbh = TmpCpbh
                MxVal(MxRec).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows.Item(i).Cells("数量").Value.ToString)
                MxVal(MxRec).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("备注").Value.ToString)
                MxVal(MxRec).Pc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("批次").Value.ToString)


                MxVal(MxRec).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows.Item(i).Cells("成本单价").Value.ToString)
                MxVal(MxRec).cbje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows.Item(i).Cells("成本金额").Value.ToString)
                MxVal(MxRec).Dpzl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows.Item(i).Cells("单品重量").Value.ToString)
                MxVal(MxRec).Zlxj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows.Item(i).Cells("重量小计").Value.ToString)

                ' The price and amount fields take the cost values, because this outbound document
                ' is valued at cost.
                MxVal(MxRec).Dj = MxVal(MxRec).cbdj
                MxVal(MxRec).je = MxVal(MxRec).cbje

                MxVal(MxRec).Bzq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("保质期").Value.ToString)
                MxVal(MxRec).Scrq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("生产日期").Value.ToString)
                MxVal(MxRec).Dqrq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows.Item(i).Cells("到期日期").Value.ToString)
            Next

            If Not MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZbVal, MxVal, Nothing) Then Return ""

            ' The history entry records "新增单据" when there was no source number, otherwise "更改单据",
            ' and the state "正式单" or "待审核" from the approval flag.
            If Not MyProg.Mdl_公共子程序.Dj_Operation_History_Add("领料出库单", ZbVal.Djbh, _
                                                                  IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                                                  IIf(Dj_Sh_Flag = True, "正式单", "待审核")) Then
                Return ""
            End If

            If Not ywdj_pic.ywdj_pic.ywdj_save("领料出库单", Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1) Then Return ""

            ' Clearing the flag after Commit stops Finally from rolling back a transaction that
            ' has already been committed.
            CNmain.Commit()
            Trans_Open_Flag = False

            ' Approval runs after the commit, outside the transaction. If DJ_SH fails, the saved
            ' document stays stored and the method still returns "".
            If ZbVal.Already_SH_Flag = True Then
                If Not DJ_SH(ZbVal.Djbh, False, False, False) Then Return ""
            End If


            ' When wxxcx_in_djbh is set, it is passed to Wxxcx.MDL_wxxcx.deldj once the save is
            ' committed.
            If wxxcx_in_djbh <> "" Then
                Wxxcx.MDL_wxxcx.deldj(wxxcx_in_djbh)
            End If
            Me.Cursor = Cursors.Default

            ' Storing the saved number makes the next save on this form take the edit path for
            ' this document.
            Sou_djbh = Me.TxtDjbh.Text
            If Auto_Proc_Save_Mode = "" Then
                MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & Me.TxtDjbh.Text)
                If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    If ZbVal.Already_SH_Flag = True Then
                        ' For an approved document, the stock column is refilled for the warehouse
                        ' before printing.
                        Me.DGV.YwDjTable.Re_Fill_Kcsl(Me.cmbck.Text, Me.DGV)
                    End If
                    Call Prn_Dj()
                End If
            End If

            Return Me.TxtDjbh.Text
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The flag is still set here, so Finally also reaches its rollback step.
            If Trans_Open_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(TmpReader) Then TmpReader.Close()

            Me.Cursor = Cursors.Default
            If Trans_Open_Flag Then CNmain.Rollback()

        End Try
    End Function


#Region "菜单设置"
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' Opens the grid settings dialog at the mouse position. Check_Qx runs again afterwards, so
        ' the grid matches permissions after any layout change.
        Dim Frm As New frmDgvMenu(Me, Me.DGV)
        If Frm Is Nothing OrElse Frm.IsDisposed Then
            Exit Sub
        Else
            Frm.Left = MousePosition.X
            Frm.Top = MousePosition.Y
            Call Frm.ShowDialog()
            Call Frm.Dispose()

            Call Check_Qx()
        End If
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product view for the current row's product number, or prompts the user when no row
    ''' is selected.
    ''' </summary>
    Private Sub Look_Doc()
        Dim TmpCpbh As String
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
        Else
            TmpCpbh = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString
            Me.Sp.OPEN_window_SP_Look(TmpCpbh)
        End If
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Each row deletion is followed by Re_Cmp_HjVal, so the total labels that Save_dj later
        ' reads stay in line with the grid.
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)

        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Call Re_Cmp_HjVal()
    End Sub


    ''' <summary>
    ''' Imports start at the current row, so a row must be selected first. Nothing is added unless
    ''' the import dialog returns OK.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData

        Dim Frm As New frmIn_Data("领料出库单", MyInData)

        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y - 30
        ' Keeps the dialog on screen. With a screen height of 1080, a dialog height of 400 and a
        ' top of 800, the bottom would reach 1200, so the top moves to 630.
        If Frm.Top + Frm.Height > Screen.PrimaryScreen.Bounds.Height Then
            Frm.Top = Screen.PrimaryScreen.Bounds.Height - Frm.Height - 50
        End If

        Dim Dlg_Result As Windows.Forms.DialogResult = Frm.ShowDialog
        Frm.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub

        Call 导入增加行(Me.DGV.CurrentRow.Index, MyInData)
    End Sub
    ''' <summary>
    ''' Writes the imported records into the grid starting at Start_Row and returns False only when
    ''' there are no records or an error occurs. IN_Rec_num is the last index, so -1 means empty.
    ''' Failed products are collected and reported when Prompt_Flag is set.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, Optional ByVal Prompt_Flag As Boolean = True) As Boolean
        Dim j As Integer
        Dim Frm_in As frmproc_in = Nothing
        Try


            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving the current cell and ending edit commits any pending cell edit before rows
            ' are inserted or overwritten.
            Me.DGV.CurrentCell = Me.DGV.Rows.Item(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()

            ' The progress window counts from 1 to the record count. Get_End_Flag lets the user
            ' stop part-way, and DoEvents keeps the window responsive inside the loop.
            Frm_in = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Call Frm_in.Show(Me)

            Call MyInData.InData_Err_Init()

            Dim i As Integer
            i = Start_Row


            For j = 0 To MyInData.IN_Rec_num

                If Frm_in.Get_End_Flag = True Then

                    Exit For
                End If

                Call Frm_in.Add_1()

                Application.DoEvents()

                ' Grows the grid when the import runs past the last row.
                If i > Me.DGV.Rows.Count - 1 Then Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)


                ' An empty row is inserted where the target row already holds a product, so
                ' existing lines are pushed down instead of overwritten.
                If Me.DGV.Rows.Item(i).Cells("产品编号").Value.ToString <> "" Then Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, i)

                If Not Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(j), i, "领料出库单", "") Then
                    ' The failed record is logged with its 1-based source line, and i is not
                    ' advanced, so the next record reuses the same grid row.
                    Call MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(j), j + 1)
                Else

                    Me.DGV.Rows(i).Cells("数量").Value = MyInData.IN_SL(j)
                    If Not IsNothing(MyInData.IN_Mxbz) Then
                        ' A note equal to the value "-987654321" leaves the row's existing remark
                        ' unchanged.
                        If MyInData.IN_Mxbz(j) <> "-987654321" Then
                            Me.DGV.Rows(i).Cells("备注").Value = MyInData.IN_Mxbz(j)
                        End If
                    End If
                    ' Recomputing from the quantity column fills 数量2, the weight subtotal and the
                    ' cost amount for the new row.
                    Call Re_Cmp_RowVal(i, "数量")


                    i = i + 1
                End If
            Next

            If Frm_in.Visible = True Then Call Frm_in.Close()

            ' When i has run past the end, the current cell moves to the last row in the same
            ' column.
            If i > Me.DGV.Rows.Count - 1 Then
                i = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows.Item(i).Cells(Me.DGV.Columns.Item(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' After a full loop, j is IN_Rec_num + 1, and it is clamped back here. After a stop, j
            ' is the first line not read, so it steps back one.
            If j > MyInData.IN_Rec_num Then j = MyInData.IN_Rec_num Else j = j - 1

            If Prompt_Flag = True Then
                Call MyInData.InData_Err_Disp_Report(j)
            End If

            Return True
        Catch ex As Exception
            If Frm_in IsNot Nothing AndAlso Frm_in.Visible Then Frm_in.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)

            Return False
        Finally
            ' Totals are recomputed on both success and failure, because rows may already have
            ' been added before an error.
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Sums quantity, weight subtotal and cost amount over the rows that have a product number, and
    ''' skips any non-numeric cell. Quantity and weight are formatted with OC_format_Num, and cost
    ''' with LOA_Str_dj_xsd.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HjSl As Decimal = 0
            Dim Hjzl As Decimal = 0
            Dim Hjcbje As Decimal = 0

            For i As Integer = 0 To Me.DGV.Rows.Count - 1
                If Me.DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then Continue For

                If IsNumeric(Me.DGV.Rows(i).Cells("数量").Value) Then
                    HjSl = HjSl + CDec(Me.DGV.Rows(i).Cells("数量").Value)
                End If
                '重量
                If IsNumeric(Me.DGV.Rows(i).Cells("重量小计").Value) Then
                    Hjzl = Hjzl + CDec(Me.DGV.Rows(i).Cells("重量小计").Value)
                End If
                If IsNumeric(Me.DGV.Rows(i).Cells("成本金额").Value) Then
                    Hjcbje = Hjcbje + CDec(Me.DGV.Rows(i).Cells("成本金额").Value)
                End If
            Next

            Me.LBhjsl.Text = HjSl.ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjzl.Text = Hjzl.ToString(Mdl_全局变量.OC_format_Num)

            Me.lbhjcb.Text = Hjcbje.ToString(Mdl_全局变量.LOA_Str_dj_xsd)


            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Recomputes one row from the column that changed. A change in 数量 updates 数量2 through the unit
    ''' conversion, and a change in 数量2 updates 数量 the other way. Any other column name only
    ''' refreshes the subtotals. Non-numeric cells count as 0.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Cpbh As String = ""
        Dim SL As Decimal = 0
        Dim SL2 As Decimal = 0
        Dim DPZL As Decimal = 0

        Dim CbDJ As Decimal = 0
        Try
            Cpbh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString

            SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString) Then SL = Me.DGV.Rows(R).Cells("数量").Value.ToString


            SL2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = Me.DGV.Rows(R).Cells("数量2").Value.ToString

            DPZL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) Then DPZL = Me.DGV.Rows(R).Cells("单品重量").Value.ToString


            CbDJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then CbDJ = Me.DGV.Rows(R).Cells("成本单价").Value.ToString


            CbDJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then CbDJ = Me.DGV.Rows(R).Cells("成本单价").Value.ToString

            Select Case ChgSouColName
                Case "数量"
                    Me.DGV.Rows(R).Cells("数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, SL)
                Case "数量2"
                    Me.DGV.Rows(R).Cells("数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, SL2)
            End Select

            '重新获取数量2值
            SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString) Then SL = Me.DGV.Rows(R).Cells("数量").Value.ToString

            SL2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = Me.DGV.Rows(R).Cells("数量2").Value.ToString

            DPZL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) Then DPZL = Me.DGV.Rows(R).Cells("单品重量").Value.ToString

            CbDJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then CbDJ = Me.DGV.Rows(R).Cells("成本单价").Value.ToString

            ' With quantity 3, unit weight 0.5 and unit cost 12, the weight subtotal becomes 1.5
            ' and the cost amount 36.
            Me.DGV.Rows(R).Cells("重量小计").Value = SL * DPZL
            Me.DGV.Rows(R).Cells("成本金额").Value = SL * CbDJ


            Call Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)


            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Moving a row does not change any sums, so no totals are recomputed here.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only an explicit No cancels. Dgv_init then resets the grid.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Call Dgv_init()
    End Sub

End Class
