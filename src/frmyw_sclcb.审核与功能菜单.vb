' Supports the production process sheet (生产流程表) form: approving and un-approving the document,
' editing rows in the process grid DGV, moving between documents, and filling the header from a
' production task order or a sales order. DJ_SH and DJ_CxSH each check permission and state first,
' then run every database change inside one transaction on CNmain, and commit only after all steps
' succeed. Any early False return leaves Tran_flag set, so the Finally block rolls back. The two
' import handlers read the chosen source document through frmFrom_djbh_in. If it has several
' products, the user picks one product code before the header is filled and the product's process
' flow is read.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Imaging
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MainWindow_Menu
Partial Public Class frmyw_sclcb
    Inherits System.Windows.Forms.Form

    '******************************************************************************************************************

    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean '审核单据
        Dim Data_RD As OleDbDataReader = Nothing
        Dim Tran_flag As Boolean = False
        ' The status is read once, before the transaction and before approval, so the check near
        ' the end sees the status the document had on entry. That check moves a 待生产 document to
        ' 生产中.
        Dim dj_state As String = Ywdj_Read_Djzt(Djbh, "生产流程表")
        Try

            ' The permission name 生产流程表_存为正式单 is also the one DJ_CxSH checks, so one permission
            ' covers both approving and un-approving.
            If OC_Check_Ygqx("生产流程表_存为正式单", True, "") = False Then
                Return False
            End If

            ' When Check_Dj_State_Flag is False, the void and already-approved checks are skipped,
            ' and the transaction starts regardless of the current flags.
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "生产流程表", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "生产流程表", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            ' Tran_flag stays True from here until Commit. Every "Return False" below therefore
            ' reaches the Finally block with the flag set and undoes the partial work.
            Tran_flag = True


            ' This runs inside the open transaction. A False result stops approval before the 已审核
            ' flag, the history row or the status is touched.
            If Dj_Do(Djbh, "审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "生产流程表", "已审核", True) = False Then Return False

            If Dj_Operation_History_Add("生产流程表", Djbh, "审核单据", "") = False Then Return False

            ' Only a document that was 待生产 on entry changes status to 生产中. Any other status is
            ' left as it was.
            If dj_state = "待生产" Then
                If Ywdj_Set_DjZT(Djbh, "生产流程表", "生产中", "", "") = False Then Return False
            End If
            CNmain.Commit()
            ' Clearing the flag right after Commit stops the Finally block from rolling back a
            ' transaction that has already committed.
            Tran_flag = False
            Return True
        Catch ex As Exception
            If Tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_flag Then CNmain.Rollback()
            If IsNothing(Data_RD) = False Then Data_RD.Close()
        End Try


    End Function


    ''' <summary>
    ''' DJ_SH calls this with Work_Type "审核" while the transaction is open. Its result is compared
    ''' with False, so any other returned value lets approval continue.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Type As String) ' 单据审核等
        Try

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DJ_CxSH calls this inside its transaction. If the document number is not found in 生产流程表, it
    ''' shows a message and returns False, and the caller's Finally block then rolls back.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Type As String) ' 单据撤消审核等
        Try
            If Ywdj_Check_Djbh_Exist(djbh, "生产流程表") = False Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike DJ_SH, the void and approved-state checks always run here. Un-approving clears only
    ''' the 已审核 flag and writes a history row; the document status set during approval (such as 生产中)
    ''' is not changed back.
    ''' </summary>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean '单据撤消审核 
        Dim Data_RD As OleDbDataReader = Nothing
        Dim Tran_flag As Boolean = False
        Try

            If OC_Check_Ygqx("生产流程表_存为正式单", True, "") = False Then
                Return False
            End If

            If Ywdj_Read_State(Djbh, "生产流程表", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Ywdj_Read_State(Djbh, "生产流程表", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If


            ' The confirmation is asked before BeginTransaction, so answering No returns without
            ' opening or rolling back any transaction.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            Tran_flag = True

            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "生产流程表", "已审核", False) = False Then Return False

            If Dj_Operation_History_Add("生产流程表", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Tran_flag = False
            Return True
        Catch ex As Exception
            If Tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Tran_flag Then CNmain.Rollback()
            If IsNothing(Data_RD) = False Then Data_RD.Close()
        End Try
    End Function

    '注意，上下文菜单不一样
    Private Sub 生产工序流程_插入空行_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_插入空行.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        ' With no current row the index stays 0, so the single empty row is inserted at the top of
        ' the grid.
        Dim Current_Row_index As Integer = 0
        If DGV.CurrentRow IsNot Nothing Then
            Current_Row_index = DGV.CurrentRow.Index
        End If
        ' The last argument is the number of rows to insert, here exactly one.
        My_Ywdj_Table.Dgv_Insert_Empty_Row(DGV, Current_Row_index, 1)
    End Sub

    Private Sub 生产工序流程_删除选中行_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_删除选中行.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        My_Ywdj_Table.Dgv_Del_Select_Row(DGV)
    End Sub

    Private Sub 生产工序流程_删除工序中间的空行_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_删除工序中间的空行.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        ' Empty rows are judged by the 生产工序 column here, while the ToolStripMenuItem handlers
        ' below use the 产品编号 column.
        My_Ywdj_Table.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "生产工序")
    End Sub

    Private Sub 生产工序流程_删除所有空行_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_删除所有空行.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        My_Ywdj_Table.Dgv_Del_ALL_Empty_Row(DGV, "生产工序", True)
    End Sub

    Private Sub 生产工序流程_上移_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_上移.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        My_Ywdj_Table.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 生产工序流程_下移_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_下移.Click
        Dim My_Ywdj_Table As New Class_Ywdj_Table
        My_Ywdj_Table.Dgv_Row_Move_Down(DGV)
    End Sub


    Private Sub 生产工序流程_清空表格_Click(sender As System.Object, e As System.EventArgs) Handles 生产工序流程_清空表格.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        ' The binding is dropped before dgv_init rebuilds the grid. The menu item handler further
        ' down calls dgv_init without clearing DataSource first.
        DGV.DataSource = Nothing
        dgv_init()

    End Sub

    Private Sub BtnPrndgv_Click(sender As System.Object, e As System.EventArgs)
        If BtnSave.Enabled And BtnSave.Visible = True Then
            Prn_Dj("", False, "")
        Else
            Prn_Dj("", False, "")
        End If
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_cpbh.Click
        Dim Result() As String
        Result = Select_cpbh("单选", txtcpbh.Text)
        ' Select_cpbh returns Nothing when no product is chosen; otherwise its first element is
        ' the product code, and the info label is refreshed from it.
        If IsNothing(Result) Then Exit Sub
        txtcpbh.Text = Result(0)
        lbdisp_spxx.Text = Disp_cpxx(txtcpbh.Text)
    End Sub

    Private Sub txtcpbh_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtcpbh.KeyDown
        Dim Unit As String = Proc_Cmb_Key(Me, sender, e)
    End Sub

    Private Sub txtcpbh_LostFocus(sender As Object, e As System.EventArgs) Handles txtcpbh.LostFocus
        ' Leaving the field refreshes the product description, so a code typed by hand is shown
        ' the same way as one picked through the button.
        lbdisp_spxx.Text = Disp_cpxx(txtcpbh.Text)
    End Sub


    Private Sub BtnSelect_scrwd_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_scrwd_djbh.Click
        txtscrwd_djbh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnDj_Up_Click(sender As System.Object, e As System.EventArgs) Handles BtnDj_Up.Click
        Dim Up_Djbh As String

        Up_Djbh = Get_Up_Djbh(TxtDjbh.Text, "生产流程表")
        ' An empty string from Get_Up_Djbh means there is no earlier document, and the form stays
        ' as it is.
        If Up_Djbh = "" Then MessageBox.Show("没有找到上一张单据!") : Exit Sub
        Ywdj_Look_DJ(Up_Djbh, "生产流程表", False, "", False)
        ' This form closes only when LOC_Int_LookNextDj_New_Window_Open is 0. Any other value
        ' keeps it open next to the document just opened.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If

    End Sub

    Private Sub BtnDj_down_Click(sender As System.Object, e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Down_Djbh As String

        Down_Djbh = Get_Down_Djbh(TxtDjbh.Text, "生产流程表")
        If Down_Djbh = "" Then MessageBox.Show("没有找到下一张单据!") : Exit Sub
        Ywdj_Look_DJ(Down_Djbh, "生产流程表", False, "", False)
        ' Same rule as the Up button: a value of 0 closes this window after the next document is
        ' opened.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(sender As System.Object, e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("生产流程表", TxtDjbh.Text)
    End Sub

    Private Sub BtnEdit_Click(sender As System.Object, e As System.EventArgs) Handles BtnEdit.Click
        ' MousePosition is in screen coordinates, so the edit menu pops up at the cursor position.
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    Private Sub Look_Doc()
        ' An empty product code stops here, before the product window is asked to open.
        If txtcpbh.Text = "" Then MsgBox("请先选择一个产品！", MsgBoxStyle.Information) : Exit Sub
        Sp.OPEN_window_SP_Look(txtcpbh.Text)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' These handlers use the grid's own YwDjTable instance rather than creating a new
        ' Class_Ywdj_Table for each click.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)

    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
    End Sub

    Private Sub 上移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        dgv_init()
    End Sub

    Private Sub btnreadcp_Click(sender As System.Object, e As System.EventArgs) Handles btnreadcp.Click
        ' This reloads the process flow for whatever product code is currently in the text box.
        Read_Cp_Scgxlc(txtcpbh.Text)
    End Sub

    Private Sub btnin_scrwd_Click(sender As System.Object, e As System.EventArgs) Handles btnin_scrwd.Click
        Dim Djbh As String = Select_Djbh("生产任务单")
        Dim my_From As frmFrom_djbh_in
        Dim i As Integer
        Dim k As Integer

        If Djbh = "" Then Exit Sub

        my_From = New frmFrom_djbh_in("生产流程表")
        If my_From.Read_Dj(Djbh, "生产任务单") = False Then
            Exit Sub
        End If
        ' Rec_num is used as the last index, not a count: 0 means one product at index 0. For
        ' example, Rec_num = 2 fills the combo with items 0, 1 and 2.
        If my_From.Rec_num = 0 Then
            Me.txtscrwd_djbh.Text = Djbh
            ' The planned date comes from the source document as a whole, so it is the same
            ' whichever product is chosen.
            Me.DTPJhrq.Value = my_From.Ret_Jhrq
            Me.txtscsl.Text = my_From.SL(0).ToString(OC_format_Num)
            Me.txtcpbh.Text = my_From.Spbh(0)
            lbdisp_spxx.Text = Disp_cpxx(Me.txtcpbh.Text)
            Read_Cp_Scgxlc(Me.txtcpbh.Text)
        Else
            Dim dialog As New frmselect_cmb

            dialog.lbmc.Text = "产品编号:"
            dialog.cmbmc.Items.Clear()
            For i = 0 To my_From.Rec_num
                dialog.cmbmc.Items.Add(my_From.Spbh(i))
            Next
            ' If the dialog is cancelled, or the chosen text matches no product code, nothing on
            ' the form is changed.
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                For k = 0 To my_From.Rec_num
                    ' Matching is by exact text, and the first matching product code wins. The
                    ' quantity from SL at that same index is taken with it.
                    If my_From.Spbh(k) = dialog.cmbmc.Text Then
                        Me.txtscrwd_djbh.Text = Djbh
                        Me.DTPJhrq.Value = my_From.Ret_Jhrq
                        Me.txtscsl.Text = my_From.SL(k).ToString(OC_format_Num)
                        Me.txtcpbh.Text = my_From.Spbh(k)
                        lbdisp_spxx.Text = Disp_cpxx(Me.txtcpbh.Text)
                        Read_Cp_Scgxlc(Me.txtcpbh.Text)
                        Return
                    End If
                Next
            End If

        End If


    End Sub

    Private Sub btngxwl_find_Click(sender As System.Object, e As System.EventArgs) Handles btngxwl_find.Click
        Menu_工序物料管理()
    End Sub

    Private Sub btnfind_dj_Click(sender As System.Object, e As System.EventArgs) Handles btnfind_dj.Click
        Menu_产品生产流程_查询()
    End Sub

    Private Sub btnscjfb_Click(sender As System.Object, e As System.EventArgs) Handles btnscjfb.Click
        Menu_产品生产流程表_生产计划表()
    End Sub


    Private Sub btnlookscjd_Click(sender As System.Object, e As System.EventArgs) Handles btnlookscjd.Click
        ' The dialog is shown non-modally before its label and data are set, so it appears first
        ' and is filled right after.
        Dim Dialog As New frmyw_sclcb_jd
        Dialog.Show()
        Dialog.lbdjbh.Text = TxtDjbh.Text
        Dialog.Load_dj(TxtDjbh.Text)

    End Sub

    Private Sub lbdispic_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        Me.UC_ywdj_pic_list1.Visible = Not Me.UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If (Me.UC_ywdj_pic_list1.Visible = True) Then
            ' The arrow points up (U+25B2) while the picture list is shown and down (U+25BC) while
            ' it is hidden, matching the show/hide wording.
            lbdispic.Text = "点击隐藏单据图片 " & ChrW(&H25B2)
        Else
            lbdispic.Text = "点击添加单据图片 " & ChrW(&H25BC)
        End If

    End Sub

    Private Sub btnin_xsdd_Click(sender As System.Object, e As System.EventArgs) Handles btnin_xsdd.Click
        Dim Djbh As String = Select_Djbh("销售订单")
        Dim my_From As frmFrom_djbh_in
        Dim i As Integer
        Dim k As Integer

        If Djbh = "" Then Exit Sub

        my_From = New frmFrom_djbh_in("生产流程表")
        If my_From.Read_Dj(Djbh, "销售订单") = False Then
            Exit Sub
        End If
        If my_From.Rec_num = 0 Then
            Me.txtxsdd_djbh.Text = Djbh
            ' Besides the sales order number, the linked production task number is looked up. It
            ' comes back empty when no matching task order exists.
            Me.txtscrwd_djbh.Text = from_xsdd_get_scrwd(Djbh)
            Me.DTPJhrq.Value = my_From.Ret_Jhrq
            Me.txtscsl.Text = my_From.SL(0).ToString(OC_format_Num)
            Me.txtcpbh.Text = my_From.Spbh(0)
            lbdisp_spxx.Text = Disp_cpxx(Me.txtcpbh.Text)
            Read_Cp_Scgxlc(Me.txtcpbh.Text)
        Else
            Dim dialog As New frmselect_cmb

            dialog.lbmc.Text = "产品编号:"
            dialog.cmbmc.Items.Clear()
            ' This uses the same inclusive 0 To Rec_num loop as the production task import, so
            ' Rec_num + 1 product codes are listed.
            For i = 0 To my_From.Rec_num
                dialog.cmbmc.Items.Add(my_From.Spbh(i))
            Next
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                For k = 0 To my_From.Rec_num
                    If my_From.Spbh(k) = dialog.cmbmc.Text Then
                        Me.txtxsdd_djbh.Text = Djbh
                        Me.txtscrwd_djbh.Text = from_xsdd_get_scrwd(Djbh)
                        Me.DTPJhrq.Value = my_From.Ret_Jhrq
                        Me.txtscsl.Text = my_From.SL(k).ToString(OC_format_Num)
                        Me.txtcpbh.Text = my_From.Spbh(k)
                        lbdisp_spxx.Text = Disp_cpxx(Me.txtcpbh.Text)
                        Read_Cp_Scgxlc(Me.txtcpbh.Text)
                        Return
                    End If
                Next
            End If

        End If
    End Sub


    ''' <summary>
    ''' Finds the production task order created from the given sales order and returns "" when there
    ''' is none or the query fails.
    ''' </summary>
    Private Function from_xsdd_get_scrwd(ByVal xsdd_djbh As String) As String
        Dim sqlstr As String = ""
        Dim Data_RD As OleDbDataReader = Nothing
        Try

            ' Doubling single quotes keeps the number a valid SQL literal; for example, A'1
            ' becomes 'A''1'. Voided orders are excluded, and sorting by 日期 descending makes the
            ' newest order come first.
            sqlstr = "select 单据编号 from 业务单据 where 订单单据编号='" & Replace(xsdd_djbh, "'", "''") & "' and  业务类型='生产任务单' and 作废=0 order by 日期 desc"
            CNmain.RunSql(sqlstr, Data_RD)
            If Data_RD.HasRows Then
                ' Only the first row is read, so when several task orders share this sales order,
                ' the most recently dated one is returned.
                Data_RD.Read()
                Return OC_DbFiledVal_Ret_StrVal(Data_RD("单据编号"))
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show("从 销售订单单号, 获取  生产任务单号 失败:" & vbCrLf & ex.Message)
            Return ""
        Finally
            ' The reader is closed on every path, including the early returns inside Try.
            If IsNothing(Data_RD) = False Then Data_RD.Close()
        End Try
    End Function

End Class
