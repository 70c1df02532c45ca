''' <summary>
''' Three buttons close the dialog by setting DialogResult: Cancel, Yes for btnxsdd or No for
''' btnxsckd, which a ShowDialog caller reads.
''' </summary>
Public Class frmreport_wxxcx_select_ywlx
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnxsdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnxsdd.Click
        ' Yes and No here only tell the two choices apart.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub btnxsckd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnxsckd.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub
End Class
