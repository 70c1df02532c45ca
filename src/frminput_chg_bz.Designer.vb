<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminput_chg_bz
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
        Me.lbdjbh = New System.Windows.Forms.Label()
        Me.lbbz = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbdjbh
        '
        Me.lbdjbh.Location = New System.Drawing.Point(15, 15)
        Me.lbdjbh.Name = "lbdjbh"
        Me.lbdjbh.Size = New System.Drawing.Size(390, 20)
        Me.lbdjbh.TabIndex = 0
        Me.lbdjbh.AutoEllipsis = True
        '
        'lbbz
        '
        Me.lbbz.Location = New System.Drawing.Point(15, 52)
        Me.lbbz.Name = "lbbz"
        Me.lbbz.Size = New System.Drawing.Size(60, 20)
        Me.lbbz.TabIndex = 1
        Me.lbbz.Text = "单据备注:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.Location = New System.Drawing.Point(80, 48)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(325, 20)
        Me.cmbdjbz.TabIndex = 2
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(225, 90)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 3
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(320, 90)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 4
        Me.Btnclose.Text = "取消"
        '
        'frminput_chg_bz
        '
        Me.ClientSize = New System.Drawing.Size(420, 130)
        Me.Controls.Add(Me.lbdjbh)
        Me.Controls.Add(Me.lbbz)
        Me.Controls.Add(Me.cmbdjbz)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frminput_chg_bz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更改单据备注"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbdjbh As System.Windows.Forms.Label
    Friend WithEvents lbbz As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
