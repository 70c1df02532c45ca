''' <summary>
''' A choice dialog in which each button stores a fixed code in the public select_val field and
''' closes the form. btnselect stores 0, btnfirst_have_bcp 1, btnall 2 and btnfirst_no_bcp 3, each
''' with OK. btnclose stores -1 with Cancel, so a caller can read select_val after the dialog
''' closes.
''' </summary>
Public Class frmyw_llckd_select_scrwd_in
    ''' <summary>
    ''' It starts at -1, the same code btnclose sets, so closing the form without pressing a choice
    ''' button also reads as no choice.
    ''' </summary>
    Public select_val As Integer = -1
    Private Sub btnall_Click(sender As System.Object, e As System.EventArgs) Handles btnall.Click
        Me.select_val = 2
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnfirst_have_bcp_Click(sender As System.Object, e As System.EventArgs) Handles btnfirst_have_bcp.Click
        Me.select_val = 1
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnfirst_no_bcp_Click(sender As System.Object, e As System.EventArgs) Handles btnfirst_no_bcp.Click
        Me.select_val = 3
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnselect_Click(sender As System.Object, e As System.EventArgs) Handles btnselect.Click
        Me.select_val = 0
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnclose_Click(sender As System.Object, e As System.EventArgs) Handles btnclose.Click
        Me.select_val = -1
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
