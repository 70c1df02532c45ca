' Dialog that asks how a document should be saved and returns the choice through DialogResult: Yes
' for the formal-document button, No for the pending-review button and Cancel for close. The
' constructor enables each save button only when the permission check for the given business type,
' with the matching suffix, passes.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Public Class Frmdjsavetype_select
    '功能, 1.保存正式单, 2.保存为待审核单
    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Btnzs_Click(sender As System.Object, e As System.EventArgs) Handles Btnzs.Click
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnyd_Click(sender As System.Object, e As System.EventArgs) Handles btnyd.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnreadme_Click(sender As Object, e As EventArgs) Handles btnreadme.Click
        Call Show_Help("单据保存说明")
    End Sub

    Public Sub New(ByVal YwType As String)
        InitializeComponent()

        Dim PowName As String = YwType
        Me.Btnzs.Enabled = OC_Check_Ygqx(PowName & "_存为正式单", False, "")
        Me.btnyd.Enabled = OC_Check_Ygqx(PowName & "_存为待审核单", False, "")
        ' With both checks failed there is nothing to choose, so a message is shown and the form
        ' is closed right away.
        If Me.Btnzs.Enabled = False And Me.btnyd.Enabled = False Then
            MessageBox.Show("您没有保存单据的权限！")
            Me.Close()
            Exit Sub
        Else
        End If

    End Sub


End Class
