' Wires a right-click menu to the TxtOther_ydsx text box: releasing the right button opens the
' menu at the cursor, and its copy, cut and paste items call the box's own clipboard methods. A
' further item hands DGV and True to Sp.lookdocpic.
Imports System.Data.SqlClient
Imports System.Math


Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    Private Sub TxtOther_ydsx_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtOther_ydsx.MouseUp
        ' Only the right button opens the menu; MousePosition gives screen coordinates, which is
        ' what Show(x, y) expects.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '此处弹菜单
            ContextMenuStrip_richtextbox.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Sub richtextbox_复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_复制ToolStripMenuItem.Click
        ' Copy and Cut work on the current selection.
        TxtOther_ydsx.Copy()
    End Sub
    Private Sub richtextbox_剪切ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_剪切ToolStripMenuItem.Click
        TxtOther_ydsx.Cut()
    End Sub
    Private Sub richtextbox_粘贴ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_粘贴ToolStripMenuItem.Click
        TxtOther_ydsx.Paste()
    End Sub
    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
