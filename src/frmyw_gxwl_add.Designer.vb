<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_gxwl_add
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbgx = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbcpinfo = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbbhgsl = New System.Windows.Forms.Label()
        Me.TxtCpbh = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbhgsl = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Lbgh = New System.Windows.Forms.Label()
        Me.txthgsl = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbJsr = New lanrinia.comboboxYG()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_gxcpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtnLook_scrwd = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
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
        Me.Panel3.Location = New System.Drawing.Point(245, 152)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(292, 1)
        Me.Panel3.TabIndex = 854
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(42, 310)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 12)
        Me.Label12.TabIndex = 843
        Me.Label12.Text = "制单人:"
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(177, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "工序物料数量增加"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(629, 40)
        Me.Panel2.TabIndex = 0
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
        Me.DTPrq.Location = New System.Drawing.Point(96, 100)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(136, 21)
        Me.DTPrq.TabIndex = 0
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(53, 107)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 12)
        Me.Label29.TabIndex = 841
        Me.Label29.Text = "日期:"
        '
        'cmbgx
        '
        Me.cmbgx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgx.FormattingEnabled = True
        Me.cmbgx.Location = New System.Drawing.Point(96, 134)
        Me.cmbgx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbgx.Name = "cmbgx"
        Me.cmbgx.Size = New System.Drawing.Size(136, 20)
        Me.cmbgx.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 141)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 836
        Me.Label2.Text = "工序名称:"
        '
        'lbcpinfo
        '
        Me.lbcpinfo.AutoSize = True
        Me.lbcpinfo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbcpinfo.Location = New System.Drawing.Point(96, 193)
        Me.lbcpinfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbcpinfo.Name = "lbcpinfo"
        Me.lbcpinfo.Size = New System.Drawing.Size(26, 12)
        Me.lbcpinfo.TabIndex = 833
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
        Me.Pan_btn.Size = New System.Drawing.Size(633, 44)
        Me.Pan_btn.TabIndex = 834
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
        Me.Panel1.Size = New System.Drawing.Size(633, 35)
        Me.Panel1.TabIndex = 835
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(415, 14)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 12)
        Me.Label8.TabIndex = 851
        Me.Label8.Text = "不合格数量:"
        Me.Label8.Visible = False
        '
        'lbbhgsl
        '
        Me.lbbhgsl.AutoSize = True
        Me.lbbhgsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbbhgsl.Location = New System.Drawing.Point(491, 14)
        Me.lbbhgsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbbhgsl.Name = "lbbhgsl"
        Me.lbbhgsl.Size = New System.Drawing.Size(54, 12)
        Me.lbbhgsl.TabIndex = 853
        Me.lbbhgsl.Text = "1234.56"
        Me.lbbhgsl.Visible = False
        '
        'TxtCpbh
        '
        Me.TxtCpbh.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCpbh.Location = New System.Drawing.Point(96, 168)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.TxtCpbh.ReadOnly = True
        Me.TxtCpbh.Size = New System.Drawing.Size(136, 21)
        Me.TxtCpbh.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 174)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 831
        Me.Label1.Text = "产品编号:"
        '
        'lbhgsl
        '
        Me.lbhgsl.AutoSize = True
        Me.lbhgsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhgsl.Location = New System.Drawing.Point(308, 138)
        Me.lbhgsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbhgsl.Name = "lbhgsl"
        Me.lbhgsl.Size = New System.Drawing.Size(54, 12)
        Me.lbhgsl.TabIndex = 852
        Me.lbhgsl.Text = "1256.26"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(243, 138)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 850
        Me.Label3.Text = "合格数量:"
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(96, 310)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 844
        Me.Lbgh.Text = "0.00"
        '
        'txthgsl
        '
        Me.txthgsl.Location = New System.Drawing.Point(96, 213)
        Me.txthgsl.Margin = New System.Windows.Forms.Padding(2)
        Me.txthgsl.Name = "txthgsl"
        Me.txthgsl.Size = New System.Drawing.Size(136, 21)
        Me.txthgsl.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 221)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 846
        Me.Label5.Text = "合格数量:"
        '
        'CmbJsr
        '
        Me.CmbJsr.FormattingEnabled = True
        Me.CmbJsr.Location = New System.Drawing.Point(96, 243)
        Me.CmbJsr.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbJsr.Name = "CmbJsr"
        Me.CmbJsr.Size = New System.Drawing.Size(136, 20)
        Me.CmbJsr.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(42, 249)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 845
        Me.Label6.Text = "经手人:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(96, 334)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(272, 20)
        Me.cmbdjbz.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(31, 340)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 842
        Me.Label11.Text = "单据备注:"
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(366, 167)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(28, 23)
        Me.BtnSelect_cpbh.TabIndex = 4
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_gxcpbh
        '
        Me.BtnSelect_gxcpbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_gxcpbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_gxcpbh.Location = New System.Drawing.Point(237, 167)
        Me.BtnSelect_gxcpbh.Name = "BtnSelect_gxcpbh"
        Me.BtnSelect_gxcpbh.Size = New System.Drawing.Size(121, 23)
        Me.BtnSelect_gxcpbh.TabIndex = 3
        Me.BtnSelect_gxcpbh.Text = "选择工序内物料"
        Me.BtnSelect_gxcpbh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect_gxcpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(237, 240)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_yggh.TabIndex = 8
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(314, 280)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(305, 12)
        Me.Label9.TabIndex = 757
        Me.Label9.Text = "在任务单窗口可以看到相关此任务的产品的车间在线状态"
        '
        'BtnLook_scrwd
        '
        Me.BtnLook_scrwd.AutoSize = True
        Me.BtnLook_scrwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_scrwd.Location = New System.Drawing.Point(272, 272)
        Me.BtnLook_scrwd.Name = "BtnLook_scrwd"
        Me.BtnLook_scrwd.Size = New System.Drawing.Size(39, 22)
        Me.BtnLook_scrwd.TabIndex = 11
        Me.BtnLook_scrwd.Text = "查看"
        Me.BtnLook_scrwd.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(236, 272)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_djbh.TabIndex = 10
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtscrwdh
        '
        Me.txtscrwdh.Location = New System.Drawing.Point(96, 272)
        Me.txtscrwdh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.txtscrwdh.Size = New System.Drawing.Size(136, 21)
        Me.txtscrwdh.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 12)
        Me.Label10.TabIndex = 753
        Me.Label10.Text = "生产任务单号:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 397)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(633, 80)
        Me.Panel4.TabIndex = 875
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(52, 47)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(341, 12)
        Me.Label15.TabIndex = 889
        Me.Label15.Text = "当前工序的物料的合格数量= 原合格数量 +【填写的合格数量】"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(15, 24)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(605, 12)
        Me.Label13.TabIndex = 887
        Me.Label13.Text = "作用：对一个工序里的物料增加数量。如：首次使用软件,为了与当前实际的工序物料数量相同,可以用此业务实现" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmyw_gxwl_add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 477)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.BtnLook_scrwd)
        Me.Controls.Add(Me.BtnSelect_yggh)
        Me.Controls.Add(Me.BtnSelect_djbh)
        Me.Controls.Add(Me.BtnSelect_gxcpbh)
        Me.Controls.Add(Me.txtscrwdh)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel3)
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
        Me.Controls.Add(Me.lbhgsl)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Lbgh)
        Me.Controls.Add(Me.txthgsl)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbJsr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbdjbz)
        Me.Controls.Add(Me.Label11)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_gxwl_add"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "工序物料数量增加"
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
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbcpinfo As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents TxtCpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbbhgsl As System.Windows.Forms.Label
    Friend WithEvents lbhgsl As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents txthgsl As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As lanrinia.comboboxYG
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_gxcpbh As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
