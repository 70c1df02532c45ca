<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminput_dk_flag_and_FP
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
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.cmbdk_flag = New System.Windows.Forms.ComboBox()
        Me.Pandk = New System.Windows.Forms.Panel()
        Me.panDK_no = New System.Windows.Forms.Panel()
        Me.dtpdk_yjrq = New System.Windows.Forms.DateTimePicker()
        Me.txtDK_yjrq = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkkdfh_flag = New System.Windows.Forms.CheckBox()
        Me.panDK_yes = New System.Windows.Forms.Panel()
        Me.dtpskzq = New System.Windows.Forms.DateTimePicker()
        Me.txtskzq = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbfplx = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkkp_flag = New System.Windows.Forms.CheckBox()
        Me.Pandk.SuspendLayout()
        Me.panDK_no.SuspendLayout()
        Me.panDK_yes.SuspendLayout()
        Me.SuspendLayout()
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(232, 151)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(94, 42)
        Me.btncancel.TabIndex = 3
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(132, 151)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(94, 42)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'cmbdk_flag
        '
        Me.cmbdk_flag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdk_flag.FormattingEnabled = True
        Me.cmbdk_flag.Location = New System.Drawing.Point(60, 41)
        Me.cmbdk_flag.Name = "cmbdk_flag"
        Me.cmbdk_flag.Size = New System.Drawing.Size(85, 20)
        Me.cmbdk_flag.TabIndex = 921
        '
        'Pandk
        '
        Me.Pandk.Controls.Add(Me.panDK_no)
        Me.Pandk.Controls.Add(Me.panDK_yes)
        Me.Pandk.Location = New System.Drawing.Point(156, 34)
        Me.Pandk.Name = "Pandk"
        Me.Pandk.Size = New System.Drawing.Size(679, 30)
        Me.Pandk.TabIndex = 920
        '
        'panDK_no
        '
        Me.panDK_no.Controls.Add(Me.dtpdk_yjrq)
        Me.panDK_no.Controls.Add(Me.txtDK_yjrq)
        Me.panDK_no.Controls.Add(Me.Label5)
        Me.panDK_no.Controls.Add(Me.chkkdfh_flag)
        Me.panDK_no.Dock = System.Windows.Forms.DockStyle.Left
        Me.panDK_no.Location = New System.Drawing.Point(271, 0)
        Me.panDK_no.Name = "panDK_no"
        Me.panDK_no.Size = New System.Drawing.Size(360, 30)
        Me.panDK_no.TabIndex = 906
        '
        'dtpdk_yjrq
        '
        Me.dtpdk_yjrq.Location = New System.Drawing.Point(232, 5)
        Me.dtpdk_yjrq.Name = "dtpdk_yjrq"
        Me.dtpdk_yjrq.Size = New System.Drawing.Size(16, 21)
        Me.dtpdk_yjrq.TabIndex = 905
        '
        'txtDK_yjrq
        '
        Me.txtDK_yjrq.Location = New System.Drawing.Point(96, 5)
        Me.txtDK_yjrq.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDK_yjrq.Name = "txtDK_yjrq"
        Me.txtDK_yjrq.Size = New System.Drawing.Size(131, 21)
        Me.txtDK_yjrq.TabIndex = 899
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 898
        Me.Label5.Text = "预计到款日期:"
        '
        'chkkdfh_flag
        '
        Me.chkkdfh_flag.AutoSize = True
        Me.chkkdfh_flag.Location = New System.Drawing.Point(269, 9)
        Me.chkkdfh_flag.Name = "chkkdfh_flag"
        Me.chkkdfh_flag.Size = New System.Drawing.Size(72, 16)
        Me.chkkdfh_flag.TabIndex = 907
        Me.chkkdfh_flag.Text = "款到发货"
        Me.chkkdfh_flag.UseVisualStyleBackColor = True
        '
        'panDK_yes
        '
        Me.panDK_yes.Controls.Add(Me.dtpskzq)
        Me.panDK_yes.Controls.Add(Me.txtskzq)
        Me.panDK_yes.Controls.Add(Me.Label14)
        Me.panDK_yes.Dock = System.Windows.Forms.DockStyle.Left
        Me.panDK_yes.Location = New System.Drawing.Point(0, 0)
        Me.panDK_yes.Name = "panDK_yes"
        Me.panDK_yes.Size = New System.Drawing.Size(271, 30)
        Me.panDK_yes.TabIndex = 914
        '
        'dtpskzq
        '
        Me.dtpskzq.Location = New System.Drawing.Point(212, 5)
        Me.dtpskzq.Name = "dtpskzq"
        Me.dtpskzq.Size = New System.Drawing.Size(16, 21)
        Me.dtpskzq.TabIndex = 910
        '
        'txtskzq
        '
        Me.txtskzq.Location = New System.Drawing.Point(76, 5)
        Me.txtskzq.Margin = New System.Windows.Forms.Padding(2)
        Me.txtskzq.Name = "txtskzq"
        Me.txtskzq.Size = New System.Drawing.Size(131, 21)
        Me.txtskzq.TabIndex = 909
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 908
        Me.Label14.Text = "收款日期:"
        '
        'cmbfplx
        '
        Me.cmbfplx.FormattingEnabled = True
        Me.cmbfplx.Location = New System.Drawing.Point(232, 85)
        Me.cmbfplx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbfplx.Name = "cmbfplx"
        Me.cmbfplx.Size = New System.Drawing.Size(131, 20)
        Me.cmbfplx.TabIndex = 918
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(169, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 12)
        Me.Label16.TabIndex = 919
        Me.Label16.Text = "发票类型:"
        '
        'chkkp_flag
        '
        Me.chkkp_flag.AutoSize = True
        Me.chkkp_flag.Location = New System.Drawing.Point(60, 89)
        Me.chkkp_flag.Name = "chkkp_flag"
        Me.chkkp_flag.Size = New System.Drawing.Size(72, 16)
        Me.chkkp_flag.TabIndex = 917
        Me.chkkp_flag.Text = "需要开票"
        Me.chkkp_flag.UseVisualStyleBackColor = True
        '
        'frminput_dk_flag_and_FP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(543, 232)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbdk_flag)
        Me.Controls.Add(Me.Pandk)
        Me.Controls.Add(Me.cmbfplx)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.chkkp_flag)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frminput_dk_flag_and_FP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更改到款状态及开票信息"
        Me.Pandk.ResumeLayout(False)
        Me.panDK_no.ResumeLayout(False)
        Me.panDK_no.PerformLayout()
        Me.panDK_yes.ResumeLayout(False)
        Me.panDK_yes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents cmbdk_flag As System.Windows.Forms.ComboBox
    Friend WithEvents Pandk As System.Windows.Forms.Panel
    Friend WithEvents panDK_no As System.Windows.Forms.Panel
    Friend WithEvents dtpdk_yjrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDK_yjrq As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkkdfh_flag As System.Windows.Forms.CheckBox
    Friend WithEvents panDK_yes As System.Windows.Forms.Panel
    Friend WithEvents dtpskzq As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtskzq As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbfplx As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkkp_flag As System.Windows.Forms.CheckBox
End Class
