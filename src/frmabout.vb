''' <summary>
''' 关于系统: the program's name and version, and the firm it is kept for.
''' </summary>
Public Class frmabout

    Private Sub frmabout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbname.Text = My.Application.Info.ProductName
        lbver.Text = "版本：" & My.Application.Info.Version.ToString
        lbgsmc.Text = "用户：" & LOC_Str_gsmc
        lbhttp.Text = OCEAN_http_url
    End Sub

    Private Sub lbhttp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbhttp.LinkClicked
        Call Process.Start("http://" & OCEAN_http_url)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
