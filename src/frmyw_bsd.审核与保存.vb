' Saves, audits, reverses audits of and deletes 报损单 documents, and handles this form's grid menu,
' row import and total recalculation. Save_dj collects the header and lines from the form and
' grid, then writes them in one transaction on CNmain. If the user chose a formal document,
' Save_dj then calls DJ_SH, which opens its own transaction to apply Dj_Do and mark the document
' audited. DJ_CxSH reverses that with Dj_UnDo. Grid edits and imports call Re_Cmp_HjVal so that
' the total labels stay current. Save_dj copies those labels into the header totals.
Imports System.Data.OleDb
Imports System.Math


Imports lanrinia.Mdl_全局变量
Imports lanrinia.Mdl_数据库相关


Partial Public Class frmyw_bsd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Audits document Djbh and returns True only when Dj_Do, the state change and the history
    ''' entry are all committed together. Set Check_Dj_State_Flag to False to skip the voided and
    ''' already-audited checks, as Save_dj does right after it writes the document.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean

        DJ_SH = False

        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim In_Tran_Flag As Boolean = False


        Try


            ' The permission check runs before any state is read or any transaction is opened, so
            ' a refused user changes nothing.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为正式单", True, "") = False Then
                Return False
            End If



            If Check_Dj_State_Flag Then
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "报损单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "报损单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            ' From here on, an early Return False leaves In_Tran_Flag set, so the Finally block
            ' rolls back whatever Dj_Do or the state update already wrote.
            CNmain.BeginTransaction()
            In_Tran_Flag = True

            If Dj_Do(Djbh) = False Then
                Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "报损单", "已审核", True) = False Then
                Return False
            End If

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("报损单", Djbh, "审核单据", "") = False Then
                Return False
            End If

            ' The flag is cleared right after Commit so the Finally block does not undo a
            ' committed audit.
            CNmain.Commit()
            In_Tran_Flag = False
            Return True

        Catch ex As Exception
            If In_Tran_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' This runs on every exit path. After a normal Commit the flag is already False, so
            ' only unfinished transactions are undone here.
            If In_Tran_Flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()

        End Try
    End Function
    ''' <summary>
    ''' Reverses an audit. The document must not be voided and must currently be audited. Dj_UnDo,
    ''' clearing the 已审核 state and the history entry all commit together or are rolled back
    ''' together. When Prompt_Flag is False, the confirmation dialog is skipped.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        DJ_CxSH = False
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim In_Tran_Flag As Boolean = False
        Try

            ' It uses the same permission key as auditing, so anyone who may audit may also
            ' reverse an audit.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为正式单", True, "") = False Then
                Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "报损单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "报损单", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If


            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", _
                                   MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If


            ' The transaction starts only after every check and the confirmation have passed, so a
            ' refusal or a No answer leaves nothing to roll back.
            CNmain.BeginTransaction()
            In_Tran_Flag = True
            If Dj_UnDo(Djbh) = False Then
                Return False
            End If

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "报损单", "已审核", False) = False Then
                Return False
            End If

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("报损单", Djbh, "撤消审核", "") = False Then
                Return False
            End If

            CNmain.Commit()
            In_Tran_Flag = False
            Return True

        Catch ex As Exception
            If In_Tran_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If In_Tran_Flag Then CNmain.Rollback()
            If IsNothing(Dr) = False Then Dr.Close()

        End Try
    End Function

    ''' <summary>
    ''' Wraps the single number in a one-element array, because Ywdj_Add's counterpart Ywdj_Del
    ''' takes a list of document numbers.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean

        Dim DJ_tmp(0) As String
        DJ_tmp(0) = Djbh
        Return MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(DJ_tmp, "报损单", False, True, True)

    End Function
    ''' <summary>
    ''' Returns the saved document number, or "" on any refusal, cancel or failure. The save-type
    ''' dialog sets Dj_Sh_Flag. For an edit, the old record is reversed if it was audited and then
    ''' deleted before being rewritten. A new number is assigned or registered when needed. Header
    ''' and lines are written and committed, and only then is DJ_SH run for a formal save.
    ''' </summary>
    Private Function Save_dj() As String

        Dim In_Tran_Flag As Boolean = False

        Save_dj = ""

        Dim In_Sp = New Class_SP
        Dim Dr_Cpb As OleDb.OleDbDataReader = Nothing
        Try

            Dim Form_save_type As Frmdjsavetype_select

            Dim DJMX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
            Dim DJZB As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim ccpbh As String
            Dim i_DJMX As Integer = -1
            Dim i As Integer
            Dim Result As Integer

            ' Three checks run before any dialog appears: END_QCJZ, the date against
            ' Check_JZ_Date, and the grid's product codes. Any refusal returns "" with no
            ' transaction open.
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then
                Return ""
            End If
            If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then
                Return ""
            End If

            If MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then
                Return ""
            End If

            Form_save_type = New Frmdjsavetype_select("报损单")
            If Form_save_type Is Nothing OrElse Form_save_type.IsDisposed = True Then
                Return ""
            End If

            ' When the form is editing a document that was already audited, btnyd is hidden so
            ' that option is not offered.
            If sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                Form_save_type.btnyd.Visible = False
            End If
            Result = Form_save_type.ShowDialog
            Form_save_type.Dispose()

            ' ShowDialog returns a DialogResult, and Yes and No equal vbYes (6) and vbNo (7). Yes
            ' saves a formal document, No saves a pending one, and anything else cancels.
            If Result = vbYes Then
                Dj_Sh_Flag = True
            ElseIf Result = vbNo Then
                Dj_Sh_Flag = False
            Else
                Return ""
            End If


            Me.Cursor = Cursors.WaitCursor

            CNmain.BeginTransaction()
            In_Tran_Flag = True

            If Sou_djbh <> "" Then

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                ' The comparison ignores case, so changing only the letter case of the number,
                ' such as bs001 to BS001, is not treated as a new number and skips the duplicate
                ' check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    '检查单据编号是否已经存在 
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("报损单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' This applies only when an existing pending document is being saved as formal.
                ' The number is checked again with 1 as the third argument, and a match is
                ' reported as already audited.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    '检查单据编号是否已经存在 
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("报损单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If


                '原单据编号已存在 检查状态
                If Sou_Dj_Sh_Flag Then
                    '如果已经是审核过的单据 需要做相关反操作 再进行保存

                    If Dj_ZF(Sou_djbh) = False Then
                        Return ""
                    End If
                End If

                ' The existing record under the original number is removed so that Ywdj_Add below
                ' writes the header and lines afresh instead of adding to them.
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del({Sou_djbh}, "报损单", True, False, False) = False Then
                    Return ""
                End If
            Else
                '检查单据编号是否已经存在 


                If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("报损单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("报损单", True, True)
                Else
                    MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("报损单", TxtDjbh.Text)
                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

            End If


            DJZB = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(DJZB)


            DJMX = Nothing
            DJZB.Ywlx = "报损单"
            DJZB.Djbh = TxtDjbh.Text
            DJZB.Dwbh = ""
            DJZB.Dwlx = ""

            ' ZF and Already_SH_Flag come from form state. Already_SH_Flag also decides below
            ' whether DJ_SH runs after the commit.
            DJZB.ZF = Dj_ZF_Flag

            DJZB.Already_SH_Flag = Dj_Sh_Flag

            DJZB.rq = DTPrq.Value
            DJZB.ck = cmbck.Text
            DJZB.Jsr = CmbJsr.GetGh
            DJZB.Dj_State = cmbDj_State.Text
            DJZB.Jqbh = Mdl_全局变量.OC_Curr_jqbh
            DJZB.Zdr = Mdl_全局变量.OC_Curr_Gh
            DJZB.djbz = cmbdjbz.Text

            ' The totals are copied from the labels that Re_Cmp_HjVal formats, so they match the
            ' last recalculation and not a fresh sum of the grid.
            DJZB.Hjsl = LBhjsl.Text
            DJZB.Hjzl = lbhjzl.Text
            DJZB.Hjcbje = lbhjcb.Text

            DJZB.Scrw_Djbh = txtscrwdh.Text

            DJZB.Sendywlx = cmbsendywlx.Text
            DJZB.SendBz = cmbsendbz.Text

            i_DJMX = -1
            ' Rows with an empty product code are skipped, and DJMX grows by one element per kept
            ' row. For example, if grid rows 0 and 2 are filled and row 1 is blank, they become
            ' DJMX(0) and DJMX(1). If no row is kept, DJMX is still Nothing when passed to
            ' Ywdj_Add.
            For i = 0 To DGV.Rows.Count - 1

                ccpbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If ccpbh = "" Then
                    Continue For
                End If


                i_DJMX += 1

                ReDim Preserve DJMX(i_DJMX)
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(DJMX(i_DJMX))

                DJMX(i_DJMX).djbh = DJZB.Djbh
                DJMX(i_DJMX).Ywlx = "报损单"
                DJMX(i_DJMX).Already_SH_Flag = Dj_Sh_Flag

                DJMX(i_DJMX).Cpbh = ccpbh

                DJMX(i_DJMX).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)

                DJMX(i_DJMX).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)


                DJMX(i_DJMX).Pc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("批次").Value.ToString)
                DJMX(i_DJMX).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("成本单价").Value.ToString)
                DJMX(i_DJMX).cbje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("成本金额").Value.ToString)

                DJMX(i_DJMX).Dpzl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)
                DJMX(i_DJMX).Zlxj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("重量小计").Value.ToString)

                ' The line price and amount are set to the cost unit price and cost amount, so the
                ' document is valued at cost.
                DJMX(i_DJMX).Dj = DJMX(i_DJMX).cbdj
                DJMX(i_DJMX).je = DJMX(i_DJMX).cbje
            Next

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(DJZB, DJMX, Nothing) = False Then
                Return ""
            End If

            ' The history action is 新增单据 for a first save and 更改单据 when an existing number was
            ' being edited. The note records whether it was saved as 正式单 or 待审核.
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("报损单", DJZB.Djbh, _
                                                              IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                                              IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then
                Return ""
            End If


            CNmain.Commit()
            In_Tran_Flag = False

            ' DJ_SH begins its own transaction on CNmain, so it runs only after this one is
            ' committed. It runs with state checks off. If it fails, "" is returned even though
            ' the document itself is already saved.
            If DJZB.Already_SH_Flag Then
                '对已经提交的单据 直接进行审核操作
                If DJ_SH(DJZB.Djbh, False, False) = False Then
                    Return ""
                End If
            End If

            Me.Cursor = Cursors.Default

            ' Storing the number in Sou_djbh makes the next save from this form an edit of the
            ' same document rather than a new one.
            Sou_djbh = TxtDjbh.Text


            Call MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)


            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Stock quantities in the grid are refreshed before printing only for audited
                ' documents.
                If DJZB.Already_SH_Flag Then
                    Call DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If
                Prn_Dj("", False, "")
            End If
            Return TxtDjbh.Text


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If In_Tran_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Dr_Cpb) = False Then Dr_Cpb.Close()
            Me.Cursor = Cursors.Default
            If In_Tran_Flag Then CNmain.Rollback()
        End Try

    End Function

    ''' <summary>
    ''' Opens the grid settings dialog at the mouse position. Check_Qx runs after it closes, so
    ''' whatever it applies to the form follows any changes made in the dialog.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Form_Sz As frmDgvMenu

        Form_Sz = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If Form_Sz Is Nothing OrElse Form_Sz.IsDisposed = True Then Exit Sub

        Form_Sz.Left = MousePosition.X
        Form_Sz.Top = MousePosition.Y
        Form_Sz.ShowDialog()
        Form_Sz.Dispose()


        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub


    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    ''' <summary>
    ''' Opens the product view for the product code in the grid's current row. Without a current row
    ''' it shows a message and stops.
    ''' </summary>
    Private Sub Look_Doc()
        Dim ccpbh As String

        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Return
        End If


        ccpbh = DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString

        Call Sp.OPEN_window_SP_Look(ccpbh)
    End Sub


    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each of these deletions changes which rows hold products, so the totals are recalculated
    ''' straight after.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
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

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because the import starts inserting at that row's index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData = New Class_MyInData

        Dim In_Form As New frmIn_Data("报损单", MyInData)
        In_Form.Left = MousePosition.X
        In_Form.Top = MousePosition.Y - 30
        ' The dialog is kept on screen. For example, with a screen 1080 high, a form 400 high and
        ' the mouse at Y 900, Top starts at 870. Since 870 + 400 > 1080, Top becomes 630.
        If In_Form.Top + In_Form.Height > Screen.PrimaryScreen.Bounds.Height Then
            In_Form.Top = Screen.PrimaryScreen.Bounds.Height - In_Form.Height - 50
        End If

        Dim In_Result As DialogResult = In_Form.ShowDialog
        In_Form.Dispose()
        If In_Result <> Windows.Forms.DialogResult.OK Then Return

        Call 导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub

    '导入后 行数据加入DGV
    Public Function 导入增加行(ByVal Start_Row As Integer, _
                      ByRef MyInData As Class_MyInData, _
                      ByVal Prompt_Flag As Boolean) As Boolean
        ' Inserts imported records starting at Start_Row. IN_Rec_num is the last record index, and
        ' -1 means nothing to import. A failed record is logged with its source text and 1-based
        ' number, and its target row is reused by the next record. Totals are recalculated in
        ' Finally, whether the import succeeds or fails.
        Dim proc_in As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then
                Return False
            End If

            ' Moving the current cell and calling EndEdit commits any cell still being edited
            ' before rows are inserted around it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            proc_in = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            proc_in.Show(Me)

            Call MyInData.InData_Err_Init()


            Dim i_n As Integer
            Dim RecLoop As Integer
            Dim Insert_Flag As Boolean

            i_n = Start_Row
            For RecLoop = 0 To MyInData.IN_Rec_num

                ' The progress window can stop the import. Each pass calls DoEvents so that its
                ' stop request can be seen.
                If proc_in.Get_End_Flag Then
                    Exit For
                End If
                proc_in.Add_1()
                System.Windows.Forms.Application.DoEvents()

                If i_n > DGV.Rows.Count - 1 Then
                    Call DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                ' An occupied target row gets an empty row inserted before it, so imported lines
                ' push existing ones down instead of overwriting them. For example, with Start_Row
                ' 3 and rows 3 and 4 filled, each record is placed ahead of those two rows.
                If DGV.Rows(i_n).Cells("产品编号").Value.ToString <> "" Then
                    Call Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, i_n, 1)
                End If

                Insert_Flag = DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(RecLoop), i_n, "报损单", "")
                If Insert_Flag = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(RecLoop), RecLoop + 1)
                Else
                    ' Setting the quantity and then calling Re_Cmp_RowVal recomputes the dependent
                    ' values in that row, as if the quantity had been typed.
                    DGV.Rows(i_n).Cells("数量").Value = MyInData.IN_SL(RecLoop)
                    Call Re_Cmp_RowVal(i_n, "数量")

                    i_n += 1
                End If
            Next
            If proc_in.Visible Then proc_in.Close()
            ' i_n can end one past the last row. It is clamped so the current cell lands on an
            ' existing row.
            If i_n > DGV.Rows.Count - 1 Then
                i_n = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(i_n).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' After a full loop RecLoop is IN_Rec_num + 1; it is brought back to the last index
            ' before the report. After a stop it is the first record not read, so it steps back one.
            If RecLoop > MyInData.IN_Rec_num Then
                RecLoop = MyInData.IN_Rec_num
            Else
                RecLoop = RecLoop - 1
            End If

            If Prompt_Flag Then
                MyInData.InData_Err_Disp_Report(RecLoop, "")
            End If

            Return True

        Catch ex As Exception
            If proc_in IsNot Nothing AndAlso proc_in.Visible Then proc_in.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Function


    ''' <summary>
    ''' Sums quantity, weight subtotal and cost amount over rows that have a product code. Cells
    ''' that are not numeric are skipped instead of raising an error. Cost uses the LOA_Str_dj_xsd
    ''' format, while quantity and weight use OC_format_Num. Save_dj reads these labels back as the
    ''' header totals.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Re_Cmp_HjVal = False

        Try
            Dim ihjsl As Decimal
            Dim ihjzl As Decimal
            Dim ihjcbje As Decimal
            Dim i As Integer

            ihjsl = 0
            ihjzl = 0
            ihjcbje = 0

            For i = 0 To DGV.Rows.Count - 1
                ' Rows without a product code are left out of the totals even if their quantity or
                ' amount cells hold values.
                If DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then
                    Continue For
                End If
                If IsNumeric(DGV.Rows(i).Cells("数量").Value) Then ihjsl += CDec(DGV.Rows(i).Cells("数量").Value)

                If IsNumeric(DGV.Rows(i).Cells("重量小计").Value) Then ihjzl += CDec(DGV.Rows(i).Cells("重量小计").Value)
                If IsNumeric(DGV.Rows(i).Cells("成本金额").Value) Then ihjcbje += CDec(DGV.Rows(i).Cells("成本金额").Value)

            Next

            LBhjsl.Text = ihjsl.ToString(OC_format_Num)
            lbhjzl.Text = ihjzl.ToString(OC_format_Num)
            lbhjcb.Text = ihjcbje.ToString(LOA_Str_dj_xsd)

            Return True

        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

End Class
