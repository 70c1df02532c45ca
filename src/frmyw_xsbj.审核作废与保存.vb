' Validates, saves and changes the status of sales quotation documents for this form, and handles
' the grid's row-editing menu. Save_dj checks period and product conditions and asks whether to
' save as audited or pending. Then, in one transaction, it replaces or numbers the document,
' writes header and detail records, the history entry and pictures, and commits. Dj_ZF, Dj_CXZF,
' DJ_SH and DJ_CxSH each check the current state, then set one state flag and add a history entry
' inside their own transaction, rolling back when either step returns False. Save_dj calls DJ_SH
' after its commit when the document was saved as audited, and it stores the saved number in
' Sou_djbh so the next save is treated as an edit.
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MySj.Mdl_数据.Mdl_数据库相关
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' The employee picker opens seeded with the handler code already chosen, and whatever code
        ' it returns is written back into CmbJsr.
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh()))
    End Sub

    ''' <summary>
    ''' Returns True only when the customer exists and is active, a document number is entered, the
    ''' handler code exists, no product appears twice, at least one row has a product with an
    ''' accepted quantity, and the valid-until date is not before the document date. Any exception
    ''' shows a message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_kh1.Check_kh_Exist = False Then
                MessageBox.Show("客户编号不存在，请重新选择！")
                Return False
            End If

            '检测客户是否被停用
            If kh.Check_Stop_Khbh_FLag(Uc_kh1.GetBh()) Then
                MessageBox.Show("客户已被停用,不可以操作!")
                Uc_kh1.cmbkh.Focus()
                Return False
            End If


            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            If MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh()) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            '检测是否有重复录入的商品
            If Check_DGV_Re_Record("销售报价", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim Has_Relly_Sp_Flag As Boolean = False

            ' Rows with an empty product code are skipped, so blank rows between products neither
            ' fail validation nor count as content.
            For Each row As DataGridViewRow In DGV.Rows
                Dim Tmp_str_sphm As String = row.Cells("产品编号").Value.ToString
                Dim Tmp_Dec_Sl As Decimal = 0

                If Tmp_str_sphm = "" Then Continue For

                ' An empty or non-numeric quantity leaves Tmp_Dec_Sl at 0, so it is reported by
                ' the zero check below; for example "abc" is treated the same as 0.
                If IsNumeric(row.Cells("数量").Value.ToString) Then Tmp_Dec_Sl = row.Cells("数量").Value.ToString
                If Tmp_Dec_Sl = 0 Then
                    MessageBox.Show("第 " & row.Index + (1).ToString & " 行的产品的数量不能为0！")
                    Return False
                End If

                ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is non-zero,
                ' while a zero quantity is rejected whatever that setting holds.
                If Tmp_Dec_Sl < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & row.Index + (1).ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If

                Has_Relly_Sp_Flag = True

            Next

            ' The flag is set only by a row that has a product and passed both quantity checks, so
            ' a grid of nothing but blank rows cannot be saved.
            If Has_Relly_Sp_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            ' Both dates are compared as formatted text, so the result follows calendar order only
            ' when OC_format_Date writes year, then month, then day with fixed widths.
            If DTPyxrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！")
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    '作废单据
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' tran_open_flag stays True from BeginTransaction until Commit, so any early Return False
        ' in between reaches Finally with the flag set, and the state change and history entry are
        ' rolled back together.
        Dim tran_open_flag As Boolean = False
        Dim dR As OleDb.OleDbDataReader = Nothing
        Try

            ' The void state is read before the transaction opens, so a repeat request stops here
            ' without writing a second history entry.
            If Ywdj_Read_State(Djbh, "销售报价", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            tran_open_flag = True

            If Not Ywdj_Set_State(Djbh, "销售报价", "作废", True) Then Return False

            If Not Dj_Operation_History_Add("销售报价", Djbh, "作废单据", "") Then Return False

            CNmain.Commit()
            tran_open_flag = False

            Return True
        Catch ex As Exception
            If tran_open_flag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_open_flag Then CNmain.Rollback()
            If Not IsNothing(dR) Then dR.Close()
        End Try
    End Function


    '撤消作废单据
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim tran_open_flag As Boolean = False
        Dim dR As OleDb.OleDbDataReader = Nothing
        Try

            ' Un-voiding requires the document to be in the void state now; otherwise nothing is
            ' written.
            If Ywdj_Read_State(Djbh, "销售报价", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            tran_open_flag = True

            If Ywdj_Set_State(Djbh, "销售报价", "作废", False) = False Then Return False

            If Dj_Operation_History_Add("销售报价", Djbh, "撤消作废", "") = False Then Return False

            ' Committing clears the flag on the next line so Finally does not roll back work that
            ' is already committed.
            If tran_open_flag Then CNmain.Commit()
            tran_open_flag = False

            Return True
        Catch ex As Exception
            If tran_open_flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_open_flag Then CNmain.Rollback()
            If Not IsNothing(dR) Then dR.Close()
        End Try
    End Function
    '审核单据
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim tran_open_flag As Boolean = False
        Dim dR As OleDb.OleDbDataReader = Nothing
        Try

            ' The permission for saving as a final document also gates auditing; without it the
            ' method returns False before touching any state.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为正式单", True, "") = False Then Return False

            ' Save_dj passes False here, skipping both state checks for a document it has just
            ' written with Already_SH_Flag set.
            If Check_Dj_State_Flag Then

                If Ywdj_Read_State(Djbh, "销售报价", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "销售报价", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If

            End If


            CNmain.BeginTransaction()
            tran_open_flag = True

            If Ywdj_Set_State(Djbh, "销售报价", "已审核", True) = False Then Return False

            If Dj_Operation_History_Add("销售报价", Djbh, "审核单据", "") = False Then Return False

            CNmain.Commit()
            tran_open_flag = False

            Return True
        Catch ex As Exception
            If tran_open_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_open_flag Then CNmain.Rollback()
            If Not IsNothing(dR) Then dR.Close()
        End Try
    End Function
    '撤消审核单据
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim tran_open_flag As Boolean = False
        Dim dR As OleDb.OleDbDataReader = Nothing
        Try

            ' Undoing an audit needs the same permission as auditing.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为正式单", True, "") = False Then Return False

            If Ywdj_Read_State(Djbh, "销售报价", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            ' Only an audited, non-void document can have its audit undone; both states are read
            ' before any transaction is opened.
            If Ywdj_Read_State(Djbh, "销售报价", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            ' With Prompt_Flag set, answering No cancels before any change is made.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            End If

            CNmain.BeginTransaction()
            tran_open_flag = True

            If Ywdj_Set_State(Djbh, "销售报价", "已审核", False) = False Then Return False

            If Dj_Operation_History_Add("销售报价", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            tran_open_flag = False

            Return True
        Catch ex As Exception
            If tran_open_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_open_flag Then CNmain.Rollback()
            If Not IsNothing(dR) Then dR.Close()
        End Try
    End Function

    '删除单据
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        ' Deletion is delegated entirely to Ywdj_Del for this single number; the wrapper adds no
        ' state check or transaction of its own.
        Return Ywdj_Del({Djbh}, "销售报价", False, True, True)
    End Function

    ''' <summary>
    ''' Returns the saved document number, or "" when any check fails, the user cancels, or an
    ''' exception occurs.
    ''' </summary>
    Private Function Save_dj() As String
        Dim tran_open_flag As Boolean = False
        Dim dR As OleDb.OleDbDataReader = Nothing
        Dim form As New Class_SP

        Try
            Dim aRow As Integer = -1

            ' These period, date and product-existence checks run before the save-type dialog, so
            ' a failure never opens a transaction.
            If END_QCJZ(False) = False Then Return ""

            If Check_JZ_Date(DTPrq.Value) = False Then Return ""

            If Check_Dgv_Cpbh_Exist(Me.DGV, Nothing) = False Then Return ""

            Dim f As New Frmdjsavetype_select("销售报价")
            If f Is Nothing OrElse f.IsDisposed Then Return ""

            ' When editing a document that was already audited, one dialog button is hidden, which
            ' limits the choices offered for the rewritten copy.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then f.btnyd.Visible = False

            Dim Dlg_Result As DialogResult = f.ShowDialog
            f.Dispose()

            ' Yes saves as an audited document and No saves as pending; closing the dialog any
            ' other way cancels without writing anything.
            Select Case Dlg_Result

                Case DialogResult.Yes
                    Dj_Sh_Flag = True

                Case DialogResult.No
                    Dj_Sh_Flag = False

                Case Else
                    Return ""

            End Select

            Me.Cursor = Cursors.WaitCursor


            CNmain.BeginTransaction()

            tran_open_flag = True


            ' A non-empty Sou_djbh means the form holds an existing document, so it is rewritten
            ' rather than numbered as a new one.
            If Sou_djbh <> "" Then

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                '---检测新单据编号是否被占用了---
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("销售报价", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                '检测单据是否已经审核过,不可以多次审核 
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag Then

                    ' This runs only when a pending source document is now being saved as audited;
                    ' a match stops the save before any record is written.
                    If Check_Djbh_Exist_Flag("销售报价", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & _
                                        "1.是否重复审核此单据" & vbCrLf & _
                                        "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If

                End If


                '2.如果是由以前的单据修改过来，先作废原来的单据，再创建一张
                If Sou_Dj_Sh_Flag Then
                    ' An audited source is voided, with its own history entry, before its stored
                    ' rows are removed and rewritten.
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If

                ' Removes the stored rows under the source number so that Ywdj_Add below writes a
                ' fresh copy instead of a duplicate.
                If Ywdj_Del({Sou_djbh}, "销售报价", True, False, False) = False Then Return ""

            Else

                ' For a new document, a number that is already taken is silently replaced by a
                ' newly generated one. Otherwise the typed number is used to update the current
                ' serial counter.
                If Check_Djbh_Exist_Flag("销售报价", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = GetORSet_New_Djbh("销售报价", True, True)
                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("销售报价", TxtDjbh.Text)
                End If

                ' Generation can leave the box empty, and that case is caught here before the
                ' header is built.
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            Dim DJzb As New _DJStruct_Ywdj_ZB
            ' The header starts from Ywdj_Zb_Init defaults, and only the fields assigned below are
            ' taken from the form.
            Ywdj_Zb_Init(DJzb)
            Dim DJMXB() As _DJStruct_Ywdj_MX = Nothing


            DJzb.Ywlx = "销售报价"               '业务类型
            DJzb.Djbh = TxtDjbh.Text            '单据编号
            DJzb.Dwbh = Uc_kh1.GetBh()               '客户编号
            DJzb.Dwlx = "客户"
            DJzb.ZF = Dj_ZF_Flag           '是否作废
            DJzb.Already_SH_Flag = Dj_Sh_Flag   '是否已经审核 
            DJzb.rq = DTPrq.Value          '单据日期
            ' The valid-until date is stored as text in OC_format_Date, while the document date is
            ' stored as the control's date value.
            DJzb.Yxrq = DTPyxrq.Value.ToString(OC_format_Date)        '有效日期
            DJzb.Jsr = CmbJsr.GetGh()            '经手人
            DJzb.Dj_State = cmbDj_State.Text           '单据状态
            DJzb.Jqbh = OC_Curr_jqbh                '机器编号
            DJzb.Zdr = OC_Curr_Gh                '制单人工号
            DJzb.djbz = cmbdjbz.Text           '单据备注
            DJzb.Zrck = cmbxs_type.Text           '转入仓库
            DJzb.Fkfs = cmbfkfs.Text           '付款方式
            DJzb.Jhfs = cmbjhfs.Text           '交货方式
            DJzb.Fzr = cmbfzr.Text           '负责人
            DJzb.Other_ydsx = TxtOther_ydsx.Text        '其它要点事项
            ' The totals are parsed from label text with CDec; text that cannot be converted
            ' throws into Catch, which rolls back the whole save.
            DJzb.Hjsl = CDec(LBhjsl.Text)             '合计数量
            DJzb.Hjzl = CDec(lbhjzl.Text)             '合计重量
            DJzb.Hjje = CDec(lbhjje.Text)             '合计金额
            DJzb.Hjpd_Qje = CDec(lbhjsqje.Text)             '合计不含税金额
            DJzb.Sendywlx = cmbsendywlx.Text     '送货业务类型
            DJzb.SendBz = cmbsendbz.Text           '送货备注

            '---生成单据明细部分---
            aRow = -1

            ' Only rows with a product code become detail records, and the array grows by one per
            ' kept row. For example, grid rows A, blank, B give aRow = 1 and two entries, with the
            ' blank row dropped.
            For i As Integer = 0 To DGV.Rows.Count - 1
                Dim tmp_Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If tmp_Cpbh = "" Then Continue For

                aRow = aRow + 1
                ReDim Preserve DJMXB(0 To aRow)
                Ywdj_Mxb_Init(DJMXB(aRow))

                DJMXB(aRow).djbh = DJzb.Djbh
                DJMXB(aRow).Ywlx = "销售报价"        '业务类型
                DJMXB(aRow).Already_SH_Flag = Dj_Sh_Flag   '是否已经审核 
                '-------------------
                DJMXB(aRow).Cpbh = tmp_Cpbh              '产品编号
                DJMXB(aRow).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)     '数量
                ' The two unit-price columns are read from their displayed text rather than the
                ' raw cell value, so what is saved matches the grid's formatting.
                DJMXB(aRow).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税单价").FormattedValue.ToString)     '不含税单价
                DJMXB(aRow).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)     '折扣
                DJMXB(aRow).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)     '税率
                DJMXB(aRow).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("含税金额").Value.ToString)          '金额
                DJMXB(aRow).PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("含税单价").FormattedValue.ToString)      '含税单价 
                DJMXB(aRow).PD_Qje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税金额").Value.ToString) '不含税金额 
                DJMXB(aRow).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)     '备注

                DJMXB(aRow).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)   '单品重量
                DJMXB(aRow).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("重量小计").Value.ToString)   '重量小计

            Next

            '第二步:执行保存操作
            If Ywdj_Add(DJzb, DJMXB, Nothing) = False Then Return ""

            '=================================================================================
            If Dj_Operation_History_Add("销售报价", DJzb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""


            '=================================================================================
            If ywdj_pic.ywdj_pic.ywdj_save("销售报价", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            '===============================================================================
            CNmain.Commit()
            ' Clearing the flag right after Commit keeps Catch and Finally from rolling back a
            ' committed save.
            tran_open_flag = False

            If DJzb.Already_SH_Flag Then

                ' Auditing runs in its own transaction after the commit, so if it fails the method
                ' returns "" even though the document itself is already saved.
                If DJ_SH(DJzb.Djbh, False, False) = False Then Return ""

            End If

            Me.Cursor = Cursors.Default
            ' Storing the saved number makes a later save on this form take the edit path for the
            ' same document.
            Sou_djbh = TxtDjbh.Text

            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & TxtDjbh.Text)
            ' Printing is offered only after success, and its outcome does not affect the returned
            ' number.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")

            Return TxtDjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Rollback happens only if Commit was not reached; errors after the commit leave the
            ' saved data in place.
            If tran_open_flag Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(dR) Then dR.Close()
            Me.Cursor = Cursors.Default
            If tran_open_flag Then CNmain.Rollback()

        End Try
    End Function

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim f As frmDgvMenu
        f = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If f Is Nothing OrElse f.IsDisposed Then Exit Sub
        f.Left = MousePosition.X
        f.Top = MousePosition.Y
        f.ShowDialog()
        f.Dispose()

        ' Permissions are re-applied after the column settings dialog closes, so any column
        ' changes are brought back in line with Check_Qx.
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles BtnEdit.Click
        ' The edit menu opens at the cursor, and its items are handled by the menu handlers below.
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    Private Sub Look_Doc()
        ' Without a current row there is no product code to open, so the user is told to select
        ' one first.
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The product view opens for the product code in the current row; an empty code is passed
        ' through unchanged.
        Sp.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)

    End Sub


    Private Sub 插入空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Totals are recalculated after every row deletion so the footer labels that Save_dj reads
        ' stay in step with the grid.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        ' Only blank rows lying between products are removed, judged by the product code column.
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        ' All rows with an empty product code are removed, and then the totals are recomputed.
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

End Class
