Imports System.IO

''' <summary>
''' Picks the file an import reads. The caller sets the titles, the file filter (Find_File_Type)
''' and, where there is one, the sample file of the layout (Look_Find_PathFilename), which the
''' user can open from here.
''' </summary>
Public Class FrmFrom_Select_file
    Public Find_File_Type As String = "所有文件|*.*"
    Public Look_Find_PathFilename As String = ""

    Public Sub New(ByVal Work_Type As String)
        InitializeComponent()
        If Work_Type = "产品与单据_复制与导入" Then LBreadme.Text = "将导入文件里的产品信息以及业务单据。"
    End Sub

    Private Sub FrmFrom_Select_file_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        btnlook.Visible = (Look_Find_PathFilename <> "")
    End Sub

    Private Sub Btnselect_filename_Click(sender As Object, e As EventArgs) Handles Btnselect_filename.Click
        Dim F As New OpenFileDialog
        F.Filter = Find_File_Type
        F.InitialDirectory = LOC_Str_default_File_Path
        If F.ShowDialog() = DialogResult.OK Then TxtPath_Filename.Text = F.FileName
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Not File.Exists(Look_Find_PathFilename) Then
            MessageBox.Show("范例文件不存在:" & Look_Find_PathFilename)
            Exit Sub
        End If
        Try
            Process.Start(Look_Find_PathFilename)
        Catch ex As Exception
            MessageBox.Show("范例文件在:" & vbCrLf & Look_Find_PathFilename)
        End Try
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If Not File.Exists(TxtPath_Filename.Text) Then
            MessageBox.Show("文件不存在，或是文件名有误！")
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
