<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmabout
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
        Me.lbname = New System.Windows.Forms.Label()
        Me.lbver = New System.Windows.Forms.Label()
        Me.lbgsmc = New System.Windows.Forms.Label()
        Me.lbhttp = New System.Windows.Forms.LinkLabel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lbname.AutoSize = True
        Me.lbname.Font = New System.Drawing.Font("宋体", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lbname.Location = New System.Drawing.Point(30, 24)
        Me.lbname.Name = "lbname"
        Me.lbver.AutoSize = True
        Me.lbver.Location = New System.Drawing.Point(32, 64)
        Me.lbver.Name = "lbver"
        Me.lbgsmc.AutoSize = True
        Me.lbgsmc.Location = New System.Drawing.Point(32, 90)
        Me.lbgsmc.Name = "lbgsmc"
        Me.lbhttp.AutoSize = True
        Me.lbhttp.Location = New System.Drawing.Point(32, 116)
        Me.lbhttp.Name = "lbhttp"
        Me.Btnclose.Location = New System.Drawing.Point(250, 150)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(80, 28)
        Me.Btnclose.Text = "关闭"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 196)
        Me.Controls.Add(Me.lbname)
        Me.Controls.Add(Me.lbver)
        Me.Controls.Add(Me.lbgsmc)
        Me.Controls.Add(Me.lbhttp)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmabout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "关于系统"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbname As System.Windows.Forms.Label
    Friend WithEvents lbver As System.Windows.Forms.Label
    Friend WithEvents lbgsmc As System.Windows.Forms.Label
    Friend WithEvents lbhttp As System.Windows.Forms.LinkLabel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
