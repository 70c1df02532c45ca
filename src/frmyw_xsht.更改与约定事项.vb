' Event handlers for the sales contract form's change menu, picture panel and note box. The remark
' and status items each check the form's date, pass the current document number to a change
' dialog, and reload the document when that dialog returns True. Other handlers toggle the picture
' list and give the note box a right-click copy, cut and paste menu.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim arr_Djbh() As String
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        ' The dialog takes an array of document numbers, so the single current number is wrapped
        ' in a one-element array.
        ReDim arr_Djbh(0)
        arr_Djbh(0) = TxtDjbh.Text
        If Chg_Djbz_Window(arr_Djbh, "销售合同") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim arr_Djbh() As String
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        ReDim arr_Djbh(0)
        arr_Djbh(0) = TxtDjbh.Text
        If Chg_DjZT_Window(arr_Djbh, "销售合同") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggling and then calling lbdispic_text keeps the link caption matched to the panel's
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

    Private Sub TxtOther_ydsx_MouseUp(sender As Object, e As MouseEventArgs) Handles TxtOther_ydsx.MouseUp
        ' Only a right click opens the menu, and it appears at the cursor's screen position.
        If e.Button = Windows.Forms.MouseButtons.Right Then ContextMenuStrip_richtextbox.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub richtextbox_复制ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles richtextbox_复制ToolStripMenuItem.Click
        TxtOther_ydsx.Copy()
    End Sub

    Private Sub richtextbox_剪切ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles richtextbox_剪切ToolStripMenuItem.Click
        TxtOther_ydsx.Cut()
    End Sub

    Private Sub richtextbox_粘贴ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles richtextbox_粘贴ToolStripMenuItem.Click
        TxtOther_ydsx.Paste()
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
