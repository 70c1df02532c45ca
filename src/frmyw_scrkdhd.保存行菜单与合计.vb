' Handles saving, row editing and totals for the 生产到货单 note held in the grid DGV. Save_dj runs its
' pre-checks and asks whether to save as approved or pending. It then removes an edited source
' note and inserts the rebuilt header and detail rows inside one CNmain transaction, and approves
' only after the commit. Grid handlers insert, delete, move, merge and import rows; those that
' change quantities or remove rows call Re_Cmp_RowVal per row and then Re_Cmp_HjVal. Save_dj reads
' the total quantity and weight back from the labels Re_Cmp_HjVal fills, so they must be current.
' Sou_djbh holds the number of the note being edited, or is empty for a new one, and selects the
' save path.
Partial Public Class frmyw_scrkdhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 保存单据,修改单据,审核单据(约定不考虑审核状态的修改)
    ''' 1.审核标志修改
    ''' 2.单据编号修改
    ''' 
    ''' 期初库存设置可以默认单据是已经审核的,设置本单据中的ywlx为期初库存,则在删除和审核中处理刷新库存
    '''     的时候不考虑当前是什么业务类型也就不会出错了.
    ''' 
    ''' </summary>
    Private Function Save_dj() As String
        ' Flag is True only while a transaction is open and uncommitted, so the Catch and Finally
        ' blocks know whether a rollback is needed.
        Dim Flag As Boolean
        Dim MyReader As OleDb.OleDbDataReader
        MyReader = Nothing


        Dim Sd As Class_SP
        Sd = New Class_SP

        Flag = False
        Try
            Dim R As Integer
            Dim Start_Dj_Flag As DialogResult
            Dim Mdjls() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
            Dim Mdjls_num As Integer = -1

            ' Each of these three checks ends the save with an empty result before any transaction
            ' starts, so nothing needs rolling back on these exits.
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then
                Return ""
            End If

            If MyProg.Mdl_公共子程序.Check_JZ_Date(Me.DTPrq.Value) = False Then
                Return ""
            End If

            If MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(Me.DGV, Nothing) = False Then
                Return ""
            End If

            Dim FDT As Frmdjsavetype_select
            FDT = New Frmdjsavetype_select("生产到货单")
            If FDT Is Nothing OrElse FDT.IsDisposed = True Then
                Return ""
            End If

            ' When the source note was already approved, btnyd is hidden in the save-type dialog
            ' before it is shown.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then

                FDT.btnyd.Visible = False

            End If     'If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then


            Start_Dj_Flag = FDT.ShowDialog
            FDT.Dispose()


            ' Yes saves as approved and No saves as pending; any other result, such as closing the
            ' dialog, cancels the save with an empty result.
            Select Case Start_Dj_Flag
                Case DialogResult.Yes
                    Me.Dj_Sh_Flag = True

                Case DialogResult.No
                    Me.Dj_Sh_Flag = False

                Case Else

                    Return ""

            End Select     'Select Case Start_Dj_Flag

            Me.Cursor = Cursors.WaitCursor

            ' From here on, every Return "" before the commit leaves Flag True, so the Finally
            ' block rolls back the open transaction.
            CNmain.BeginTransaction()

            Flag = True
            If Sou_djbh <> "" Then

                If Me.TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If     'If Me.TxtDjbh.Text = "" Then

                ' The uniqueness check runs only when the number differs from the source number
                ' beyond case. A note kept under its own number is not rejected as a duplicate
                ' of itself.
                If Sou_djbh.ToUpper <> Me.TxtDjbh.Text.ToUpper Then
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单", Me.TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If     'If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单",Me.TxtDjbh.text,-1)=True Then
                End If     'If Sou_djbh.ToUpper <> Me.TxtDjbh.Text.ToUpper Then

                ' Only a pending source note being saved as approved is checked against approved
                ' notes (mode 1), so an approved number is not approved a second time.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Me.Dj_Sh_Flag = True Then

                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单", Me.TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If     'If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单",Me.TxtDjbh.text,1)=True Then

                End If     'If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False and Me.Dj_Sh_Flag=True Then


                ' An approved source note goes through Dj_ZF first; if that fails, the save stops
                ' and the transaction is rolled back.
                If Sou_Dj_Sh_Flag = True Then

                    If Dj_ZF(Sou_djbh) = False Then

                        Return ""

                    End If     'If Dj_ZF(sou_djbh)=False Then

                End If     'If Sou_Dj_Sh_Flag=True Then

                Dim dj(0) As String
                dj(0) = Sou_djbh

                ' The source note is passed to Ywdj_Del as a one-element array under its old
                ' number, so a renamed note does not leave the old number behind when Ywdj_Add
                ' inserts the new one.
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(dj, "生产到货单", True, False, False) = False Then
                    Return ""
                End If     'If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(dj,"生产到货单",True)=False
            Else
                ' For a new note, a number that is already taken is silently replaced by one from
                ' GetORSet_New_Djbh; an unused typed number is kept and passed to
                ' Compute_Djbh_Lsh_And_Update_Currlsh.
                If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单", Me.TxtDjbh.Text, -1) = True Then

                    Me.TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("生产到货单", True, True)

                Else

                    MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("生产到货单", Me.TxtDjbh.Text)

                End If     'If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产到货单",Me.TxtDjbh.text,-1)=True Then

                ' This check follows the numbering step because GetORSet_New_Djbh may still leave
                ' the text empty.
                If Me.TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If     'If Me.TxtDjbh.Text = "" Then

            End If     '  If Sou_djbh <> "" Then

            ' Ywdj_Zb_Init sets defaults first, so header fields not assigned below keep their
            ' initialised values.
            Dim Mzb As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(Mzb)
            Mdjls = Nothing

            Mzb.Ywlx = "生产到货单"
            Mzb.Djbh = Me.TxtDjbh.Text
            Mzb.Dwbh = ""
            Mzb.Dwlx = "" '公司", "供应商", "客户"
            Mzb.ZF = Me.Dj_ZF_Flag


            Mzb.Already_SH_Flag = Me.Dj_Sh_Flag
            Mzb.rq = Me.DTPrq.Value
            Mzb.Jsr = Me.CmbJsr.GetGh
            Mzb.Dj_State = Me.cmbDj_State.Text
            Mzb.Jqbh = OC_Curr_jqbh
            Mzb.Zdr = OC_Curr_Gh
            Mzb.djbz = Me.cmbdjbz.Text
            ' CDec parses the label text that Re_Cmp_HjVal formatted; unparsable text throws and
            ' is caught as a save failure. Money fields are fixed at zero because this note
            ' carries only quantities and weights.
            Mzb.Hjsl = CDec(Me.LBhjsl.Text)
            Mzb.Hjzl = CDec(Me.lbhjzl.Text)
            Mzb.Hjje = 0
            Mzb.Sendywlx = Me.cmbsendywlx.Text
            Mzb.SendBz = Me.cmbsendbz.Text
            Mzb.Scrw_Djbh = Me.txtscrwdh.Text


            ' Mdjls_num is the index of the last filled detail; it stays -1 and Mdjls stays
            ' Nothing when no row has a product code.
            Mdjls_num = -1


            For R = 0 To Me.DGV.Rows.Count - 1

                Dim Cpbh As String

                Cpbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal( _
                                                         Me.DGV.Rows(R).Cells("产品编号").Value.ToString _
                                                                     )

                ' Rows with a blank product code are skipped, so empty grid rows never become
                ' details and the detail indexes can differ from grid row indexes.
                If Cpbh = "" Then

                Else
                    Mdjls_num = Mdjls_num + 1
                    ' The array grows by one element per kept row; for three product rows it ends
                    ' with indexes 0 to 2 and Mdjls_num = 2.
                    ReDim Preserve Mdjls(Mdjls_num)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Mdjls(Mdjls_num))

                    Mdjls(Mdjls_num).djbh = Mzb.Djbh
                    Mdjls(Mdjls_num).Ywlx = "生产到货单"
                    Mdjls(Mdjls_num).Already_SH_Flag = Me.Dj_Sh_Flag

                    Mdjls(Mdjls_num).Cpbh = Cpbh

                    Mdjls(Mdjls_num).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal( _
                                                            Me.DGV.Rows(R).Cells("到货数量").Value.ToString _
                                                                )
                    ' Price, rate and amount are zeroed and ZK set to 1 on every detail, matching
                    ' the zero Hjje on the header.
                    Mdjls(Mdjls_num).Dj = 0
                    Mdjls(Mdjls_num).ZK = 1
                    Mdjls(Mdjls_num).SuiLi = 0
                    Mdjls(Mdjls_num).je = 0


                    Mdjls(Mdjls_num).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal( _
                                                          Me.DGV.Rows(R).Cells("备注").Value.ToString _
                                                      )

                    Mdjls(Mdjls_num).Already_Rksl = 0

                    Mdjls(Mdjls_num).YqDhRq = ""
                    Mdjls(Mdjls_num).SjDhRq = ""
                    Mdjls(Mdjls_num).Dpzl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal( _
                                                           Me.DGV.Rows(R).Cells("单品重量").Value.ToString _
                                                      )
                    Mdjls(Mdjls_num).SjDhRq = ""

                End If     'If Cpbh = "" Then
            Next


            ' Header and details are inserted together; a failure here returns with Flag still
            ' True, so the delete above is rolled back too.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(Mzb, Mdjls, Nothing) = False Then
                Return ""
            End If


            ' The history entry records whether this was a new or changed note and whether it was
            ' saved approved or pending, inside the same transaction.
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产到货单", _
                                                               Mzb.Djbh, _
                                                               IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                                               IIf(Me.Dj_Sh_Flag = True, "正式单", "待审核") _
                                                              ) = False Then
                Return ""
            End If


            '图片保存
            If ywdj_pic.ywdj_pic.ywdj_save("生产到货单",
                                           Me.TxtDjbh.Text,
                                           Me.UC_ywdj_pic_list1
                                          ) = False Then
                Return ""
            End If


            ' Clearing Flag right after the commit stops the Catch and Finally blocks from rolling
            ' back work that is already committed.
            CNmain.Commit()
            Flag = False
            ' Later saves from this form take the edit path (delete and re-add) instead of
            ' creating another note, even when the approval below fails.
            Sou_djbh = Me.TxtDjbh.Text

            '是否要审核
            If Mzb.Already_SH_Flag = True Then

                ' DJ_SH runs outside the transaction; if it fails, the note stays saved as pending
                ' and the caller receives an empty result instead of the number.
                If DJ_SH(Mzb.Djbh, False, False, False) = False Then
                    Return ""
                End If

            End If     'If Mzb.Already_SH_Flag=True Then


            Me.Cursor = Cursors.Default

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & Me.TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Prn_Dj("", False, "")

            End If     'If MsgBox("您现在要打印当前单据吗？",MsgBoxStyle.YesNo)=MsgBoxResult.Yes Then

            ' The note number is returned only on full success; every failure or cancel path
            ' returns an empty string.
            Return Me.TxtDjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' An exception raised after BeginTransaction but before the commit undoes the whole
            ' save here.
            If Flag = True Then
                CNmain.Rollback()
            End If     'If Flag=True Then
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return ""

        Finally


            If IsNothing(MyReader) = False Then

                MyReader.Close()

            End If     'If IsNothing(MyReader)=False Then


            Me.Cursor = Cursors.Default

            ' Covers the plain Return "" exits taken between BeginTransaction and the commit,
            ' which never reach the Catch block.
            If Flag = True Then
                CNmain.Rollback()
            End If

        End Try


    End Function


    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim FMenu As frmDgvMenu
        ' The grid setup menu opens at the mouse pointer; Check_Qx runs after it closes so the
        ' form is brought back in line with any grid changes.
        FMenu = New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)
        If FMenu Is Nothing OrElse FMenu.IsDisposed = True Then
            Exit Sub
        End If

        FMenu.Left = System.Windows.Forms.Control.MousePosition.X
        FMenu.Top = System.Windows.Forms.Control.MousePosition.Y

        FMenu.ShowDialog()
        FMenu.Dispose()
        Me.Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Me.Look_Doc()
    End Sub
    Private Sub Look_Doc()

        ' Without a current row there is no product code to open, so the user is told to select
        ' one.
        If Me.DGV.CurrentRow Is Nothing Then

            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If     'If Me.DGV.CurrentRow Is Nothing Then

        Me.Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        ' Deleting rows changes the sums, so the total labels read by Save_dj are refreshed.
        ' Inserting a blank row needs no refresh because blank rows are not summed.
        Me.Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Me.Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Me.Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' The import places rows from the current row, so one must be selected before the import
        ' dialog opens.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim F As frmIn_Data
        Dim Mydate As Class_MyInData = New Class_MyInData()

        F = New frmIn_Data("生产到货单", Mydate)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y - 30
        ' Keeps the dialog on the primary screen: with screen height 1080, form height 400 and top
        ' 900, the bottom 1300 overflows, so top becomes 1080 - 400 - 50 = 630.
        If (F.Top + F.Height) > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then

            F.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - F.Height - 50

        End If     'If (F.Top + F.Height) > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then


        Dim Dlg_Result As DialogResult = F.ShowDialog
        F.Dispose()
        If Dlg_Result <> DialogResult.OK Then
            Exit Sub
        End If
        ' Mydate is filled by the dialog and passed on only when it returns OK; True asks for the
        ' error report at the end.
        Me.导入增加行(Me.DGV.CurrentRow.Index, Mydate, True)

    End Sub
    ''' <summary>
    ''' 导入增加行.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean

        Dim fj As frmproc_in = Nothing
        Try


            ' IN_Rec_num is the last record index, so -1 means nothing to import; totals are still
            ' refreshed by the Finally block.
            If MyInData.IN_Rec_num = -1 Then
                Return False
            End If     'If MyInData.IN_Rec_num=-1 Then


            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted around it.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()

            ' The progress window receives the record count, IN_Rec_num + 1, since records are
            ' indexed 0 to IN_Rec_num.
            fj = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            fj.Show(Me)

            MyInData.InData_Err_Init()

            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then
                Me.cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If     'If MyInData.IN_Ret_djbz <> "" and MyInData.IN_Ret_djbz <> "-987654321" Then

            ' The note remark is overwritten only when the import returned a non-empty value other
            ' than the marker "-987654321"; the 生产任务 number field is always overwritten.
            Me.txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh

            Dim i As Integer
            Dim k As Integer

            k = Start_Row
            For i = 0 To MyInData.IN_Rec_num


                '启动自行输入
                If fj.Get_End_Flag = True Then

                    Exit For
                End If     'If fj.Get_End_Flag=True Then

                ' Get_End_Flag lets the user stop the import from the progress window; DoEvents
                ' below keeps that window responsive between records.
                fj.Add_1()

                System.Windows.Forms.Application.DoEvents()

                ' Past the last grid row, an empty row is appended so row k exists.
                If k > Me.DGV.Rows.Count - 1 Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)
                End If

                ' An occupied row k gets a blank row inserted before it, so existing rows are
                ' pushed down, never overwritten. With Start_Row 1 and rows 1 and 2 filled, each
                ' import lands ahead of the old row 1 in record order.
                If Me.DGV.Rows(k).Cells("产品编号").Value.ToString <> "" Then

                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, k, 1)
                End If

                ' A record that Add_row rejects is logged with its source text and 1-based
                ' position, and k stays put so the next record reuses the same row.
                If Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(i), k, "生产到货单", "") = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else

                    Me.DGV.Rows(k).Cells("到货数量").Value = MyInData.IN_SL(i)

                    If MyInData.IN_Read_ywlx = "采购订单" Then
                        Me.DGV.Rows(k).Cells("到货数量").Value = MyInData.IN_SL(i)
                    End If     'If MyInData.IN_Read_ywlx = "采购订单" Then

                    ' The quantity is set before Re_Cmp_RowVal so the second-unit quantity is
                    ' derived from the imported value.
                    Me.Re_Cmp_RowVal(k, "到货数量")

                    k = k + 1

                End If     'If Me.DGV.YwDjTable.Add_row(MyInData.IN_spbh(i), k, "生产到货单") = False Then

            Next     'For i = 0 To MyInData.IN_Rec_num


            If fj.Visible = True Then
                fj.Close()
            End If     'If fj.Visible=True Then


            ' After the loop k may point past the grid; it is clamped to the last row and the
            ' current cell moves there in the same column.
            If k > Me.DGV.Rows.Count - 1 Then
                k = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(k).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If     'If k>Me.DGV.rows.count-1 then

            ' After a full loop, i is IN_Rec_num + 1. For example, with 5 records IN_Rec_num is 4
            ' and i ends at 5, so the report receives 4. After a stop, i is the first record not read,
            ' so it steps back one.
            If i > MyInData.IN_Rec_num Then
                i = MyInData.IN_Rec_num
            Else
                i = i - 1
            End If     'If i>MyInData.IN_Rec_num Then


            ' Callers that import silently pass False and get no error report.
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(i, "")
            End If

            Return True

        Catch ex As Exception
            If fj IsNot Nothing AndAlso fj.Visible Then fj.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False

        Finally

            ' The Finally block refreshes totals even when the import fails midway, so labels
            ' match the rows already written.
            Me.Re_Cmp_HjVal()

        End Try


    End Function
    ''' <summary>
    ''' Sums 到货数量, and 到货数量 times 单品重量 as the weight, over rows that have a product code.
    ''' Non-numeric quantities and weights are skipped rather than raising an error.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean


        Try

            Dim hjsl As Decimal
            Dim hjzl As Decimal
            Dim hjje As Decimal

            hjsl = 0
            hjzl = 0
            hjje = 0

            Dim R As Integer

            ' Rows with a blank product code add nothing; a row with numeric quantity and no
            ' numeric weight adds to quantity only. For rows (3, 2.5) and (4, blank), hjsl is 7
            ' and hjzl 7.5.
            For R = 0 To Me.DGV.Rows.Count - 1
                If Me.DGV.Rows(R).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value) = True Then
                        hjsl = hjsl + CDec(Me.DGV.Rows(R).Cells("到货数量").Value)
                        If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value) = True Then
                            hjzl = hjzl + CDec(Me.DGV.Rows(R).Cells("到货数量").Value) * CDec(Me.DGV.Rows(R).Cells("单品重量").Value)
                        End If
                    End If     'If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value)=True Then


                End If     'If Me.DGV.Rows(r).Cells("产品编号").value.ToString <> "" Then
            Next     'For r=0 To Me.DGV.Rows.Count-1


            ' These labels are the only store of the totals; Save_dj parses them with CDec into
            ' Hjsl and Hjzl.
            Me.LBhjsl.Text = hjsl.ToString(OC_format_Num)
            Me.lbhjzl.Text = hjzl.ToString(OC_format_Num)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)

            Return False
        End Try

    End Function
    ''' <summary>
    ''' 重新计算行的数值
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Cpbh As String
        Cpbh = ""

        Dim Dw_sl As Decimal
        Dim Dw_sl2 As Decimal
        Dim Dpzl As Decimal

        Dpzl = 0
        Dw_sl2 = 0
        Dw_sl = 0

        Try

            Cpbh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString

            Dw_sl = 0

            ' Non-numeric or empty cells count as 0, so clearing 到货数量 passes 0 into the
            ' conversion.
            If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value.ToString) = True Then
                Dw_sl = CDec(Me.DGV.Rows(R).Cells("到货数量").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value.ToString)=True Then

            Dw_sl2 = 0

            If IsNumeric(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString) = True Then
                Dw_sl2 = CDec(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString)=True Then

            Dpzl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Dpzl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)=True Then

            ' Only 到货数量 and 到货数量2 trigger a conversion; any other column name just rereads the
            ' values and formats the row.
            Select Case ChgSouColName
                Case "到货数量"
                    ' Cmp_DwSL_To_Dw2SL receives the product code so it can convert for that
                    ' product; the two "-987654321" arguments are passed as they stand.
                    Me.DGV.Rows(R).Cells("到货数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, Dw_sl, "-987654321", "-987654321")

                Case "到货数量2"
                    Me.DGV.Rows(R).Cells("到货数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, Dw_sl2)

            End Select     'Select Case ChgSouColName

            Dw_sl = 0

            ' Values are reread after the conversion so they reflect whichever column was just
            ' written.
            If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value.ToString) = True Then
                Dw_sl = CDec(Me.DGV.Rows(R).Cells("到货数量").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("到货数量").Value.ToString)=True Then

            Dw_sl2 = 0

            If IsNumeric(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString) = True Then
                Dw_sl2 = CDec(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("到货数量2").Value.ToString)=True Then

            Dpzl = 0

            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Dpzl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If     'If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)=True Then

            ' Cell formatting for row R runs last, after both quantity cells hold their final
            ' values.
            Call Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)

            Return True
        Catch ex As Exception


            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)

            Return False

        End Try

    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Moving rows changes only their order, and the sums do not depend on order, so totals are
        ' not recomputed.
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only an explicit No cancels; Dgv_init then resets the grid.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Me.Dgv_init()

    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click

        Dim Djbh As String

        ' Get_Up_Djbh returns an empty string when no earlier note of this type exists.
        Djbh = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, "生产到货单")
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")

            Exit Sub
        End If     'If Djbh="" Then


        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, "生产到货单", False, "", False)

        ' When LOC_Int_LookNextDj_New_Window_Open is 0 the opened note replaces this form; any
        ' other value leaves both forms open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If     'If LOC_Int_LookNextDj_New_Window_Open=0 Then

    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Djbh As String

        ' Mirrors the previous-note handler but moves to the next note.
        Djbh = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, "生产到货单")
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")

            Exit Sub
        End If     'If Djbh="" Then


        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, "生产到货单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If     'If LOC_Int_LookNextDj_New_Window_Open=0 Then

    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("生产到货单", Me.TxtDjbh.Text)
    End Sub


    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click


        Dim FBW As frmInput_txm
        ' The dialog writes scanned entries straight into DGV, using 到货数量 as the quantity column.
        FBW = New frmInput_txm("生产到货单", "", Me.DGV, "到货数量", "")

        FBW.ShowDialog()
        Dim R As Integer
        ' After the dialog closes, every row's second quantity is re-derived from 到货数量, because
        ' the dialog may have changed any row, then totals are refreshed.
        For R = 0 To Me.DGV.Rows.Count - 1

            Call Re_Cmp_RowVal(R, "到货数量")
        Next

        Me.Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click

        Dim R As Integer

        ' Rows with the same product code are merged by adding their 到货数量, so each remaining row's
        ' second quantity and the totals are recomputed.
        Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "到货数量")

        For R = 0 To Me.DGV.Rows.Count - 1

            Me.Re_Cmp_RowVal(R, "到货数量")
        Next

        Me.Re_Cmp_HjVal()
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click

        ' Opens the 生产到货单 query screen from the main menu module; this form is left open.
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产到货单查询()
    End Sub
End Class
