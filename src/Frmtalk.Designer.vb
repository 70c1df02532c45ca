<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmtalk
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtrec = New System.Windows.Forms.TextBox()
        Me.Panbtn = New System.Windows.Forms.Panel()
        Me.txtinput = New System.Windows.Forms.TextBox()
        Me.BtnSend = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.TimerTalk = New System.Windows.Forms.Timer(Me.components)
        Me.Panbtn.SuspendLayout()
        Me.SuspendLayout()
        Me.txtrec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtrec.Multiline = True
        Me.txtrec.Name = "txtrec"
        Me.txtrec.ReadOnly = True
        Me.txtrec.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtinput.Location = New System.Drawing.Point(8, 10)
        Me.txtinput.Name = "txtinput"
        Me.txtinput.Size = New System.Drawing.Size(330, 21)
        Me.BtnSend.Location = New System.Drawing.Point(346, 7)
        Me.BtnSend.Name = "BtnSend"
        Me.BtnSend.Size = New System.Drawing.Size(60, 26)
        Me.BtnSend.Text = "发送"
        Me.Btnclose.Location = New System.Drawing.Point(412, 7)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(60, 26)
        Me.Btnclose.Text = "关闭"
        Me.Panbtn.Controls.Add(Me.txtinput)
        Me.Panbtn.Controls.Add(Me.BtnSend)
        Me.Panbtn.Controls.Add(Me.Btnclose)
        Me.Panbtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panbtn.Name = "Panbtn"
        Me.Panbtn.Size = New System.Drawing.Size(480, 42)
        Me.TimerTalk.Interval = 5000
        Me.AcceptButton = Me.BtnSend
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 400)
        Me.Controls.Add(Me.txtrec)
        Me.Controls.Add(Me.Panbtn)
        Me.Name = "Frmtalk"
        Me.Text = "聊天室"
        Me.Panbtn.ResumeLayout(False)
        Me.Panbtn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents txtrec As System.Windows.Forms.TextBox
    Friend WithEvents Panbtn As System.Windows.Forms.Panel
    Friend WithEvents txtinput As System.Windows.Forms.TextBox
    Friend WithEvents BtnSend As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents TimerTalk As System.Windows.Forms.Timer
End Class
