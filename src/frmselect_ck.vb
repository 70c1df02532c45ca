''' <summary>Picks the warehouses a calculation uses.</summary>
Public Class frmselect_ck
    Public Sub New(ByVal Title As String, ByVal Select_Str As String)
        InitializeComponent()
        ' The title and the preset selection go straight to UC_Select_Ck1; the form itself only
        ' sets DialogResult.
        UC_Select_Ck1.Init_Val(Title, Select_Str)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
