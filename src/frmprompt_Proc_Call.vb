''' <summary>
''' The busy prompt that Mdl_prompt shows while a long job runs: waitstart shows it with its text,
''' waitend closes it.
''' </summary>
Public Class frmprompt_Proc_Call
    Inherits System.Windows.Forms.Form

    Private Shared Cur_Frm As frmprompt_Proc_Call
    Private ReadOnly lbtext As New Label

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.ControlBox = False
        Me.Size = New Size(360, 90)
        lbtext.Dock = DockStyle.Fill
        lbtext.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lbtext)
    End Sub

    Public Shared Sub waitstart(ByVal Disp_Text As String)
        If Cur_Frm Is Nothing OrElse Cur_Frm.IsDisposed Then Cur_Frm = New frmprompt_Proc_Call
        Cur_Frm.lbtext.Text = Disp_Text
        Cur_Frm.Show()
        Application.DoEvents()
    End Sub

    Public Shared Sub waitend()
        If Cur_Frm Is Nothing OrElse Cur_Frm.IsDisposed Then Exit Sub
        Cur_Frm.Close()
        Cur_Frm = Nothing
    End Sub
End Class
