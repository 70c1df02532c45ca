''' <summary>
''' A grid its caller fills (DGV) to be printed or exported through frmprndgv.
''' </summary>
Public Class frmprn_report_dgv

    Private Sub frmprn_report_dgv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pandisp_text.Visible = False
        If LBmain.Text = "" Then LBmain.Text = Me.Text
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim FRM As New frmprndgv(DGV, Me.Name & "." & DGV.Name, LBmain.Text, "")
        If FRM.IsDisposed Then Exit Sub
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
End Class
