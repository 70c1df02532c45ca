''' <summary>
''' Progress window for an import loop: New(min, max), Add_1 for each record, and a stop button
''' that the loop reads through Get_End_Flag.
''' </summary>
Public Class frmproc_in
    Dim End_Flag As Boolean = False

    Public Sub New(ByVal Min_Val As Integer, ByVal Max_Val As Integer)
        InitializeComponent()
        ProgressBar1.Minimum = Math.Min(Min_Val, Math.Max(Min_Val, Max_Val))
        ProgressBar1.Maximum = Math.Max(Min_Val, Max_Val)
        ProgressBar1.Value = ProgressBar1.Minimum
        lbproc.Text = "0 / " & (ProgressBar1.Maximum - ProgressBar1.Minimum + 1)
    End Sub

    Public Function Get_End_Flag() As Boolean
        Return End_Flag
    End Function

    Public Sub Add_1()
        If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value += 1
        Dim Done As Integer = ProgressBar1.Value - ProgressBar1.Minimum + 1
        lbproc.Text = Done & " / " & (ProgressBar1.Maximum - ProgressBar1.Minimum + 1)
    End Sub

    Private Sub btnstop_Click(sender As Object, e As EventArgs) Handles btnstop.Click
        End_Flag = True
    End Sub
End Class
