''' <summary>
''' Asks whether to work on all rows (OK) or only the selected rows (Yes); closing cancels.
''' </summary>
Public Class Frmselect_window
    Private Sub btnall_Click(sender As Object, e As EventArgs) Handles btnall.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnselect_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
