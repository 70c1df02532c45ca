<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminput_fpgl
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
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
        Me.txtskdh = New System.Windows.Forms.TextBox()
        Me.lbdjbhtitle = New System.Windows.Forms.Label()
        Me.cmbfp_lx = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtfp_code = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkDK_flag = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(89, 239)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(72, 34)
        Me.BtnOk.TabIndex = 6
        Me.BtnOk.Text = "&S 保 存"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Location = New System.Drawing.Point(167, 239)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(72, 34)
        Me.BtnClose.TabIndex = 7
        Me.BtnClose.Text = "&X 关闭"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(93, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "发票管理"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.LBmain)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(653, 46)
        Me.Panel5.TabIndex = 725
        '
        'txtfp_rq
        '
        Me.txtfp_rq.Location = New System.Drawing.Point(101, 185)
        Me.txtfp_rq.Name = "txtfp_rq"
        Me.txtfp_rq.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_rq.TabIndex = 4
        '
        'dtpfp_rq
        '
        Me.dtpfp_rq.Location = New System.Drawing.Point(221, 185)
        Me.dtpfp_rq.Name = "dtpfp_rq"
        Me.dtpfp_rq.Size = New System.Drawing.Size(18, 21)
        Me.dtpfp_rq.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(39, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 751
        Me.Label13.Text = "开票日期:"
        '
        'txtskdh
        '
        Me.txtskdh.Location = New System.Drawing.Point(103, 94)
        Me.txtskdh.Name = "txtskdh"
        Me.txtskdh.Size = New System.Drawing.Size(114, 21)
        Me.txtskdh.TabIndex = 1
        '
        'lbdjbhtitle
        '
        Me.lbdjbhtitle.AutoSize = True
        Me.lbdjbhtitle.Location = New System.Drawing.Point(39, 101)
        Me.lbdjbhtitle.Name = "lbdjbhtitle"
        Me.lbdjbhtitle.Size = New System.Drawing.Size(59, 12)
        Me.lbdjbhtitle.TabIndex = 755
        Me.lbdjbhtitle.Text = "收款单号:"
        '
        'cmbfp_lx
        '
        Me.cmbfp_lx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbfp_lx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbfp_lx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbfp_lx.FormattingEnabled = True
        Me.cmbfp_lx.Location = New System.Drawing.Point(103, 155)
        Me.cmbfp_lx.Name = "cmbfp_lx"
        Me.cmbfp_lx.Size = New System.Drawing.Size(145, 20)
        Me.cmbfp_lx.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 754
        Me.Label9.Text = "发票类型:"
        '
        'txtfp_code
        '
        Me.txtfp_code.Location = New System.Drawing.Point(103, 125)
        Me.txtfp_code.Name = "txtfp_code"
        Me.txtfp_code.Size = New System.Drawing.Size(145, 21)
        Me.txtfp_code.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 749
        Me.Label7.Text = "发票票号:"
        '
        'chkDK_flag
        '
        Me.chkDK_flag.AutoSize = True
        Me.chkDK_flag.Location = New System.Drawing.Point(103, 68)
        Me.chkDK_flag.Name = "chkDK_flag"
        Me.chkDK_flag.Size = New System.Drawing.Size(48, 16)
        Me.chkDK_flag.TabIndex = 0
        Me.chkDK_flag.Text = "结款"
        Me.chkDK_flag.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(503, 12)
        Me.Label1.TabIndex = 756
        Me.Label1.Text = "这个不能使用, 这个到款是与收款单挂勾的,改了就报表出错了(因为没有实际到款)  20190517"
        '
        'frminput_fpgl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(653, 299)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkDK_flag)
        Me.Controls.Add(Me.txtfp_rq)
        Me.Controls.Add(Me.dtpfp_rq)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtskdh)
        Me.Controls.Add(Me.lbdjbhtitle)
        Me.Controls.Add(Me.cmbfp_lx)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtfp_code)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.Panel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frminput_fpgl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "发票管理"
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
    Friend WithEvents txtskdh As System.Windows.Forms.TextBox
    Friend WithEvents lbdjbhtitle As System.Windows.Forms.Label
    Friend WithEvents cmbfp_lx As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtfp_code As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkDK_flag As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
