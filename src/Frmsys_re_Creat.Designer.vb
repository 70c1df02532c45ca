<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmsys_re_Creat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmsys_re_Creat))
        Me.Panmain = New System.Windows.Forms.Panel
        Me.LBmain = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.optkc_save = New System.Windows.Forms.RadioButton
        Me.optkc_cls = New System.Windows.Forms.RadioButton
        Me.optgysdj_cls = New System.Windows.Forms.RadioButton
        Me.optgysdj_save = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.optkhdj_cls = New System.Windows.Forms.RadioButton
        Me.optkhdj_save = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.optdjbh_cls = New System.Windows.Forms.RadioButton
        Me.optdjbh_save = New System.Windows.Forms.RadioButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnok = New System.Windows.Forms.Button
        Me.btnclose = New System.Windows.Forms.Button
        Me.Panmain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(525, 8)
        Me.Panmain.TabIndex = 726
        Me.Panmain.Visible = False
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.ForeColor = System.Drawing.Color.Black
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(93, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "系统重建"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(50, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(341, 12)
        Me.Label4.TabIndex = 710
        Me.Label4.Text = "系统重建需要较长时间，在此时段内请先暂停计算机的其它操作"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(50, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(281, 12)
        Me.Label12.TabIndex = 680
        Me.Label12.Text = "在系统重建期间请先把其它分机上运行着的软件退出"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(50, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 12)
        Me.Label6.TabIndex = 678
        Me.Label6.Text = "在做系统重建前请做好数据备份"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(11, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 15)
        Me.Label10.TabIndex = 625
        Me.Label10.Text = "注:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 34)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 12)
        Me.Label7.TabIndex = 731
        Me.Label7.Text = "基础数据资料会全部保留"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(50, 12)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(173, 12)
        Me.Label8.TabIndex = 732
        Me.Label8.Text = "系统重建将清除所有的业务单据"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 12)
        Me.Label1.TabIndex = 740
        Me.Label1.Text = "当前产品的库存:"
        '
        'optkc_save
        '
        Me.optkc_save.AutoSize = True
        Me.optkc_save.Checked = True
        Me.optkc_save.Location = New System.Drawing.Point(19, 7)
        Me.optkc_save.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optkc_save.Name = "optkc_save"
        Me.optkc_save.Size = New System.Drawing.Size(197, 16)
        Me.optkc_save.TabIndex = 0
        Me.optkc_save.TabStop = True
        Me.optkc_save.Text = "保留，作为期初库存，报损量清0"
        Me.optkc_save.UseVisualStyleBackColor = True
        '
        'optkc_cls
        '
        Me.optkc_cls.AutoSize = True
        Me.optkc_cls.Location = New System.Drawing.Point(217, 7)
        Me.optkc_cls.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optkc_cls.Name = "optkc_cls"
        Me.optkc_cls.Size = New System.Drawing.Size(65, 16)
        Me.optkc_cls.TabIndex = 1
        Me.optkc_cls.Text = "全部置0"
        Me.optkc_cls.UseVisualStyleBackColor = True
        '
        'optgysdj_cls
        '
        Me.optgysdj_cls.AutoSize = True
        Me.optgysdj_cls.Checked = True
        Me.optgysdj_cls.Location = New System.Drawing.Point(67, 6)
        Me.optgysdj_cls.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optgysdj_cls.Name = "optgysdj_cls"
        Me.optgysdj_cls.Size = New System.Drawing.Size(47, 16)
        Me.optgysdj_cls.TabIndex = 1
        Me.optgysdj_cls.TabStop = True
        Me.optgysdj_cls.Text = "清除"
        Me.optgysdj_cls.UseVisualStyleBackColor = True
        '
        'optgysdj_save
        '
        Me.optgysdj_save.AutoSize = True
        Me.optgysdj_save.Location = New System.Drawing.Point(3, 6)
        Me.optgysdj_save.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optgysdj_save.Name = "optgysdj_save"
        Me.optgysdj_save.Size = New System.Drawing.Size(47, 16)
        Me.optgysdj_save.TabIndex = 0
        Me.optgysdj_save.Text = "保留"
        Me.optgysdj_save.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 12)
        Me.Label2.TabIndex = 743
        Me.Label2.Text = "软件记忆的供应商采购单价:"
        '
        'optkhdj_cls
        '
        Me.optkhdj_cls.AutoSize = True
        Me.optkhdj_cls.Checked = True
        Me.optkhdj_cls.Location = New System.Drawing.Point(68, 7)
        Me.optkhdj_cls.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optkhdj_cls.Name = "optkhdj_cls"
        Me.optkhdj_cls.Size = New System.Drawing.Size(47, 16)
        Me.optkhdj_cls.TabIndex = 1
        Me.optkhdj_cls.TabStop = True
        Me.optkhdj_cls.Text = "清除"
        Me.optkhdj_cls.UseVisualStyleBackColor = True
        '
        'optkhdj_save
        '
        Me.optkhdj_save.AutoSize = True
        Me.optkhdj_save.Location = New System.Drawing.Point(4, 7)
        Me.optkhdj_save.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optkhdj_save.Name = "optkhdj_save"
        Me.optkhdj_save.Size = New System.Drawing.Size(47, 16)
        Me.optkhdj_save.TabIndex = 0
        Me.optkhdj_save.Text = "保留"
        Me.optkhdj_save.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 12)
        Me.Label3.TabIndex = 746
        Me.Label3.Text = "软件记忆的客户销售单价:"
        '
        'optdjbh_cls
        '
        Me.optdjbh_cls.AutoSize = True
        Me.optdjbh_cls.Checked = True
        Me.optdjbh_cls.Location = New System.Drawing.Point(74, 6)
        Me.optdjbh_cls.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optdjbh_cls.Name = "optdjbh_cls"
        Me.optdjbh_cls.Size = New System.Drawing.Size(65, 16)
        Me.optdjbh_cls.TabIndex = 1
        Me.optdjbh_cls.TabStop = True
        Me.optdjbh_cls.Text = "从1开始"
        Me.optdjbh_cls.UseVisualStyleBackColor = True
        '
        'optdjbh_save
        '
        Me.optdjbh_save.AutoSize = True
        Me.optdjbh_save.Location = New System.Drawing.Point(10, 6)
        Me.optdjbh_save.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optdjbh_save.Name = "optdjbh_save"
        Me.optdjbh_save.Size = New System.Drawing.Size(47, 16)
        Me.optdjbh_save.TabIndex = 0
        Me.optdjbh_save.Text = "保留"
        Me.optdjbh_save.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 12)
        Me.Label14.TabIndex = 759
        Me.Label14.Text = "业务单据的单据编号:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(16, 10)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(492, 122)
        Me.Panel1.TabIndex = 765
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(16, 134)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(492, 120)
        Me.Panel2.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.optdjbh_cls)
        Me.Panel10.Controls.Add(Me.optdjbh_save)
        Me.Panel10.Location = New System.Drawing.Point(188, 78)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(143, 25)
        Me.Panel10.TabIndex = 8
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.optkhdj_cls)
        Me.Panel6.Controls.Add(Me.optkhdj_save)
        Me.Panel6.Location = New System.Drawing.Point(194, 50)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(124, 27)
        Me.Panel6.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.optgysdj_cls)
        Me.Panel5.Controls.Add(Me.optgysdj_save)
        Me.Panel5.Location = New System.Drawing.Point(195, 27)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(124, 23)
        Me.Panel5.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optkc_cls)
        Me.Panel3.Controls.Add(Me.optkc_save)
        Me.Panel3.Location = New System.Drawing.Point(179, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(286, 26)
        Me.Panel3.TabIndex = 0
        '
        'btnok
        '
        Me.btnok.AutoSize = True
        Me.btnok.Location = New System.Drawing.Point(348, 259)
        Me.btnok.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(80, 30)
        Me.btnok.TabIndex = 1
        Me.btnok.Text = "&Y 开始重建"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.AutoSize = True
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Location = New System.Drawing.Point(433, 259)
        Me.btnclose.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 30)
        Me.btnclose.TabIndex = 2
        Me.btnclose.Text = "&X 关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'Frmsys_re_Creat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(525, 301)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panmain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frmsys_re_Creat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "系统重建"
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optkc_save As System.Windows.Forms.RadioButton
    Friend WithEvents optkc_cls As System.Windows.Forms.RadioButton
    Friend WithEvents optgysdj_cls As System.Windows.Forms.RadioButton
    Friend WithEvents optgysdj_save As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optkhdj_cls As System.Windows.Forms.RadioButton
    Friend WithEvents optkhdj_save As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optdjbh_cls As System.Windows.Forms.RadioButton
    Friend WithEvents optdjbh_save As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
