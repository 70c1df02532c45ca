<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSet_SoftUpdate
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
        Me.lbcurver = New System.Windows.Forms.Label()
        Me.lbmsg = New System.Windows.Forms.Label()
        Me.BtnCheck = New System.Windows.Forms.Button()
        Me.BtnUpdate = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbcurver.AutoSize = True
        Me.lbcurver.Location = New System.Drawing.Point(24, 24)
        Me.lbcurver.Name = "lbcurver"
        Me.lbmsg.Location = New System.Drawing.Point(24, 54)
        Me.lbmsg.Name = "lbmsg"
        Me.lbmsg.Size = New System.Drawing.Size(380, 60)
        Me.BtnCheck.Location = New System.Drawing.Point(140, 124)
        Me.BtnCheck.Name = "BtnCheck"
        Me.BtnCheck.Size = New System.Drawing.Size(80, 28)
        Me.BtnCheck.Text = "检查更新"
        Me.BtnUpdate.Location = New System.Drawing.Point(230, 124)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(80, 28)
        Me.BtnUpdate.Text = "升级"
        Me.Btnclose.Location = New System.Drawing.Point(320, 124)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(80, 28)
        Me.Btnclose.Text = "关闭"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 170)
        Me.Controls.Add(Me.lbcurver)
        Me.Controls.Add(Me.lbmsg)
        Me.Controls.Add(Me.BtnCheck)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmSet_SoftUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "软件升级"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbcurver As System.Windows.Forms.Label
    Friend WithEvents lbmsg As System.Windows.Forms.Label
    Friend WithEvents BtnCheck As System.Windows.Forms.Button
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
