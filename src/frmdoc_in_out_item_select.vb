''' <summary>
''' Dialog whose two buttons only set DialogResult; when shown with ShowDialog, setting it closes
''' the form and returns that value to the caller.
''' </summary>
Public Class frmdoc_in_out_item_select
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
