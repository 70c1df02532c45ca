<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmproc_in
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbproc = New System.Windows.Forms.Label()
        Me.btnstop = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 15)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(330, 23)
        Me.ProgressBar1.TabIndex = 0
        '
        'lbproc
        '
        Me.lbproc.AutoSize = True
        Me.lbproc.Location = New System.Drawing.Point(15, 50)
        Me.lbproc.Name = "lbproc"
        Me.lbproc.Size = New System.Drawing.Size(41, 12)
        Me.lbproc.Text = "0 / 0"
        '
        'btnstop
        '
        Me.btnstop.Location = New System.Drawing.Point(255, 45)
        Me.btnstop.Name = "btnstop"
        Me.btnstop.Size = New System.Drawing.Size(90, 25)
        Me.btnstop.TabIndex = 1
        Me.btnstop.Text = "停止"
        '
        'frmproc_in
        '
        Me.ClientSize = New System.Drawing.Size(360, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lbproc)
        Me.Controls.Add(Me.btnstop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmproc_in"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "正在导入..."
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbproc As System.Windows.Forms.Label
    Friend WithEvents btnstop As System.Windows.Forms.Button
End Class
