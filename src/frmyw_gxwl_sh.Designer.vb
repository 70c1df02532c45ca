<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_gxwl_sh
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_gxwl_sh))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbbhgsl = New System.Windows.Forms.Label()
        Me.lbhgsl = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Lbgh = New System.Windows.Forms.Label()
        Me.txtbhgsl = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbJsr = New lanrinia.comboboxYG()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbgx = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbcpinfo = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.TxtCpbh = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_gxcpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtnLook_scrwd = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(248, 150)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(292, 1)
        Me.Panel3.TabIndex = 802
        '
        'lbbhgsl
        '
        Me.lbbhgsl.AutoSize = True
        Me.lbbhgsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbbhgsl.Location = New System.Drawing.Point(512, 15)
        Me.lbbhgsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbbhgsl.Name = "lbbhgsl"
        Me.lbbhgsl.Size = New System.Drawing.Size(54, 12)
        Me.lbbhgsl.TabIndex = 799
        Me.lbbhgsl.Text = "1234.56"
        Me.lbbhgsl.Visible = False
        '
        'lbhgsl
        '
        Me.lbhgsl.AutoSize = True
        Me.lbhgsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhgsl.Location = New System.Drawing.Point(310, 136)
        Me.lbhgsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbhgsl.Name = "lbhgsl"
        Me.lbhgsl.Size = New System.Drawing.Size(54, 12)
        Me.lbhgsl.TabIndex = 798
        Me.lbhgsl.Text = "1256.26"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(436, 15)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 12)
        Me.Label8.TabIndex = 795
        Me.Label8.Text = "不合格数量:"
        Me.Label8.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(245, 136)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 794
        Me.Label3.Text = "合格数量:"
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(98, 319)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 788
        Me.Lbgh.Text = "0.00"
        '
        'txtbhgsl
        '
        Me.txtbhgsl.Location = New System.Drawing.Point(98, 217)
        Me.txtbhgsl.Margin = New System.Windows.Forms.Padding(2)
        Me.txtbhgsl.Name = "txtbhgsl"
        Me.txtbhgsl.Size = New System.Drawing.Size(136, 21)
        Me.txtbhgsl.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 225)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 12)
        Me.Label7.TabIndex = 792
        Me.Label7.Text = "不合格数量:"
        '
        'CmbJsr
        '
        Me.CmbJsr.FormattingEnabled = True
        Me.CmbJsr.Location = New System.Drawing.Point(98, 249)
        Me.CmbJsr.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbJsr.Name = "CmbJsr"
        Me.CmbJsr.Size = New System.Drawing.Size(136, 20)
        Me.CmbJsr.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(44, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 789
        Me.Label6.Text = "经手人:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(98, 346)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(272, 20)
        Me.cmbdjbz.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 350)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 786
        Me.Label11.Text = "单据备注:"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(79, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 30)
        Me.Btnclose.TabIndex = 1
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(44, 319)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 12)
        Me.Label12.TabIndex = 787
        Me.Label12.Text = "制单人:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(634, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(4, 5)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 30)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(98, 100)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(136, 21)
        Me.DTPrq.TabIndex = 0
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(56, 107)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 12)
        Me.Label29.TabIndex = 785
        Me.Label29.Text = "日期:"
        '
        'cmbgx
        '
        Me.cmbgx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgx.FormattingEnabled = True
        Me.cmbgx.Location = New System.Drawing.Point(98, 133)
        Me.cmbgx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbgx.Name = "cmbgx"
        Me.cmbgx.Size = New System.Drawing.Size(136, 20)
        Me.cmbgx.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 139)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 778
        Me.Label2.Text = "工序名称:"
        '
        'lbcpinfo
        '
        Me.lbcpinfo.AutoSize = True
        Me.lbcpinfo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbcpinfo.Location = New System.Drawing.Point(98, 191)
        Me.lbcpinfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbcpinfo.Name = "lbcpinfo"
        Me.lbcpinfo.Size = New System.Drawing.Size(26, 12)
        Me.lbcpinfo.TabIndex = 775
        Me.lbcpinfo.Text = "000"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(638, 44)
        Me.Pan_btn.TabIndex = 776
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lbbhgsl)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(638, 35)
        Me.Panel1.TabIndex = 777
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(135, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "工序物料损耗"
        '
        'TxtCpbh
        '
        Me.TxtCpbh.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCpbh.Location = New System.Drawing.Point(98, 166)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.TxtCpbh.ReadOnly = True
        Me.TxtCpbh.Size = New System.Drawing.Size(136, 21)
        Me.TxtCpbh.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 173)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 773
        Me.Label1.Text = "产品编号:"
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Image = Global.lanrinia.My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(363, 165)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(27, 23)
        Me.BtnSelect_cpbh.TabIndex = 4
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_gxcpbh
        '
        Me.BtnSelect_gxcpbh.Image = Global.lanrinia.My.Resources.Resources.放大镜
        Me.BtnSelect_gxcpbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_gxcpbh.Location = New System.Drawing.Point(238, 165)
        Me.BtnSelect_gxcpbh.Name = "BtnSelect_gxcpbh"
        Me.BtnSelect_gxcpbh.Size = New System.Drawing.Size(119, 23)
        Me.BtnSelect_gxcpbh.TabIndex = 3
        Me.BtnSelect_gxcpbh.Text = "选择工序内物料"
        Me.BtnSelect_gxcpbh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect_gxcpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = Global.lanrinia.My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(239, 248)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_yggh.TabIndex = 8
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(320, 285)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(305, 12)
        Me.Label9.TabIndex = 864
        Me.Label9.Text = "在任务单窗口可以看到相关此任务的产品的车间在线状态"
        '
        'BtnLook_scrwd
        '
        Me.BtnLook_scrwd.AutoSize = True
        Me.BtnLook_scrwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_scrwd.Location = New System.Drawing.Point(275, 280)
        Me.BtnLook_scrwd.Name = "BtnLook_scrwd"
        Me.BtnLook_scrwd.Size = New System.Drawing.Size(39, 22)
        Me.BtnLook_scrwd.TabIndex = 11
        Me.BtnLook_scrwd.Text = "查看"
        Me.BtnLook_scrwd.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Image = Global.lanrinia.My.Resources.Resources.放大镜
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(239, 280)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_djbh.TabIndex = 10
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtscrwdh
        '
        Me.txtscrwdh.Location = New System.Drawing.Point(98, 280)
        Me.txtscrwdh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.txtscrwdh.Size = New System.Drawing.Size(136, 21)
        Me.txtscrwdh.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 288)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 12)
        Me.Label10.TabIndex = 863
        Me.Label10.Text = "生产任务单号:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 391)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(638, 98)
        Me.Panel4.TabIndex = 876
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(52, 70)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(287, 12)
        Me.Label16.TabIndex = 890
        Me.Label16.Text = "填写的【不合格数量】 ：可以查询损耗和计算损耗率"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(52, 47)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(299, 12)
        Me.Label15.TabIndex = 889
        Me.Label15.Text = "物料的合格数量 = 原合格数量 -【填写的不合格数量】"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(15, 24)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(233, 12)
        Me.Label13.TabIndex = 887
        Me.Label13.Text = "作用：对一个工序里的物料的数量进行报损"
        '
        'frmyw_gxwl_sh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 489)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.BtnLook_scrwd)
        Me.Controls.Add(Me.BtnSelect_djbh)
        Me.Controls.Add(Me.txtscrwdh)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.BtnSelect_yggh)
        Me.Controls.Add(Me.BtnSelect_gxcpbh)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lbhgsl)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Lbgh)
        Me.Controls.Add(Me.txtbhgsl)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CmbJsr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbdjbz)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.DTPrq)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.cmbgx)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbcpinfo)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BtnSelect_cpbh)
        Me.Controls.Add(Me.TxtCpbh)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_gxwl_sh"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "工序物料损耗"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbbhgsl As System.Windows.Forms.Label
    Friend WithEvents lbhgsl As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents txtbhgsl As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As lanrinia.comboboxYG
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbcpinfo As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents TxtCpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_gxcpbh As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
