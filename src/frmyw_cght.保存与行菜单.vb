' Saves and edits documents of type "采购合同", and handles the grid's row menus, row import and total
' labels for this form. Save_dj checks preconditions and asks whether to save as audited. It then
' opens a transaction on CNmain and deletes the earlier version when editing. Next it adds a
' header built from the form and detail rows built from every grid row that has a product code,
' and commits. Any audit step runs after the commit. Sou_djbh, Sou_Dj_Sh_Flag and Dj_Sh_Flag are
' shared form state that decide whether a save is a new entry or a replacement. Every
' grid-changing handler, and the import, ends by calling Re_Cmp_HjVal, whose label text Save_dj
' later parses back as the header totals.
Option Explicit On
Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

#Region "保存单据"

    ''' <summary>
    ''' Returns the saved document number, or "" whenever a check fails, the user cancels or an
    ''' error occurs. Editing is done as delete-then-add of the whole document inside one
    ''' transaction.
    ''' </summary>
    Private Function Save_dj() As String
        ' **********************************************
        ' 保存数据
        ' **********************************************

        Dim Tran_use_flag As Boolean = False
        Dim VaSql As System.Data.OleDb.OleDbDataReader = Nothing

        Dim Class_Sp_use As New Class_SP
        Try
            Dim SaveDjType_select As Frmdjsavetype_select

            Dim DjBmx_Cnt As Integer = -1

            ' These checks run before any transaction is opened, so returning "" here leaves
            ' nothing to undo.
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then
                Return ""
            End If

            If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then
                Return ""
            End If

            If MyProg.Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then
                Return ""
            End If

            SaveDjType_select = New Frmdjsavetype_select("采购合同")
            If SaveDjType_select Is Nothing OrElse SaveDjType_select.IsDisposed Then
                Return ""
            End If

            '如果
            '1. 为源单修改时
            '2. 而且原单为已审核单据
            '则最好只能修改为已审核
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                SaveDjType_select.btnyd.Visible = False
            End If

            ' Yes saves as audited and No saves as pending. Any other result, such as closing the
            ' dialog, aborts before the transaction starts.
            Dim yxz As Integer = SaveDjType_select.ShowDialog()
            SaveDjType_select.Dispose()

            Select Case yxz
                Case System.Windows.Forms.DialogResult.Yes
                    Dj_Sh_Flag = True
                Case System.Windows.Forms.DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            ' From here until Commit, every early Return "" leaves Tran_use_flag True, so the
            ' Finally block rolls back everything done so far, including the deletion of the old
            ' version.
            CNmain.BeginTransaction()
            Tran_use_flag = True

            ' A non-empty Sou_djbh means the form holds an existing document, so this branch
            ' replaces it; an empty one means a new document.
            If Sou_djbh <> "" Then
                If Me.TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
                ' The uniqueness check runs only when the number was changed. Sou_djbh is
                ' upper-cased but the textbox text is compared as typed.
                If Sou_djbh.ToUpper <> TxtDjbh.Text Then
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购合同", TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If
                ' A pending source being saved as audited is rejected when Check_Djbh_Exist_Flag,
                ' called with 1 instead of -1, returns True for the new number.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购合同", TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                        "1.是否重复审核此单据" & vbCrLf & _
                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If
                ' When the source was already audited, Dj_ZF must succeed on it before it can be
                ' deleted; a False aborts and the whole transaction is rolled back.
                If Sou_Dj_Sh_Flag = True Then
                    If Dj_ZF(Sou_djbh) = False Then
                        Return ""
                    End If
                End If

                ' Deletes the old version by its source number; the document is then re-added
                ' under whatever number is now in TxtDjbh.
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(New String() {Sou_djbh}, "采购合同", True, False, False) = False Then
                    Return ""
                End If
            Else
                ' For a new document, a number that already exists is replaced by a freshly
                ' generated one. Otherwise the typed number is passed on so the running sequence
                ' is updated from it.
                If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("采购合同", TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("采购合同", True, True)
                Else
                    Call MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("采购合同", TxtDjbh.Text)
                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            Dim Sou_Ywdj_Zb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            ' The header must be initialised before its fields are set, so fields not assigned
            ' below keep their Ywdj_Zb_Init values.
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(Sou_Ywdj_Zb)
            Dim Sou_Ywdj_Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

            Sou_Ywdj_Zb.Ywlx = "采购合同"
            Sou_Ywdj_Zb.Djbh = TxtDjbh.Text
            Sou_Ywdj_Zb.Dwbh = Uc_Gys1.GetBh
            Sou_Ywdj_Zb.Dwlx = "供应商"
            Sou_Ywdj_Zb.ZF = Dj_ZF_Flag
            Sou_Ywdj_Zb.Already_SH_Flag = Dj_Sh_Flag
            Sou_Ywdj_Zb.rq = DTPrq.Value

            ' rq keeps the DateTime value, while these two dates are stored as text in
            ' OC_format_Date.
            Sou_Ywdj_Zb.Yxrq = Me.DTPyxrq.Value.ToString(OC_format_Date)
            Sou_Ywdj_Zb.Jhrq = Me.DTPjhrq.Value.ToString(OC_format_Date)
            Sou_Ywdj_Zb.Jsr = Me.CmbJsr.GetGh
            Sou_Ywdj_Zb.Dj_State = Me.cmbDj_State.Text

            Sou_Ywdj_Zb.Jqbh = OC_Curr_jqbh
            Sou_Ywdj_Zb.Zdr = OC_Curr_Gh

            Sou_Ywdj_Zb.djbz = cmbdjbz.Text
            Sou_Ywdj_Zb.Zrck = cmbcg_type.Text
            Sou_Ywdj_Zb.QDDD = txtQDDD.Text
            Sou_Ywdj_Zb.Other_ydsx = TxtOther_ydsx.Text
            ' The totals come from the label text written by Re_Cmp_HjVal. Non-numeric text makes
            ' CType throw, which lands in Catch and rolls back.
            Sou_Ywdj_Zb.Hjsl = CType(Me.LBhjsl.Text, Decimal)
            Sou_Ywdj_Zb.Hjzl = CType(Me.lbhjzl.Text, Decimal)
            Sou_Ywdj_Zb.Hjje = CType(Me.lbhjje.Text, Decimal)
            Sou_Ywdj_Zb.Hjpd_Qje = CType(Me.lbhjsqje.Text, Decimal)

            Sou_Ywdj_Zb.Sendywlx = Me.cmbsendywlx.Text()
            Sou_Ywdj_Zb.SendBz = Me.cmbsendbz.Text()

            ' DjBmx_Cnt is the last filled detail index, so -1 means none. If no row has a product
            ' code, Sou_Ywdj_Mx stays Nothing when passed to Ywdj_Add.
            DjBmx_Cnt = -1

            ' Rows with an empty product code are skipped without using an index. For example,
            ' grid rows A, blank, B become Sou_Ywdj_Mx(0)=A and (1)=B, the array growing by one
            ' per kept row.
            For RCnt As Integer = 0 To DGV.Rows.Count - 1
                Dim Cpbh As String

                Cpbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(RCnt).Cells("产品编号").Value.ToString)

                If Cpbh = "" Then
                    Continue For
                End If

                DjBmx_Cnt = DjBmx_Cnt + 1
                ReDim Preserve Sou_Ywdj_Mx(DjBmx_Cnt)

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Sou_Ywdj_Mx(DjBmx_Cnt))

                Sou_Ywdj_Mx(DjBmx_Cnt).djbh = Sou_Ywdj_Zb.Djbh
                Sou_Ywdj_Mx(DjBmx_Cnt).Ywlx = "采购合同"
                Sou_Ywdj_Mx(DjBmx_Cnt).Already_SH_Flag = Dj_Sh_Flag

                Sou_Ywdj_Mx(DjBmx_Cnt).Cpbh = Cpbh

                Sou_Ywdj_Mx(DjBmx_Cnt).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("数量").Value.ToString)
                ' Both unit prices are read from FormattedValue rather than Value, so whatever
                ' rounding the column's display format applies is what gets saved.
                Sou_Ywdj_Mx(DjBmx_Cnt).Dj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("不含税单价").FormattedValue.ToString)
                Sou_Ywdj_Mx(DjBmx_Cnt).ZK = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("折扣").Value.ToString)
                Sou_Ywdj_Mx(DjBmx_Cnt).SuiLi = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("税率").Value.ToString)


                ' The column-to-field mapping is not by name: je takes the tax-inclusive amount,
                ' PD_ykje the tax-inclusive unit price and PD_Qje the tax-exclusive amount.
                Sou_Ywdj_Mx(DjBmx_Cnt).je = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("含税金额").Value.ToString)

                Sou_Ywdj_Mx(DjBmx_Cnt).PD_ykje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("含税单价").FormattedValue.ToString)
                Sou_Ywdj_Mx(DjBmx_Cnt).PD_Qje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("不含税金额").Value.ToString)


                Sou_Ywdj_Mx(DjBmx_Cnt).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(RCnt).Cells("备注").Value.ToString)

                Sou_Ywdj_Mx(DjBmx_Cnt).Dpzl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("单品重量").Value.ToString)
                Sou_Ywdj_Mx(DjBmx_Cnt).Zlxj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RCnt).Cells("重量小计").Value.ToString)
                Sou_Ywdj_Mx(DjBmx_Cnt).YqDhRq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(RCnt).Cells("要求到货日期").Value.ToString)

            Next

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(Sou_Ywdj_Zb, Sou_Ywdj_Mx, Nothing) = False Then
                Return ""
            End If

            ' The history entry records "新增单据" for a new document or "更改单据" for an edit, plus
            ' "正式单" or "待审核" from the chosen save type; a False aborts and rolls back.
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("采购合同", Sou_Ywdj_Zb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核")) = False Then
                Return ""
            End If

            If ywdj_pic.ywdj_pic.ywdj_save("采购合同", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then
                Return ""
            End If

            ' Tran_use_flag is cleared right after Commit so the Finally block does not roll back
            ' a committed save.
            CNmain.Commit()
            Tran_use_flag = False


            ' Auditing runs outside the transaction. If it fails, the committed document remains,
            ' but the method returns "" and Sou_djbh is not updated.
            If Sou_Ywdj_Zb.Already_SH_Flag = True Then
                If DJ_SH(Sou_Ywdj_Zb.Djbh, False, False) = False Then
                    Return ""
                End If
            End If

            Me.Cursor = Cursors.Default
            ' Pointing Sou_djbh at the saved number makes the next save on this form an edit of
            ' this document.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Prn_Dj("", False, "")
            End If

            Return TxtDjbh.Text


        Catch ex As Exception

            Me.Cursor = Cursors.Default

            If Tran_use_flag = True Then
                CNmain.Rollback()
            End If

            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return ""
        Finally
            If IsNothing(VaSql) = False Then
                VaSql.Close()
            End If

            Me.Cursor = Cursors.Default

            ' Finally also runs on every Return, so this is where early exits between
            ' BeginTransaction and Commit are rolled back.
            If Tran_use_flag = True Then
                CNmain.Rollback()
            End If
        End Try

    End Function


#End Region

#Region "DGV各种处理"
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim DgvMenu_Sel As frmDgvMenu

        ' The grid-settings dialog opens modally at the cursor; permissions are re-applied through
        ' Check_Qx after it closes.
        DgvMenu_Sel = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If DgvMenu_Sel Is Nothing OrElse DgvMenu_Sel.IsDisposed Then
            Exit Sub
        End If

        DgvMenu_Sel.Left = MousePosition.X
        DgvMenu_Sel.Top = MousePosition.Y
        DgvMenu_Sel.ShowDialog()
        DgvMenu_Sel.Dispose()

        '检查权限
        Check_Qx()

    End Sub
    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click

        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)

    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub
    Private Sub Look_Doc()
        ' The product code is taken from the current row; without a current row nothing is opened.
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Call Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)

    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click

        Call DGV.Insert_Empty_Row()

    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click

        ' Each delete handler recomputes the totals, because removed rows would otherwise still be
        ' counted in the labels.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)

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

#End Region
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because the import inserts starting at that row's index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData

        Dim Frm_InDate As New frmIn_Data("采购合同", MyInData)
        Frm_InDate.Left = MousePosition.X
        Frm_InDate.Top = MousePosition.Y - 30
        ' Keeps the dialog's bottom edge on screen. For example, with a screen height of 1080, a
        ' form height of 400 and a top of 800, 800+400>1080, so the top becomes 1080-400-50=630.
        If Frm_InDate.Top + Frm_InDate.Height > Screen.PrimaryScreen.Bounds.Height Then
            Frm_InDate.Top = Screen.PrimaryScreen.Bounds.Height - Frm_InDate.Height - 50
        End If

        Dim Frm_InDate_Ret As System.Windows.Forms.DialogResult = Frm_InDate.ShowDialog()
        Frm_InDate.Dispose()
        If Frm_InDate_Ret <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If


        Call 导入增加行(DGV.CurrentRow.Index, MyInData, True)

    End Sub


    ''' <summary>
    ''' Returns False only when there is nothing to import (IN_Rec_num = -1) or an exception occurs.
    ''' Records that fail to add are collected as errors, and the result is still True. Totals are
    ''' recomputed in Finally on every path.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, Optional ByVal Prompt_Flag As Boolean = True) As Boolean
        Dim JdyTs As frmproc_in = Nothing

        Dim RCnt As Integer
        Dim sou_Row As Integer

        Try
            If MyInData.IN_Rec_num = -1 Then
                Return False
            End If


            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted or filled.
            Me.DGV.CurrentCell = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()

            ' The progress window's range is 1 to the record count. It is advanced once per record
            ' and checked through Get_End_Flag at the top of each pass, so the loop can end early.
            JdyTs = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            JdyTs.Show(Me)

            MyInData.InData_Err_Init()

            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then
                Me.Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            End If


            ' -987654321 marks an imported field with no value, so these header fields are
            ' overwritten only when the import supplies one.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then
                Me.cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If


            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then
                Me.cmbcg_type.Text = MyInData.IN_Ret_inck
            End If

            ' sou_Row advances only after a successful add, so a failed record's target row is
            ' reused by the next record.
            sou_Row = Start_Row

            For RCnt = 0 To MyInData.IN_Rec_num
                If JdyTs.Get_End_Flag = True Then
                    Exit For
                End If
                JdyTs.Add_1()
                Application.DoEvents()


                ' Past the last row an empty row is appended. An occupied target row gets an empty
                ' row inserted at its position, so existing products shift down rather than being
                ' overwritten.
                If sou_Row > Me.DGV.Rows.Count - 1 Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If

                If DGV.Rows(sou_Row).Cells("产品编号").Value.ToString <> "" Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, sou_Row, 1)
                End If

                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(RCnt), sou_Row, "采购合同", Uc_Gys1.GetBh) = False Then
                    ' Failures are logged with the record's source text and its 1-based record
                    ' number.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(RCnt), RCnt + 1)
                    Continue For
                Else
                    Me.DGV.Rows(sou_Row).Cells("数量").Value = MyInData.IN_SL(RCnt)
                    If MyInData.IN_DJ(RCnt) <> -987654321 Then
                        Me.DGV.Rows(sou_Row).Cells("不含税单价").Value = MyInData.IN_DJ(RCnt)
                    End If
                    If MyInData.IN_ZK(RCnt) <> -987654321 Then
                        Me.DGV.Rows(sou_Row).Cells("折扣").Value = MyInData.IN_ZK(RCnt)
                    End If
                    If MyInData.IN_SuiLi(RCnt) <> -987654321 Then
                        Me.DGV.Rows(sou_Row).Cells("税率").Value = MyInData.IN_SuiLi(RCnt)
                    End If
                    ' Row-derived values are recomputed by Re_Cmp_RowVal with the quantity column
                    ' name, after the imported quantity, price, discount and tax rate are set.
                    Call Re_Cmp_RowVal(sou_Row, "数量")

                    sou_Row += 1
                End If

            Next

            If JdyTs.Visible = True Then
                JdyTs.Close()
            End If

            ' If the insert position ran past the grid's end, it is clamped to the last row and
            ' the current cell moves there, keeping the current column.
            If sou_Row > Me.DGV.Rows.Count - 1 Then
                sou_Row = Me.DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(sou_Row).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If


            ' A loop that runs to the end leaves RCnt one past the last index. For example, with 5
            ' records (IN_Rec_num = 4) it ends at 5 and is clamped back to 4. After a stop, RCnt is
            ' the first record not read, so it steps back one.
            If RCnt > MyInData.IN_Rec_num Then
                RCnt = MyInData.IN_Rec_num
            Else
                RCnt = RCnt - 1
            End If

            ' With Prompt_Flag False, the error report for failed records is not shown.
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(RCnt, "")
            End If

            Return True
        Catch ex As Exception
            If JdyTs IsNot Nothing AndAlso JdyTs.IsDisposed = False Then
                JdyTs.Close()
            End If
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Call Re_Cmp_HjVal()
        End Try

    End Function

    ''' <summary>
    ''' Sums only rows with a product code, and skips non-numeric cells, so a blank quantity counts
    ''' as zero; rows with quantities 2 and blank total 2. Quantity and weight use OC_format_Num,
    ''' the two amounts use LOA_Str_dj_xsd, and Save_dj parses these labels back.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Dim Cpsl As Decimal
        Dim Cpje As Decimal
        Dim CpjeWs As Decimal
        Dim CpZl As Decimal
        Try
            Cpsl = 0
            Cpje = 0
            CpjeWs = 0
            CpZl = 0

            For RCnt As Integer = 0 To DGV.Rows.Count - 1

                If Me.DGV.Rows(RCnt).Cells("产品编号").Value.ToString = "" Then
                    Continue For
                End If


                If IsNumeric(DGV.Rows(RCnt).Cells("数量").Value) = True Then
                    Cpsl += CType(DGV.Rows(RCnt).Cells("数量").Value, Decimal)
                End If
                If IsNumeric(DGV.Rows(RCnt).Cells("含税金额").Value) = True Then
                    Cpje += CType(DGV.Rows(RCnt).Cells("含税金额").Value, Decimal)
                End If
                If IsNumeric(DGV.Rows(RCnt).Cells("不含税金额").Value) = True Then
                    CpjeWs += CType(DGV.Rows(RCnt).Cells("不含税金额").Value, Decimal)
                End If

                If IsNumeric(DGV.Rows(RCnt).Cells("重量小计").Value) = True Then
                    CpZl += CType(DGV.Rows(RCnt).Cells("重量小计").Value, Decimal)
                End If


            Next

            Me.LBhjsl.Text = Cpsl.ToString(OC_format_Num)
            Me.lbhjsqje.Text = CpjeWs.ToString(LOA_Str_dj_xsd)
            Me.lbhjje.Text = Cpje.ToString(LOA_Str_dj_xsd)

            Me.lbhjzl.Text = CpZl.ToString(OC_format_Num)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function


End Class
