' Holds the purchase-inquiry form's document actions and grid menu handlers: void-undo, audit,
' audit-undo, delete, save, and bulk import of goods lines. The state changes and the save run
' against the shared connection CNmain. Each opens a transaction, and a Tran_Flag that is still
' True when Finally runs makes Finally roll back. So any early Return after BeginTransaction
' discards the partial work, and only the path that reaches Commit keeps it. Saving rewrites the
' whole document as a header struct plus one detail struct per non-empty grid row. When the formal
' type is chosen, the save then calls DJ_SH after its own commit. Import fills grid rows from a
' Class_MyInData buffer and then recalculates the totals.
Imports System.Data.OleDb
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyDJBH
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if the document is currently voided and both the void-flag clear and the
    ''' history entry succeed in one transaction; a non-voided document is refused before any
    ''' transaction starts.
    ''' </summary>
    Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim dtr As OleDbDataReader = Nothing
        Dim Tran_Flag As Boolean = False
        Try
            If mydj.Ywdj_Read_State(Djbh, "采购询价", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Dj_CXZF = False
                Exit Function
            End If
            CNmain.BeginTransaction()
            Tran_Flag = True
            ' If either write below returns False, Tran_Flag is still True, so Finally rolls back
            ' the flag change and no half-applied undo remains.
            If mydj.Ywdj_Set_State(Djbh, "采购询价", "作废", False) = False Then
                Return False
            End If
            If myprog.Dj_Operation_History_Add("采购询价", Djbh, "撤消作废", "") = False Then Return False
            If Tran_Flag Then CNmain.Commit()
            Tran_Flag = False
            Dj_CXZF = True
        Catch ex As Exception
            If Tran_Flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Dj_CXZF = False
        Finally
            If Tran_Flag Then CNmain.Rollback()
            If Not IsNothing(dtr) Then dtr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Requires the "存为正式单" permission. With Check_Dj_State_Flag False the voided and
    ''' already-audited checks are skipped, which Save_dj relies on when it audits a document it has
    ''' just written.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim dtr As OleDbDataReader = Nothing
        Dim Tran_Flag As Boolean = False
        Try
            If myYgxx.OC_Check_Ygqx("采购询价_存为正式单", True, "") = False Then Return False
            If Check_Dj_State_Flag Then
                If mydj.Ywdj_Read_State(Djbh, "采购询价", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If mydj.Ywdj_Read_State(Djbh, "采购询价", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If
            CNmain.BeginTransaction()
            Tran_Flag = True
            ' The audit flag and the history line commit together; failure of either leaves
            ' Tran_Flag True for the rollback in Finally.
            If mydj.Ywdj_Set_State(Djbh, "采购询价", "已审核", True) = False Then Return False
            If myprog.Dj_Operation_History_Add("采购询价", Djbh, "审核单据", "") = False Then Return False
            CNmain.Commit()
            Tran_Flag = False
            Return True
        Catch ex As Exception
            If Tran_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_Flag Then CNmain.Rollback()
            If Not IsNothing(dtr) Then dtr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirror of DJ_SH: the document must be audited and not voided, and when Prompt_Flag is True
    ''' the user must answer Yes before the flag is cleared.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim dtr As OleDbDataReader = Nothing
        Dim Tran_Flag As Boolean = False
        Try
            If myYgxx.OC_Check_Ygqx("采购询价_存为正式单", True, "") = False Then Return False
            If mydj.Ywdj_Read_State(Djbh, "采购询价", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If mydj.Ywdj_Read_State(Djbh, "采购询价", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
            End If
            CNmain.BeginTransaction()
            Tran_Flag = True
            If mydj.Ywdj_Set_State(Djbh, "采购询价", "已审核", False) = False Then Return False
            If myprog.Dj_Operation_History_Add("采购询价", Djbh, "撤消审核", "") = False Then Return False
            CNmain.Commit()
            Tran_Flag = False
            Return True
        Catch ex As Exception
            If Tran_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_Flag Then CNmain.Rollback()
            If Not IsNothing(dtr) Then dtr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Wraps the single number in a one-element array because Ywdj_Del takes a list of numbers; the
    ''' three flags here differ from the ones Save_dj passes.
    ''' </summary>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Return mydj.Ywdj_Del({Djbh}, "采购询价", False, True, True)
    End Function
    ''' <summary>
    ''' Returns the saved document number, or "" on any refusal or failure. Order matters: period
    ''' and product checks run first, then the save-type dialog, then one transaction covering the
    ''' number checks, delete and re-insert, history and pictures.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Tran_Flag As Boolean = False
        Dim Sp As Class_SP
        Dim dtr As OleDbDataReader = Nothing
        Sp = New Class_SP
        Try
            Dim Temp As String
            Dim Dj_MX_struc_Idx As Integer = -1
            If END_QCJZ(False) = False Then Return ""
            If Check_JZ_Date(DTPrq.Value) = False Then Return ""
            If Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            ' The dialog's result picks the save type: Yes saves as formal (audited), No as
            ' pending, and any other result cancels before a transaction exists.
            Dim Mdl As New Frmdjsavetype_select("采购询价")
            If Mdl Is Nothing OrElse Mdl.IsDisposed Then Return ""

            ' Hides btnyd in the dialog when an already-audited document is being edited.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Mdl.btnyd.Visible = False
            Dim Ret As DialogResult = Mdl.ShowDialog
            Mdl.Dispose()
            Select Case Ret
                Case Windows.Forms.DialogResult.Yes
                    Dj_Sh_Flag = True
                Case Windows.Forms.DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            Tran_Flag = True

            ' Sou_djbh non-empty means an existing document is being edited; empty means a new
            ' one.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                ' Only a changed number needs the uniqueness check; Sou_djbh is upper-cased before
                ' comparing with the text box, so a difference in letter case alone also triggers
                ' the check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text Then
                    If Check_Djbh_Exist_Flag("采购询价", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' Going from pending to formal also refuses when Check_Djbh_Exist_Flag reports the
                ' number with flag 1.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag Then
                    If Check_Djbh_Exist_Flag("采购询价", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                                "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If
                ' An audited original is first passed through Dj_ZF before its rows are deleted.
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                ' Saving is delete-then-insert: the rows under the original number are removed and
                ' rewritten by Ywdj_Add below under the current number, all inside one transaction.
                If mydj.Ywdj_Del({Sou_djbh}, "采购询价", True, False, False) = False Then Return ""
            Else
                ' For a new document, a number already in use is replaced by a freshly generated
                ' one; otherwise the typed number is fed to Compute_Djbh_Lsh_And_Update_Currlsh.
                ' The empty check comes after this, so it sees whichever number resulted.
                If Check_Djbh_Exist_Flag("采购询价", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("采购询价", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("采购询价", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Dim Dj_ZB_Struc As _DJStruct_Ywdj_ZB
            Ywdj_Zb_Init(Dj_ZB_Struc)
            Dim Dj_MX_Struc() As _DJStruct_Ywdj_MX = Nothing

            Dj_ZB_Struc.Ywlx = "采购询价"
            Dj_ZB_Struc.Djbh = TxtDjbh.Text
            Dj_ZB_Struc.Dwbh = Uc_Gys1.GetBh
            Dj_ZB_Struc.Dwlx = "供应商"
            Dj_ZB_Struc.ZF = Dj_ZF_Flag
            Dj_ZB_Struc.Already_SH_Flag = Dj_Sh_Flag
            Dj_ZB_Struc.rq = DTPrq.Value
            Dj_ZB_Struc.Yxrq = DTPyxrq.Value.ToString(OC_format_Date)
            Dj_ZB_Struc.Jsr = CmbJsr.GetGh
            Dj_ZB_Struc.Dj_State = cmbDj_State.Text
            Dj_ZB_Struc.Jqbh = OC_Curr_jqbh
            Dj_ZB_Struc.Zdr = OC_Curr_Gh
            Dj_ZB_Struc.djbz = cmbdjbz.Text
            Dj_ZB_Struc.Zrck = cmbcg_type.Text
            Dj_ZB_Struc.Fkfs = cmbfkfs.Text
            Dj_ZB_Struc.Jhfs = cmbjhfs.Text
            Dj_ZB_Struc.Fzr = cmbfzr.Text
            Dj_ZB_Struc.Other_ydsx = TxtOther_ydsx.Text
            Dj_ZB_Struc.Hjsl = LBhjsl.Text
            Dj_ZB_Struc.Hjzl = lbhjzl.Text
            Dj_ZB_Struc.Hjje = lbhjje.Text
            ' Several header fields take the label texts of the running totals as shown on screen.
            Dj_ZB_Struc.Hjpd_Qje = lbhjsqje.Text   '合计其金额
            Dj_ZB_Struc.Sendywlx = cmbsendywlx.Text
            Dj_ZB_Struc.SendBz = cmbsendbz.Text
            ' Dj_MX_struc_Idx counts the kept rows from 0; e.g. grid rows with product codes "A",
            ' "", "B" give indexes 0 and 1, so the array grows to two elements and the blank row
            ' is skipped.
            Dj_MX_struc_Idx = -1
            For i As Integer = 0 To DGV.Rows.Count - 1
                Temp = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If Temp = "" Then Continue For
                Dj_MX_struc_Idx = Dj_MX_struc_Idx + 1
                ' ReDim Preserve grows the array by one per kept row; if no row has a product
                ' code, Dj_MX_Struc stays Nothing when passed to Ywdj_Add.
                ReDim Preserve Dj_MX_Struc(Dj_MX_struc_Idx)
                Ywdj_Mxb_Init(Dj_MX_Struc(Dj_MX_struc_Idx))

                Dj_MX_Struc(Dj_MX_struc_Idx).djbh = Dj_ZB_Struc.Djbh
                Dj_MX_Struc(Dj_MX_struc_Idx).Ywlx = "采购询价"
                Dj_MX_Struc(Dj_MX_struc_Idx).Already_SH_Flag = Dj_Sh_Flag
                Dj_MX_Struc(Dj_MX_struc_Idx).Cpbh = Temp
                Dj_MX_Struc(Dj_MX_struc_Idx).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)    '数量
                ' Both unit prices are read from FormattedValue, i.e. the displayed text, while
                ' the other numeric cells use Value.
                Dj_MX_Struc(Dj_MX_struc_Idx).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税单价").FormattedValue.ToString)    '不含税单价
                Dj_MX_Struc(Dj_MX_struc_Idx).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)    '折扣
                Dj_MX_Struc(Dj_MX_struc_Idx).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)    '税率
                Dj_MX_Struc(Dj_MX_struc_Idx).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("含税金额").Value.ToString)    '金额
                Dj_MX_Struc(Dj_MX_struc_Idx).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("含税单价").FormattedValue.ToString) '含税单价
                Dj_MX_Struc(Dj_MX_struc_Idx).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税金额").Value.ToString) '不含税金额
                Dj_MX_Struc(Dj_MX_struc_Idx).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)   '备注
                Dj_MX_Struc(Dj_MX_struc_Idx).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)
                Dj_MX_Struc(Dj_MX_struc_Idx).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("重量小计").Value.ToString)
            Next
            If mydj.Ywdj_Add(Dj_ZB_Struc, Dj_MX_Struc, Nothing) = False Then Return ""
            ' The history action is "新增单据" for a new document and "更改单据" for an edit, with the
            ' save type as its note.
            If myprog.Dj_Operation_History_Add("采购询价", Dj_ZB_Struc.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""
            ' Pictures are saved inside the same transaction, so a picture failure also rolls back
            ' the document rows.
            If ywdj_pic.ywdj_pic.ywdj_save("采购询价", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""
            CNmain.Commit()
            Tran_Flag = False

            ' The formal audit runs after Commit, in DJ_SH's own transaction; if it fails, the
            ' saved rows stay committed but Save_dj still returns "".
            If Dj_ZB_Struc.Already_SH_Flag Then
                If DJ_SH(Dj_ZB_Struc.Djbh, False, False) = False Then Return ""
            End If
            Cursor = Cursors.Default

            ' From here on the form treats the document as an existing one, so a second save takes
            ' the edit branch with this number.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & _
                   "单据编号:" & TxtDjbh.Text)
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return TxtDjbh.Text
        Catch ex As Exception
            Cursor = Cursors.Default
            If Tran_Flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(dtr) Then dtr.Close()
            Cursor = Cursors.Default
            If Tran_Flag Then CNmain.Rollback()
        End Try
    End Function
    ''' <summary>
    ''' Opens the grid menu dialog at the mouse pointer, then re-runs Check_Qx once it closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim mdl As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If mdl Is Nothing OrElse mdl.IsDisposed Then Exit Sub
        mdl.Left = MousePosition.X
        mdl.Top = MousePosition.Y
        mdl.ShowDialog()
        mdl.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product viewer for the product code in the current grid row; with no current row
    ''' only a message is shown.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
        Else
            Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
        End If
    End Sub


    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each row-removal action below is followed by Re_Cmp_HjVal so the footer totals match the
    ''' remaining rows.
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
        ' The import needs a current row because records are written starting at that row.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData
        Dim mdl As New frmIn_Data("采购询价", MyInData)
        mdl.Left = MousePosition.X
        mdl.Top = MousePosition.Y - 30
        ' Keeps the dialog on screen; e.g. a 1080-pixel screen and a 400-pixel dialog at Top 900
        ' overflow (1300), so Top becomes 1080 - 400 - 50 = 630.
        If mdl.Top + mdl.Height > Screen.PrimaryScreen.Bounds.Height Then mdl.Top = Screen.PrimaryScreen.Bounds.Height - mdl.Height - 50
        Dim Dlg_Result As Windows.Forms.DialogResult = mdl.ShowDialog
        mdl.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, MyInData, True)
    End Sub
    ''' <summary>
    ''' Fills the grid from MyInData, records 0 to IN_Rec_num, starting at Start_Row; returns False
    ''' only when the buffer is empty (IN_Rec_num -1) or an exception occurs.
    ''' </summary>
    Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim mdl As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and calling EndEdit closes any pending cell edit before rows
            ' are inserted.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress window counts from 1 to IN_Rec_num + 1, one step per record; the user
            ' can stop it, which Get_End_Flag reports.
            mdl = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            mdl.Show(Me)

            MyInData.InData_Err_Init()
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            ' Header values equal to "-987654321" are left unapplied, as are empty ones.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then cmbdjbz.Text = MyInData.IN_Ret_djbz
            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then cmbcg_type.Text = MyInData.IN_Ret_inck

            Dim Row As Integer = Start_Row
            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num
                If mdl.Get_End_Flag Then Exit For  '中断信号
                mdl.Add_1()
                Application.DoEvents()

                ' Past the last row a blank row is appended; an occupied row gets a blank row
                ' inserted at its position, so existing goods shift down rather than being
                ' overwritten.
                If Row > DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                If DGV.Rows(Row).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Row, 1)

                ' A product that Add_row rejects is logged with its source text and 1-based record
                ' number, and Row is not advanced, so the next record reuses the same blank row.
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(i), Row, "采购询价", Uc_Gys1.GetBh) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                    Continue For
                End If

                DGV.Rows(Row).Cells("数量").Value = MyInData.IN_SL(i)
                ' A price, discount or tax value of -987654321 leaves that cell as Add_row filled
                ' it.
                If MyInData.IN_DJ(i) <> -987654321 Then DGV.Rows(Row).Cells("不含税单价").Value = MyInData.IN_DJ(i)
                If MyInData.IN_ZK(i) <> -987654321 Then DGV.Rows(Row).Cells("折扣").Value = MyInData.IN_ZK(i)
                If MyInData.IN_SuiLi(i) <> -987654321 Then DGV.Rows(Row).Cells("税率").Value = MyInData.IN_SuiLi(i)

                ' Recalculates the row's amounts from the quantity just set before moving on.
                Re_Cmp_RowVal(Row, "数量")
                Row = Row + 1
            Next

            If mdl.Visible Then mdl.Close()

            ' Row can point one past the grid after the loop, so it is clamped to the last row
            ' before the current cell is moved there.
            If Row > DGV.Rows.Count - 1 Then
                Row = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a full run i is IN_Rec_num + 1; e.g. 3 records (IN_Rec_num 2) end with i = 3,
            ' clamped to 2 for the report. After a stop, i is the first record not read, so it steps
            ' back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            ' The error report receives the index of the last record processed.
            If Prompt_Flag Then MyInData.InData_Err_Disp_Report(i, "")
            Return True
        Catch ex As Exception
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' The progress window is disposed and the totals recalculated even when the import
            ' fails partway.
            If mdl IsNot Nothing Then mdl.Dispose()
            Re_Cmp_HjVal()
        End Try
    End Function

End Class
