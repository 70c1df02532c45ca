' Handles the toolbar and menu actions of the 领料出库单 form: stepping to the previous or next
' document, opening history, help and search, picking and viewing a linked 生产任务单, and bulk edits
' of the DGV grid. Every action that changes quantities recomputes each affected row with
' Re_Cmp_RowVal on the "数量" column and then the totals with Re_Cmp_HjVal, in that order, so totals
' are built from updated rows. Navigation opens the neighbouring document through Ywdj_Look_DJ and
' closes this form only when LOC_Int_LookNextDj_New_Window_Open is 0.
Option Strict Off
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Mdl_全局变量
Partial Public Class frmyw_llckd
    Inherits System.Windows.Forms.Form

    Private Sub BtnDj_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim djbh_up As String
        ' An empty number back from the lookup means there is no earlier document, so the user is
        ' told and nothing opens.
        djbh_up = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "领料出库单")
        If djbh_up = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If

        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh_up, "领料出库单", False, "", False)

        ' When the flag is 0 the opened document replaces this window; any other value leaves both
        ' windows open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If

    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim djbh_down As String
        ' Same flow as the previous-document button, but Get_Down_Djbh returns the following
        ' document.
        djbh_down = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "领料出库单")
        If djbh_down = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If

        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh_down, "领料出库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If

    End Sub
    Private Sub BtnLook_History_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("领料出库单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The chosen number overwrites txtscrwdh, which the view and import buttons both read.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        If txtscrwdh.Text = "" Then Exit Sub
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbck.TextChanged
        Dim spbm As String
        ' The grid's table is given the new warehouse first, then each row's stock and batch data
        ' are re-read for that warehouse.
        DGV.YwDjTable.Cur_CK = cmbck.Text

        For Each row As DataGridViewRow In DGV.Rows
            spbm = OC_DbFiledVal_Ret_StrVal(row.Cells("产品编号").Value)
            ' Rows without a product code are skipped and keep their old values.
            If spbm <> "" Then
                row.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(spbm, cmbck.Text, 0)
                Dim scrq, dqrq, bzq As String
                Dim Dec_kcsl As Decimal
                ' VB keeps locals declared inside a loop body between iterations, so these are
                ' reset for each row; otherwise a row could inherit the previous row's dates and
                ' stock if the read leaves them unset.
                scrq = ""
                dqrq = ""
                bzq = ""
                Dec_kcsl = 0
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(row.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(row.Cells("批次").Value), scrq, dqrq, bzq, Dec_kcsl)
                row.Cells("保质期").Value = bzq
                row.Cells("生产日期").Value = scrq
                row.Cells("到期日期").Value = dqrq
                ' Only when the option is 1 and the row has a batch is its quantity replaced by
                ' that batch's stock, e.g. batch stock 12 sets 数量 to 12 before the row is
                ' recomputed.
                If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(row.Cells("批次").Value) <> "" Then
                    row.Cells("数量").Value = Dec_kcsl
                    Re_Cmp_RowVal(row.Index, "数量")
                End If
            End If
        Next
        ' Totals are recomputed once, after all rows.
        Re_Cmp_HjVal()
    End Sub
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim Frm_Input_txm As New frmInput_txm("领料出库单", "", DGV, "数量", "")
        Dim i As Integer
        Frm_Input_txm.ShowDialog()
        ' The dialog may have changed any row, so every row is recomputed after it closes.
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next

        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")

        Dim i As Integer
        ' Merging changes which rows exist and their quantities, so each remaining row is
        ' recomputed.
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next

        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_领料出库单查询()
    End Sub

    Private Sub 计算材料库存最多可组装的成品数量ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 计算材料库存最多可组装的成品数量ToolStripMenuItem.Click
        Dim ErrStr As String = ""
        Sp.CMP_CP_KCSL_Allow_ZZSL(ErrStr)

    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list, then updates the link caption so it matches the new
        ' visibility.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub btnscrwd_in_zzqd_Click(sender As System.Object, e As System.EventArgs) Handles btnscrwd_in_zzqd.Click
        Dim myindata = New Class_MyInData
        ' A Nothing result means there is nothing to import, and the grid is left unchanged.
        myindata = Sp.from_ywdj_get_in_zzqd("领料出库单", "生产任务单", txtscrwdh.Text)
        If IsNothing(myindata) Then

        Else
            ' Rows are inserted at the current row, or at row 0 when no row is current.
            Dim rowindex = 0
            If Not IsNothing(DGV.CurrentRow) Then
                rowindex = DGV.CurrentRow.Index
            End If
            导入增加行(rowindex, myindata, True)
        End If

    End Sub

    Private Sub 查看产品图片ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem6.Click
        Sp.lookdocpic(DGV, True)
    End Sub

    Private Sub 统一数量ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 统一数量ToolStripMenuItem.Click
        Dim j As Integer
        Dim inputstr As String
        Dim inputpcsl As Decimal = 0
        inputstr = InputBox("请输入数量,表格中所有产品统一数量", "统一数量", "0.0000")
        ' Non-numeric input is rejected before any row changes; the default shown is "0.0000".
        If Not IsNumeric(inputstr) Then
            MessageBox.Show("数量要求录入数值!")
            Exit Sub
        End If
        inputpcsl = OC_DbFiledVal_Ret_DecimalVal(inputstr)
        ' j counts rows alongside the For Each so Re_Cmp_RowVal gets the index of the row just
        ' set; entering 5 gives every row 数量 5.
        j = 0
        For Each row As DataGridViewRow In DGV.Rows
            row.Cells("数量").Value = inputpcsl
            Re_Cmp_RowVal(j, "数量")
            j = j + 1
        Next

        Re_Cmp_HjVal()
    End Sub
End Class
