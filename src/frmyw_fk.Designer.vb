<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_fk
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lbysje_use2 = New System.Windows.Forms.Label()
        Me.txtjyqk = New System.Windows.Forms.TextBox()
        Me.lbysje_use1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txthjsk = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtdqqk = New System.Windows.Forms.TextBox()
        Me.txtxsqk = New System.Windows.Forms.TextBox()
        Me.txtysje = New System.Windows.Forms.TextBox()
        Me.txtfp_rq = New System.Windows.Forms.TextBox()
        Me.dtpfp_rq = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtfp_je = New System.Windows.Forms.TextBox()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.选取所有行ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消当前选中行的选取状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.反向选取所有行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.选中当前选中行置为选取状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消所有行的选取ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtgh = New System.Windows.Forms.TextBox()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip_sp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UC_ywdj_pic_list1 = New lanrinia.UC_ywdj_pic_list()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.cmbfp_lx = New System.Windows.Forms.ComboBox()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnFind_dj = New System.Windows.Forms.Button()
        Me.Btnlook = New System.Windows.Forms.Button()
        Me.btnyfkd = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbjsfs = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbdispic = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtPf_Djbh = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtfp_code = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.panjqdj = New System.Windows.Forms.Panel()
        Me.dtpjqdj_end = New System.Windows.Forms.DateTimePicker()
        Me.dtpjqdj_start = New System.Windows.Forms.DateTimePicker()
        Me.Uc_Gys1 = New lanrinia.Uc_Gys()
        Me.btndisp = New System.Windows.Forms.Button()
        Me.chkdisp_all = New System.Windows.Forms.CheckBox()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.chkuse_yfk = New System.Windows.Forms.CheckBox()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip_sp.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.panjqdj.SuspendLayout()
        Me.Panmain.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(5, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(376, 2)
        Me.Panel6.TabIndex = 725
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Location = New System.Drawing.Point(5, 50)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(376, 2)
        Me.Panel5.TabIndex = 724
        '
        'lbysje_use2
        '
        Me.lbysje_use2.AutoSize = True
        Me.lbysje_use2.Location = New System.Drawing.Point(9, 118)
        Me.lbysje_use2.Name = "lbysje_use2"
        Me.lbysje_use2.Size = New System.Drawing.Size(119, 12)
        Me.lbysje_use2.TabIndex = 723
        Me.lbysje_use2.Text = "【实际只付出:1000】"
        '
        'txtjyqk
        '
        Me.txtjyqk.BackColor = System.Drawing.SystemColors.Control
        Me.txtjyqk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtjyqk.Location = New System.Drawing.Point(92, 152)
        Me.txtjyqk.Name = "txtjyqk"
        Me.txtjyqk.ReadOnly = True
        Me.txtjyqk.Size = New System.Drawing.Size(63, 14)
        Me.txtjyqk.TabIndex = 720
        Me.txtjyqk.Text = "344"
        '
        'lbysje_use1
        '
        Me.lbysje_use1.AutoSize = True
        Me.lbysje_use1.Location = New System.Drawing.Point(10, 101)
        Me.lbysje_use1.Name = "lbysje_use1"
        Me.lbysje_use1.Size = New System.Drawing.Size(119, 12)
        Me.lbysje_use1.TabIndex = 721
        Me.lbysje_use1.Text = "【从预付款扣:1000】"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 152)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 12)
        Me.Label8.TabIndex = 719
        Me.Label8.Text = "结余欠款:"
        '
        'txthjsk
        '
        Me.txthjsk.BackColor = System.Drawing.SystemColors.Control
        Me.txthjsk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txthjsk.Location = New System.Drawing.Point(92, 79)
        Me.txthjsk.Name = "txthjsk"
        Me.txthjsk.ReadOnly = True
        Me.txthjsk.Size = New System.Drawing.Size(63, 14)
        Me.txthjsk.TabIndex = 716
        Me.txthjsk.Text = "344"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 715
        Me.Label5.Text = "本次付款:"
        '
        'txtdqqk
        '
        Me.txtdqqk.BackColor = System.Drawing.SystemColors.Control
        Me.txtdqqk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtdqqk.Location = New System.Drawing.Point(92, 58)
        Me.txtdqqk.Name = "txtdqqk"
        Me.txtdqqk.ReadOnly = True
        Me.txtdqqk.Size = New System.Drawing.Size(63, 14)
        Me.txtdqqk.TabIndex = 714
        Me.txtdqqk.Text = "344"
        '
        'txtxsqk
        '
        Me.txtxsqk.BackColor = System.Drawing.SystemColors.Control
        Me.txtxsqk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtxsqk.Location = New System.Drawing.Point(92, 5)
        Me.txtxsqk.Name = "txtxsqk"
        Me.txtxsqk.ReadOnly = True
        Me.txtxsqk.Size = New System.Drawing.Size(63, 14)
        Me.txtxsqk.TabIndex = 709
        Me.txtxsqk.Text = "344"
        '
        'txtysje
        '
        Me.txtysje.BackColor = System.Drawing.SystemColors.Control
        Me.txtysje.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtysje.Location = New System.Drawing.Point(92, 27)
        Me.txtysje.Name = "txtysje"
        Me.txtysje.ReadOnly = True
        Me.txtysje.Size = New System.Drawing.Size(63, 14)
        Me.txtysje.TabIndex = 712
        Me.txtysje.Text = "344"
        '
        'txtfp_rq
        '
        Me.txtfp_rq.Location = New System.Drawing.Point(83, 96)
        Me.txtfp_rq.Name = "txtfp_rq"
        Me.txtfp_rq.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_rq.TabIndex = 748
        '
        'dtpfp_rq
        '
        Me.dtpfp_rq.Location = New System.Drawing.Point(203, 96)
        Me.dtpfp_rq.Name = "dtpfp_rq"
        Me.dtpfp_rq.Size = New System.Drawing.Size(18, 21)
        Me.dtpfp_rq.TabIndex = 706
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 12)
        Me.Label1.TabIndex = 713
        Me.Label1.Text = "实际欠款:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 707
        Me.Label13.Text = "开票日期:"
        '
        'txtfp_je
        '
        Me.txtfp_je.Location = New System.Drawing.Point(83, 67)
        Me.txtfp_je.Name = "txtfp_je"
        Me.txtfp_je.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_je.TabIndex = 747
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(241, 6)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 711
        Me.Label2.Text = "已预付:"
        '
        '选取所有行ToolStripMenuItem1
        '
        Me.选取所有行ToolStripMenuItem1.Name = "选取所有行ToolStripMenuItem1"
        Me.选取所有行ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.选取所有行ToolStripMenuItem1.Text = "选取所有行"
        '
        '取消当前选中行的选取状态ToolStripMenuItem
        '
        Me.取消当前选中行的选取状态ToolStripMenuItem.Name = "取消当前选中行的选取状态ToolStripMenuItem"
        Me.取消当前选中行的选取状态ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.取消当前选中行的选取状态ToolStripMenuItem.Text = "取消当前选中行的【结款】状态"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(88, 70)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(247, 20)
        Me.cmbdjbz.TabIndex = 2
        '
        '反向选取所有行ToolStripMenuItem
        '
        Me.反向选取所有行ToolStripMenuItem.Name = "反向选取所有行ToolStripMenuItem"
        Me.反向选取所有行ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.反向选取所有行ToolStripMenuItem.Text = "反向选取所有行"
        '
        '选中当前选中行置为选取状态ToolStripMenuItem
        '
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Name = "选中当前选中行置为选取状态ToolStripMenuItem"
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Text = "将当前选中行置为【结款】状态"
        '
        '取消所有行的选取ToolStripMenuItem
        '
        Me.取消所有行的选取ToolStripMenuItem.Name = "取消所有行的选取ToolStripMenuItem"
        Me.取消所有行的选取ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.取消所有行的选取ToolStripMenuItem.Text = "取消所有行的选取"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtgh)
        Me.Panel2.Controls.Add(Me.Txtdjbh)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Location = New System.Drawing.Point(353, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(269, 52)
        Me.Panel2.TabIndex = 730
        '
        'txtgh
        '
        Me.txtgh.BackColor = System.Drawing.SystemColors.Control
        Me.txtgh.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtgh.Location = New System.Drawing.Point(93, 27)
        Me.txtgh.Name = "txtgh"
        Me.txtgh.ReadOnly = True
        Me.txtgh.Size = New System.Drawing.Size(75, 14)
        Me.txtgh.TabIndex = 681
        Me.txtgh.Text = "344"
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BackColor = System.Drawing.SystemColors.Control
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txtdjbh.Location = New System.Drawing.Point(93, 7)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.ReadOnly = True
        Me.Txtdjbh.Size = New System.Drawing.Size(75, 14)
        Me.Txtdjbh.TabIndex = 623
        Me.Txtdjbh.Text = "344"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(28, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 680
        Me.Label12.Text = "制单工号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(28, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 625
        Me.Label10.Text = "单据编号:"
        '
        'ContextMenuStrip_sp
        '
        Me.ContextMenuStrip_sp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.选中当前选中行置为选取状态ToolStripMenuItem, Me.取消当前选中行的选取状态ToolStripMenuItem, Me.ToolStripMenuItem5, Me.选取所有行ToolStripMenuItem1, Me.反向选取所有行ToolStripMenuItem, Me.取消所有行的选取ToolStripMenuItem})
        Me.ContextMenuStrip_sp.Name = "ContextMenuStrip_xsjr"
        Me.ContextMenuStrip_sp.Size = New System.Drawing.Size(245, 120)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(37, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 710
        Me.Label4.Text = "总欠款:"
        '
        'UC_ywdj_pic_list1
        '
        Me.UC_ywdj_pic_list1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UC_ywdj_pic_list1.Location = New System.Drawing.Point(0, 349)
        Me.UC_ywdj_pic_list1.Name = "UC_ywdj_pic_list1"
        Me.UC_ywdj_pic_list1.Size = New System.Drawing.Size(977, 38)
        Me.UC_ywdj_pic_list1.TabIndex = 888
        Me.UC_ywdj_pic_list1.Visible = False
        Me.UC_ywdj_pic_list1.Work_db_flag = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkuse_yfk)
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.lbysje_use2)
        Me.Panel3.Controls.Add(Me.txtjyqk)
        Me.Panel3.Controls.Add(Me.lbysje_use1)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.txthjsk)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtdqqk)
        Me.Panel3.Controls.Add(Me.txtysje)
        Me.Panel3.Controls.Add(Me.txtxsqk)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(353, 61)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(269, 192)
        Me.Panel3.TabIndex = 731
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(88, 10)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(145, 21)
        Me.DTPrq.TabIndex = 0
        '
        'cmbfp_lx
        '
        Me.cmbfp_lx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbfp_lx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbfp_lx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbfp_lx.FormattingEnabled = True
        Me.cmbfp_lx.Location = New System.Drawing.Point(83, 37)
        Me.cmbfp_lx.Name = "cmbfp_lx"
        Me.cmbfp_lx.Size = New System.Drawing.Size(145, 20)
        Me.cmbfp_lx.TabIndex = 744
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(541, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 6
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnHelp)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btnFind_dj)
        Me.Pan_btn.Controls.Add(Me.Btnlook)
        Me.Pan_btn.Controls.Add(Me.btnyfkd)
        Me.Pan_btn.Controls.Add(Me.BtnSave)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 46)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Pan_btn.Size = New System.Drawing.Size(977, 44)
        Me.Pan_btn.TabIndex = 886
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(482, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(59, 30)
        Me.BtnHelp.TabIndex = 8
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(414, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 4
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(327, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 3
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnFind_dj
        '
        Me.btnFind_dj.AutoSize = True
        Me.btnFind_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFind_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFind_dj.Location = New System.Drawing.Point(222, 5)
        Me.btnFind_dj.Name = "btnFind_dj"
        Me.btnFind_dj.Size = New System.Drawing.Size(105, 30)
        Me.btnFind_dj.TabIndex = 2
        Me.btnFind_dj.Text = "F5 查找付款记录"
        Me.btnFind_dj.UseVisualStyleBackColor = True
        '
        'Btnlook
        '
        Me.Btnlook.AutoSize = True
        Me.Btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnlook.Location = New System.Drawing.Point(147, 5)
        Me.Btnlook.Name = "Btnlook"
        Me.Btnlook.Size = New System.Drawing.Size(75, 30)
        Me.Btnlook.TabIndex = 1
        Me.Btnlook.Text = "&L 查看单据"
        Me.Btnlook.UseVisualStyleBackColor = True
        '
        'btnyfkd
        '
        Me.btnyfkd.AutoSize = True
        Me.btnyfkd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnyfkd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnyfkd.Location = New System.Drawing.Point(72, 5)
        Me.btnyfkd.Name = "btnyfkd"
        Me.btnyfkd.Size = New System.Drawing.Size(75, 30)
        Me.btnyfkd.TabIndex = 7
        Me.btnyfkd.Text = "&K 预付款"
        Me.btnyfkd.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(4, 5)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(68, 30)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 729
        Me.Label3.Text = "单据编号:"
        '
        'cmbjsfs
        '
        Me.cmbjsfs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbjsfs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbjsfs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbjsfs.FormattingEnabled = True
        Me.cmbjsfs.Location = New System.Drawing.Point(88, 40)
        Me.cmbjsfs.Name = "cmbjsfs"
        Me.cmbjsfs.Size = New System.Drawing.Size(145, 20)
        Me.cmbjsfs.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(26, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 666
        Me.Label11.Text = "单据备注:"
        '
        'lbdispic
        '
        Me.lbdispic.AutoSize = True
        Me.lbdispic.Location = New System.Drawing.Point(81, 148)
        Me.lbdispic.Name = "lbdispic"
        Me.lbdispic.Size = New System.Drawing.Size(119, 12)
        Me.lbdispic.TabIndex = 741
        Me.lbdispic.TabStop = True
        Me.lbdispic.Text = "点击添加单据图片 ▼"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(26, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 12)
        Me.Label17.TabIndex = 705
        Me.Label17.Text = "结算方式:"
        '
        'TxtPf_Djbh
        '
        Me.TxtPf_Djbh.Location = New System.Drawing.Point(76, 43)
        Me.TxtPf_Djbh.Name = "TxtPf_Djbh"
        Me.TxtPf_Djbh.Size = New System.Drawing.Size(114, 21)
        Me.TxtPf_Djbh.TabIndex = 1
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.cmbdjbz)
        Me.Panel7.Controls.Add(Me.DTPrq)
        Me.Panel7.Controls.Add(Me.cmbjsfs)
        Me.Panel7.Controls.Add(Me.Label29)
        Me.Panel7.Controls.Add(Me.Label11)
        Me.Panel7.Controls.Add(Me.Label17)
        Me.Panel7.Location = New System.Drawing.Point(6, 156)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(345, 97)
        Me.Panel7.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(26, 17)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 652
        Me.Label29.Text = "付款日期:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 746
        Me.Label6.Text = "发票金额:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 745
        Me.Label9.Text = "发票类型:"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.txtfp_rq)
        Me.Panel8.Controls.Add(Me.lbdispic)
        Me.Panel8.Controls.Add(Me.dtpfp_rq)
        Me.Panel8.Controls.Add(Me.Label13)
        Me.Panel8.Controls.Add(Me.txtfp_je)
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Controls.Add(Me.cmbfp_lx)
        Me.Panel8.Controls.Add(Me.Label9)
        Me.Panel8.Controls.Add(Me.txtfp_code)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Location = New System.Drawing.Point(624, 7)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(247, 246)
        Me.Panel8.TabIndex = 731
        '
        'txtfp_code
        '
        Me.txtfp_code.Location = New System.Drawing.Point(83, 7)
        Me.txtfp_code.Name = "txtfp_code"
        Me.txtfp_code.Size = New System.Drawing.Size(114, 21)
        Me.txtfp_code.TabIndex = 743
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 625
        Me.Label7.Text = "发票票号:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 90)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(977, 259)
        Me.Panel1.TabIndex = 884
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.panjqdj)
        Me.Panel4.Controls.Add(Me.Uc_Gys1)
        Me.Panel4.Controls.Add(Me.TxtPf_Djbh)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.btndisp)
        Me.Panel4.Controls.Add(Me.chkdisp_all)
        Me.Panel4.Location = New System.Drawing.Point(6, 7)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(345, 146)
        Me.Panel4.TabIndex = 0
        '
        'panjqdj
        '
        Me.panjqdj.Controls.Add(Me.dtpjqdj_end)
        Me.panjqdj.Controls.Add(Me.dtpjqdj_start)
        Me.panjqdj.Location = New System.Drawing.Point(82, 89)
        Me.panjqdj.Name = "panjqdj"
        Me.panjqdj.Size = New System.Drawing.Size(163, 51)
        Me.panjqdj.TabIndex = 745
        '
        'dtpjqdj_end
        '
        Me.dtpjqdj_end.Location = New System.Drawing.Point(16, 27)
        Me.dtpjqdj_end.Name = "dtpjqdj_end"
        Me.dtpjqdj_end.Size = New System.Drawing.Size(124, 21)
        Me.dtpjqdj_end.TabIndex = 744
        '
        'dtpjqdj_start
        '
        Me.dtpjqdj_start.Location = New System.Drawing.Point(16, 4)
        Me.dtpjqdj_start.Name = "dtpjqdj_start"
        Me.dtpjqdj_start.Size = New System.Drawing.Size(124, 21)
        Me.dtpjqdj_start.TabIndex = 743
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(20, 12)
        Me.Uc_Gys1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(302, 26)
        Me.Uc_Gys1.TabIndex = 742
        '
        'btndisp
        '
        Me.btndisp.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndisp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndisp.Location = New System.Drawing.Point(272, 98)
        Me.btndisp.Name = "btndisp"
        Me.btndisp.Size = New System.Drawing.Size(68, 43)
        Me.btndisp.TabIndex = 3
        Me.btndisp.Text = "列出单据"
        Me.btndisp.UseVisualStyleBackColor = True
        '
        'chkdisp_all
        '
        Me.chkdisp_all.AutoSize = True
        Me.chkdisp_all.Location = New System.Drawing.Point(80, 72)
        Me.chkdisp_all.Name = "chkdisp_all"
        Me.chkdisp_all.Size = New System.Drawing.Size(120, 16)
        Me.chkdisp_all.TabIndex = 2
        Me.chkdisp_all.Text = "包含已结清的单据"
        Me.chkdisp_all.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.ForeColor = System.Drawing.Color.Black
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(51, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "付款"
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.Label14)
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(977, 46)
        Me.Panmain.TabIndex = 887
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(81, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(479, 12)
        Me.Label14.TabIndex = 731
        Me.Label14.Text = "选择单据中产品明细进行结清 ， 如果不按产品明细结款,可以使用【预付款】的方式操作"
        '
        'DGV
        '
        Me.DGV.AllowDrop = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV.Location = New System.Drawing.Point(0, 387)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(977, 272)
        Me.DGV.TabIndex = 885
        '
        'chkuse_yfk
        '
        Me.chkuse_yfk.AutoSize = True
        Me.chkuse_yfk.Checked = True
        Me.chkuse_yfk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkuse_yfk.Location = New System.Drawing.Point(155, 25)
        Me.chkuse_yfk.Name = "chkuse_yfk"
        Me.chkuse_yfk.Size = New System.Drawing.Size(108, 16)
        Me.chkuse_yfk.TabIndex = 727
        Me.chkuse_yfk.Text = "优先扣除预付款"
        Me.chkuse_yfk.UseVisualStyleBackColor = True
        '
        'frmyw_fk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(977, 659)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.UC_ywdj_pic_list1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.Name = "frmyw_fk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "付款"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip_sp.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.panjqdj.ResumeLayout(False)
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lbysje_use2 As System.Windows.Forms.Label
    Friend WithEvents txtjyqk As System.Windows.Forms.TextBox
    Friend WithEvents lbysje_use1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txthjsk As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtdqqk As System.Windows.Forms.TextBox
    Friend WithEvents txtxsqk As System.Windows.Forms.TextBox
    Friend WithEvents txtysje As System.Windows.Forms.TextBox
    Friend WithEvents txtfp_rq As System.Windows.Forms.TextBox
    Friend WithEvents dtpfp_rq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtfp_je As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 选取所有行ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消当前选中行的选取状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents 反向选取所有行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 选中当前选中行置为选取状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消所有行的选取ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtgh As System.Windows.Forms.TextBox
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip_sp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UC_ywdj_pic_list1 As lanrinia.UC_ywdj_pic_list
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbfp_lx As System.Windows.Forms.ComboBox
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btnFind_dj As System.Windows.Forms.Button
    Friend WithEvents Btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbjsfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbdispic As System.Windows.Forms.LinkLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtPf_Djbh As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txtfp_code As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents btndisp As System.Windows.Forms.Button
    Friend WithEvents chkdisp_all As System.Windows.Forms.CheckBox
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents panjqdj As System.Windows.Forms.Panel
    Friend WithEvents dtpjqdj_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpjqdj_start As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnyfkd As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents chkuse_yfk As System.Windows.Forms.CheckBox
End Class
