<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminput_chg_dj_cpmx_kpxx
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
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtfp_rq = New System.Windows.Forms.TextBox()
        Me.dtpfp_rq = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbfp_lx = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtfp_code = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtskdh = New System.Windows.Forms.TextBox()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(78, 210)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(72, 34)
        Me.BtnOk.TabIndex = 723
        Me.BtnOk.Text = "&S 保 存"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Location = New System.Drawing.Point(156, 210)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(72, 34)
        Me.BtnClose.TabIndex = 724
        Me.BtnClose.Text = "&X 关闭"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(198, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "修改产品的开票信息"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.LBmain)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(302, 46)
        Me.Panel5.TabIndex = 725
        '
        'txtfp_rq
        '
        Me.txtfp_rq.Location = New System.Drawing.Point(107, 147)
        Me.txtfp_rq.Name = "txtfp_rq"
        Me.txtfp_rq.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_rq.TabIndex = 757
        '
        'dtpfp_rq
        '
        Me.dtpfp_rq.Location = New System.Drawing.Point(227, 147)
        Me.dtpfp_rq.Name = "dtpfp_rq"
        Me.dtpfp_rq.Size = New System.Drawing.Size(18, 21)
        Me.dtpfp_rq.TabIndex = 750
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(45, 156)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 751
        Me.Label13.Text = "开票日期:"
        '
        'cmbfp_lx
        '
        Me.cmbfp_lx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbfp_lx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbfp_lx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbfp_lx.FormattingEnabled = True
        Me.cmbfp_lx.Location = New System.Drawing.Point(107, 114)
        Me.cmbfp_lx.Name = "cmbfp_lx"
        Me.cmbfp_lx.Size = New System.Drawing.Size(145, 20)
        Me.cmbfp_lx.TabIndex = 753
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(43, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 754
        Me.Label9.Text = "发票类型:"
        '
        'txtfp_code
        '
        Me.txtfp_code.Location = New System.Drawing.Point(107, 80)
        Me.txtfp_code.Name = "txtfp_code"
        Me.txtfp_code.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_code.TabIndex = 752
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(43, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 749
        Me.Label7.Text = "发票票号:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(302, 201)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 755
        Me.Label6.Text = "收\付款单号:"
        Me.Label6.Visible = False
        '
        'txtskdh
        '
        Me.txtskdh.Location = New System.Drawing.Point(384, 194)
        Me.txtskdh.Name = "txtskdh"
        Me.txtskdh.Size = New System.Drawing.Size(114, 21)
        Me.txtskdh.TabIndex = 756
        Me.txtskdh.Visible = False
        '
        'frminput_chg_dj_cpmx_kpxx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 282)
        Me.Controls.Add(Me.txtfp_rq)
        Me.Controls.Add(Me.dtpfp_rq)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtskdh)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbfp_lx)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtfp_code)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.Panel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frminput_chg_dj_cpmx_kpxx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "修改产品的开票信息"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtfp_rq As System.Windows.Forms.TextBox
    Friend WithEvents dtpfp_rq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbfp_lx As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtfp_code As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtskdh As System.Windows.Forms.TextBox
End Class
