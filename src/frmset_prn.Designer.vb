<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset_prn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmset_prn))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbprn_je_xsd = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.CHKPrn_Emp_Row = New System.Windows.Forms.CheckBox()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Btnok = New System.Windows.Forms.Button()
        Me.DGVtest = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbprn_dj_xsd = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbprn_zk_xsd = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGVtest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(744, 57)
        Me.Panel3.TabIndex = 44
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.Btnok)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(740, 53)
        Me.Panel2.TabIndex = 0
        '
        'cmbprn_je_xsd
        '
        Me.cmbprn_je_xsd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbprn_je_xsd.FormattingEnabled = True
        Me.cmbprn_je_xsd.Location = New System.Drawing.Point(198, 10)
        Me.cmbprn_je_xsd.Name = "cmbprn_je_xsd"
        Me.cmbprn_je_xsd.Size = New System.Drawing.Size(90, 20)
        Me.cmbprn_je_xsd.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(119, 16)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(71, 12)
        Me.Label27.TabIndex = 240
        Me.Label27.Text = "金额小数点:"
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(641, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(95, 43)
        Me.BtnHelp.TabIndex = 238
        Me.BtnHelp.Text = "&H 帮助视频"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'CHKPrn_Emp_Row
        '
        Me.CHKPrn_Emp_Row.AutoSize = True
        Me.CHKPrn_Emp_Row.Location = New System.Drawing.Point(14, 15)
        Me.CHKPrn_Emp_Row.Margin = New System.Windows.Forms.Padding(2)
        Me.CHKPrn_Emp_Row.Name = "CHKPrn_Emp_Row"
        Me.CHKPrn_Emp_Row.Size = New System.Drawing.Size(84, 16)
        Me.CHKPrn_Emp_Row.TabIndex = 0
        Me.CHKPrn_Emp_Row.Text = "打印空白行"
        Me.CHKPrn_Emp_Row.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(79, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 43)
        Me.Btnclose.TabIndex = 1
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Btnok
        '
        Me.Btnok.AutoSize = True
        Me.Btnok.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnok.Location = New System.Drawing.Point(4, 5)
        Me.Btnok.Name = "Btnok"
        Me.Btnok.Size = New System.Drawing.Size(75, 43)
        Me.Btnok.TabIndex = 0
        Me.Btnok.Text = "&S 保存"
        Me.Btnok.UseVisualStyleBackColor = True
        '
        'DGVtest
        '
        Me.DGVtest.AllowUserToAddRows = False
        Me.DGVtest.AllowUserToDeleteRows = False
        Me.DGVtest.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVtest.Location = New System.Drawing.Point(287, 11)
        Me.DGVtest.Margin = New System.Windows.Forms.Padding(2)
        Me.DGVtest.Name = "DGVtest"
        Me.DGVtest.RowTemplate.Height = 27
        Me.DGVtest.Size = New System.Drawing.Size(20, 23)
        Me.DGVtest.TabIndex = 242
        Me.DGVtest.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.DGVtest)
        Me.Panel5.Controls.Add(Me.LBmain)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(744, 50)
        Me.Panel5.TabIndex = 134
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(286, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(455, 12)
        Me.Label1.TabIndex = 243
        Me.Label1.Text = "注:自定义修改后的格式，建议保存为新的名称，然后选择使用新名称的打印格式文件"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(478, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(251, 12)
        Me.Label6.TabIndex = 198
        Me.Label6.Text = "注:打印格式文件只可以存放在软件安装路径下"
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBmain.Location = New System.Drawing.Point(10, 18)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(135, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "单据打印格式"
        '
        'DGV
        '
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Location = New System.Drawing.Point(0, 149)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(744, 459)
        Me.DGV.TabIndex = 243
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbprn_zk_xsd)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbprn_je_xsd)
        Me.Panel1.Controls.Add(Me.cmbprn_dj_xsd)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CHKPrn_Emp_Row)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 107)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Size = New System.Drawing.Size(744, 42)
        Me.Panel1.TabIndex = 244
        '
        'cmbprn_dj_xsd
        '
        Me.cmbprn_dj_xsd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbprn_dj_xsd.FormattingEnabled = True
        Me.cmbprn_dj_xsd.Location = New System.Drawing.Point(397, 10)
        Me.cmbprn_dj_xsd.Name = "cmbprn_dj_xsd"
        Me.cmbprn_dj_xsd.Size = New System.Drawing.Size(90, 20)
        Me.cmbprn_dj_xsd.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(318, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 12)
        Me.Label2.TabIndex = 240
        Me.Label2.Text = "单价小数点:"
        '
        'cmbprn_zk_xsd
        '
        Me.cmbprn_zk_xsd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbprn_zk_xsd.FormattingEnabled = True
        Me.cmbprn_zk_xsd.Location = New System.Drawing.Point(644, 10)
        Me.cmbprn_zk_xsd.Name = "cmbprn_zk_xsd"
        Me.cmbprn_zk_xsd.Size = New System.Drawing.Size(90, 20)
        Me.cmbprn_zk_xsd.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(519, 16)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 12)
        Me.Label3.TabIndex = 242
        Me.Label3.Text = "折扣、税率的小数点:"
        '
        'frmset_prn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(744, 608)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmset_prn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打印设置"
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGVtest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnok As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGVtest As System.Windows.Forms.DataGridView
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents CHKPrn_Emp_Row As System.Windows.Forms.CheckBox
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbprn_je_xsd As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbprn_zk_xsd As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbprn_dj_xsd As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
