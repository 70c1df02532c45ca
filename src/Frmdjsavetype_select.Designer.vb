<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmdjsavetype_select
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmdjsavetype_select))
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.Btnzs = New System.Windows.Forms.Button()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnyd = New System.Windows.Forms.Button()
        Me.btnreadme = New System.Windows.Forms.Button()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Location = New System.Drawing.Point(56, 163)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(158, 42)
        Me.BtnClose.TabIndex = 2
        Me.BtnClose.Text = "&X 关闭"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'Btnzs
        '
        Me.Btnzs.Location = New System.Drawing.Point(56, 67)
        Me.Btnzs.Name = "Btnzs"
        Me.Btnzs.Size = New System.Drawing.Size(158, 42)
        Me.Btnzs.TabIndex = 0
        Me.Btnzs.Text = "&Y 保存为正式单"
        Me.Btnzs.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(209, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "选择单据保存的方式:"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.LBmain)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(271, 46)
        Me.Panel5.TabIndex = 675
        '
        'btnyd
        '
        Me.btnyd.Location = New System.Drawing.Point(56, 115)
        Me.btnyd.Name = "btnyd"
        Me.btnyd.Size = New System.Drawing.Size(158, 42)
        Me.btnyd.TabIndex = 1
        Me.btnyd.Text = "&N 保存为待审核单"
        Me.btnyd.UseVisualStyleBackColor = True
        '
        'btnreadme
        '
        Me.btnreadme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnreadme.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnreadme.Image = My.Resources.Resources.问号
        Me.btnreadme.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnreadme.Location = New System.Drawing.Point(1, 235)
        Me.btnreadme.Name = "btnreadme"
        Me.btnreadme.Size = New System.Drawing.Size(57, 22)
        Me.btnreadme.TabIndex = 3
        Me.btnreadme.Text = "  说明"
        Me.btnreadme.UseVisualStyleBackColor = True
        '
        'Frmdjsavetype_select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(271, 258)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnreadme)
        Me.Controls.Add(Me.btnyd)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.Btnzs)
        Me.Controls.Add(Me.Panel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frmdjsavetype_select"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择单据保存的方式:"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Btnzs As System.Windows.Forms.Button
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnyd As System.Windows.Forms.Button
    Friend WithEvents btnreadme As System.Windows.Forms.Button
End Class
