''' <summary>
''' Blocks OK while optinputsl is checked and txtsl holds text that IsNumeric rejects.
''' </summary>
Public Class frmyw_pd_select_sl

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        '如果是录入盘点数量
        If Me.optinputsl.Checked Then
            If Not IsNumeric(Me.txtsl.Text) Then
                MessageBox.Show("请先录入盘点数字！")
                Me.txtsl.Focus()
                ' Leaving before DialogResult is set keeps the dialog open so the user can correct
                ' the count.
                Exit Sub
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
