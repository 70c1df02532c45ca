<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminput_chg_DjState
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
        Me.lbzt = New System.Windows.Forms.Label()
        Me.cmbdjzt = New System.Windows.Forms.ComboBox()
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
        'lbzt
        '
        Me.lbzt.Location = New System.Drawing.Point(15, 52)
        Me.lbzt.Name = "lbzt"
        Me.lbzt.Size = New System.Drawing.Size(60, 20)
        Me.lbzt.TabIndex = 1
        Me.lbzt.Text = "单据状态:"
        '
        'cmbdjzt
        '
        Me.cmbdjzt.Location = New System.Drawing.Point(80, 48)
        Me.cmbdjzt.Name = "cmbdjzt"
        Me.cmbdjzt.Size = New System.Drawing.Size(325, 20)
        Me.cmbdjzt.TabIndex = 2
        Me.cmbdjzt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        'frminput_chg_DjState
        '
        Me.ClientSize = New System.Drawing.Size(420, 130)
        Me.Controls.Add(Me.lbdjbh)
        Me.Controls.Add(Me.lbzt)
        Me.Controls.Add(Me.cmbdjzt)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frminput_chg_DjState"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更改单据状态"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbdjbh As System.Windows.Forms.Label
    Friend WithEvents lbzt As System.Windows.Forms.Label
    Friend WithEvents cmbdjzt As System.Windows.Forms.ComboBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
