''' <summary>Picks the column a chart shows.</summary>
Public Class frmselect_chart_colname
    ''' <summary>
    ''' Fills cmblb with Col_Names in the given order and selects the first, so with a non-empty
    ''' list OK always returns with a column chosen.
    ''' </summary>
    Public Sub New(ByVal Col_Names() As String)
        InitializeComponent()
        cmblb.Items.AddRange(Col_Names)
        If cmblb.Items.Count > 0 Then cmblb.SelectedIndex = 0
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
