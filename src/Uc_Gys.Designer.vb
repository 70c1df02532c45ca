<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Uc_Gys
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbgys = New ComboboxBhMc()
        Me.BtnSelect = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbgys
        '
        Me.cmbgys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbgys.FormattingEnabled = True
        Me.cmbgys.Location = New System.Drawing.Point(0, 0)
        Me.cmbgys.Name = "cmbgys"
        Me.cmbgys.Size = New System.Drawing.Size(226, 20)
        Me.cmbgys.TabIndex = 0
        '
        'BtnSelect
        '
        Me.BtnSelect.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnSelect.Location = New System.Drawing.Point(226, 0)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(24, 24)
        Me.BtnSelect.TabIndex = 1
        Me.BtnSelect.TabStop = False
        Me.BtnSelect.Text = "…"
        Me.BtnSelect.UseVisualStyleBackColor = True
        '
        'Uc_Gys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmbgys)
        Me.Controls.Add(Me.BtnSelect)
        Me.Name = "Uc_Gys"
        Me.Size = New System.Drawing.Size(250, 24)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbgys As ComboboxBhMc
    Friend WithEvents BtnSelect As System.Windows.Forms.Button

End Class
