<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoc_gysjg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoc_gysjg))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Btnsave = New System.Windows.Forms.Button()
        Me.Txtdj = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbBz = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Uc_Gys1 = New lanrinia.Uc_Gys()
        Me.txtsuili = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(337, 35)
        Me.Panel1.TabIndex = 54
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "供应商进货价格"
        '
        'Btnclose
        '
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Location = New System.Drawing.Point(149, 188)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(70, 30)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Btnsave
        '
        Me.Btnsave.Location = New System.Drawing.Point(73, 188)
        Me.Btnsave.Name = "Btnsave"
        Me.Btnsave.Size = New System.Drawing.Size(70, 30)
        Me.Btnsave.TabIndex = 4
        Me.Btnsave.Text = "&A 增加"
        Me.Btnsave.UseVisualStyleBackColor = True
        '
        'Txtdj
        '
        Me.Txtdj.Location = New System.Drawing.Point(89, 90)
        Me.Txtdj.Name = "Txtdj"
        Me.Txtdj.Size = New System.Drawing.Size(71, 21)
        Me.Txtdj.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(166, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "元"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "进货价:"
        '
        'CmbBz
        '
        Me.CmbBz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbBz.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbBz.FormattingEnabled = True
        Me.CmbBz.Location = New System.Drawing.Point(89, 145)
        Me.CmbBz.Name = "CmbBz"
        Me.CmbBz.Size = New System.Drawing.Size(168, 20)
        Me.CmbBz.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "备注:"
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(33, 58)
        Me.Uc_Gys1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(277, 25)
        Me.Uc_Gys1.TabIndex = 0
        '
        'txtsuili
        '
        Me.txtsuili.Location = New System.Drawing.Point(89, 117)
        Me.txtsuili.Name = "txtsuili"
        Me.txtsuili.Size = New System.Drawing.Size(71, 21)
        Me.txtsuili.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(48, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "税率:"
        '
        'frmDoc_gysjg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(337, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtsuili)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Uc_Gys1)
        Me.Controls.Add(Me.CmbBz)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.Btnsave)
        Me.Controls.Add(Me.Txtdj)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDoc_gysjg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "供应商进货价格"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Btnsave As System.Windows.Forms.Button
    Friend WithEvents Txtdj As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbBz As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents txtsuili As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
