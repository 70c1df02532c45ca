<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmselect_cmb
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
        Me.lbmc = New System.Windows.Forms.Label()
        Me.cmbmc = New System.Windows.Forms.ComboBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbmc
        '
        Me.lbmc.Location = New System.Drawing.Point(15, 22)
        Me.lbmc.Name = "lbmc"
        Me.lbmc.Size = New System.Drawing.Size(90, 20)
        Me.lbmc.TabIndex = 0
        Me.lbmc.Text = "名称:"
        '
        'cmbmc
        '
        Me.cmbmc.Location = New System.Drawing.Point(110, 18)
        Me.cmbmc.Name = "cmbmc"
        Me.cmbmc.Size = New System.Drawing.Size(200, 20)
        Me.cmbmc.TabIndex = 1
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(130, 65)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 2
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(225, 65)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 3
        Me.Btnclose.Text = "取消"
        '
        'frmselect_cmb
        '
        Me.ClientSize = New System.Drawing.Size(330, 110)
        Me.Controls.Add(Me.lbmc)
        Me.Controls.Add(Me.cmbmc)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frmselect_cmb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbmc As System.Windows.Forms.Label
    Friend WithEvents cmbmc As System.Windows.Forms.ComboBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
