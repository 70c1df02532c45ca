''' <summary>
''' Save asks a Yes/No question and closes the dialog with OK only on Yes, Close returns Cancel, and
''' Enter in any of the three text boxes moves focus onward.
''' </summary>
Public Class frmDoc_Pc_HB

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Dim checkout As Integer
        checkout = MessageBox.Show("您认要开始合并批次名称吗？", "合并批次", MessageBoxButtons.YesNo)
        ' Answering No leaves DialogResult unset, so the form stays open.
        If checkout = DialogResult.No Then
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub focusmove_Keydown(sender As Object, e As KeyEventArgs) Handles txtpcNew.KeyDown, txtpc2.KeyDown, txtpc1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moves forward through tab-stop controls, including nested ones, wrapping to the
            ' first after the last.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

End Class
