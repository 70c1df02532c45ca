''' <summary>Picks which quantity column a new document is made from.</summary>
Public Class frmselect_SL_for_Cread_Ywdj
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
