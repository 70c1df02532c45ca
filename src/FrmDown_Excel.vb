''' <summary>
''' Tells the user which data engine opening Excel files through OLE DB needs and where to get it.
''' </summary>
Public Class FrmDown_Excel
    Const Down_Url As String = "https://www.microsoft.com/download/details.aspx?id=54920"

    Private Sub FrmDown_Excel_Load(sender As Object, e As EventArgs) Handles Me.Load
        LKdown.Text = Down_Url
    End Sub

    Private Sub LKdown_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LKdown.LinkClicked
        Try
            Process.Start(Down_Url)
        Catch ex As Exception
            MessageBox.Show("请在浏览器里打开:" & vbCrLf & Down_Url)
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
