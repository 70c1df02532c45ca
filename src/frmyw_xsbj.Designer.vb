Partial Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_xsbj))
        Me.panmenu = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbhjsqje = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbdispic = New System.Windows.Forms.LinkLabel()
        Me.Pansh = New System.Windows.Forms.Panel()
        Me.lbshr = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lbshrq = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panzf = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lbzfrq = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbzfr = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Uc_kh1 = New Uc_kh()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.lbhjzl = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbDj_State = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbhjje = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LBZF_state = New System.Windows.Forms.Label()
        Me.TxtDjbh = New System.Windows.Forms.TextBox()
        Me.LbSh_State = New System.Windows.Forms.Label()
        Me.CmbJsr = New comboboxYG()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Lbgh = New System.Windows.Forms.Label()
        Me.DTPyxrq = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LBhjsl = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnLook_History = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnoutpic = New System.Windows.Forms.Button()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.btnfind_dj = New System.Windows.Forms.Button()
        Me.BtnDj_Down = New System.Windows.Forms.Button()
        Me.BtnDj_Up = New System.Windows.Forms.Button()
        Me.BtnEdit = New System.Windows.Forms.Button()
        Me.btncreat_dj = New System.Windows.Forms.Button()
        Me.btnchg = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnRead_htfb = New System.Windows.Forms.Button()
        Me.cmbfzr = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cmbfkfs = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbjhfs = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtOther_ydsx = New System.Windows.Forms.RichTextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DGV = New lanrinia.DataGridViewYwDj()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看产品图片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.相同产品的数量合并为一行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pansend = New System.Windows.Forms.Panel()
        Me.Pansendstate = New System.Windows.Forms.Panel()
        Me.lbDj_Staterq = New System.Windows.Forms.Label()
        Me.lbrecrq = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Pansendywlx = New System.Windows.Forms.Panel()
        Me.cmbsendbz = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbsendywlx = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip_chg = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UC_ywdj_pic_list1 = New lanrinia.UC_ywdj_pic_list()
        Me.ContextMenuStrip_creat_dj = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.导出生成销售合同ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_richtextbox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.richtextbox_复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.richtextbox_剪切ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.richtextbox_粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbxs_type = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        Me.Pansh.SuspendLayout()
        Me.Panzf.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.Pansend.SuspendLayout()
        Me.Pansendstate.SuspendLayout()
        Me.Pansendywlx.SuspendLayout()
        Me.ContextMenuStrip_chg.SuspendLayout()
        Me.ContextMenuStrip_creat_dj.SuspendLayout()
        Me.ContextMenuStrip_richtextbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 35)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 519)
        Me.panmenu.TabIndex = 773
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(823, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 10
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmbxs_type)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.lbhjsqje)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.lbdispic)
        Me.Panel3.Controls.Add(Me.Pansh)
        Me.Panel3.Controls.Add(Me.Panzf)
        Me.Panel3.Controls.Add(Me.Uc_kh1)
        Me.Panel3.Controls.Add(Me.BtnSelect_yggh)
        Me.Panel3.Controls.Add(Me.lbhjzl)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.cmbDj_State)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lbhjje)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.LBZF_state)
        Me.Panel3.Controls.Add(Me.TxtDjbh)
        Me.Panel3.Controls.Add(Me.LbSh_State)
        Me.Panel3.Controls.Add(Me.CmbJsr)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Lbgh)
        Me.Panel3.Controls.Add(Me.DTPyxrq)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cmbdjbz)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.LBhjsl)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.DTPrq)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(8, 79)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(946, 152)
        Me.Panel3.TabIndex = 0
        '
        'lbhjsqje
        '
        Me.lbhjsqje.AutoSize = True
        Me.lbhjsqje.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhjsqje.Location = New System.Drawing.Point(589, 82)
        Me.lbhjsqje.Name = "lbhjsqje"
        Me.lbhjsqje.Size = New System.Drawing.Size(29, 12)
        Me.lbhjsqje.TabIndex = 897
        Me.lbhjsqje.Text = "0.00"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.Location = New System.Drawing.Point(512, 82)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 12)
        Me.Label21.TabIndex = 896
        Me.Label21.Text = "不含税金额:"
        '
        'lbdispic
        '
        Me.lbdispic.AutoSize = True
        Me.lbdispic.Location = New System.Drawing.Point(372, 102)
        Me.lbdispic.Name = "lbdispic"
        Me.lbdispic.Size = New System.Drawing.Size(119, 12)
        Me.lbdispic.TabIndex = 893
        Me.lbdispic.TabStop = True
        Me.lbdispic.Text = "点击添加单据图片 ▼"
        '
        'Pansh
        '
        Me.Pansh.Controls.Add(Me.lbshr)
        Me.Pansh.Controls.Add(Me.Label17)
        Me.Pansh.Controls.Add(Me.Panel6)
        Me.Pansh.Controls.Add(Me.lbshrq)
        Me.Pansh.Controls.Add(Me.Label18)
        Me.Pansh.Location = New System.Drawing.Point(728, 15)
        Me.Pansh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansh.Name = "Pansh"
        Me.Pansh.Size = New System.Drawing.Size(332, 22)
        Me.Pansh.TabIndex = 882
        Me.Pansh.Visible = False
        '
        'lbshr
        '
        Me.lbshr.AutoSize = True
        Me.lbshr.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbshr.Location = New System.Drawing.Point(207, 5)
        Me.lbshr.Name = "lbshr"
        Me.lbshr.Size = New System.Drawing.Size(75, 12)
        Me.lbshr.TabIndex = 878
        Me.lbshr.Text = "2017-10-26"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(156, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 12)
        Me.Label17.TabIndex = 877
        Me.Label17.Text = "操作人:"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(9, 19)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(304, 1)
        Me.Panel6.TabIndex = 876
        '
        'lbshrq
        '
        Me.lbshrq.AutoSize = True
        Me.lbshrq.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbshrq.Location = New System.Drawing.Point(68, 5)
        Me.lbshrq.Name = "lbshrq"
        Me.lbshrq.Size = New System.Drawing.Size(75, 12)
        Me.lbshrq.TabIndex = 873
        Me.lbshrq.Text = "2017-10-26"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(5, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 12)
        Me.Label18.TabIndex = 872
        Me.Label18.Text = "审核日期:"
        '
        'Panzf
        '
        Me.Panzf.Controls.Add(Me.Panel7)
        Me.Panzf.Controls.Add(Me.lbzfrq)
        Me.Panzf.Controls.Add(Me.Label19)
        Me.Panzf.Controls.Add(Me.lbzfr)
        Me.Panzf.Controls.Add(Me.Label20)
        Me.Panzf.Location = New System.Drawing.Point(728, 50)
        Me.Panzf.Margin = New System.Windows.Forms.Padding(2)
        Me.Panzf.Name = "Panzf"
        Me.Panzf.Size = New System.Drawing.Size(332, 22)
        Me.Panzf.TabIndex = 881
        Me.Panzf.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(9, 19)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(304, 1)
        Me.Panel7.TabIndex = 876
        '
        'lbzfrq
        '
        Me.lbzfrq.AutoSize = True
        Me.lbzfrq.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbzfrq.Location = New System.Drawing.Point(68, 5)
        Me.lbzfrq.Name = "lbzfrq"
        Me.lbzfrq.Size = New System.Drawing.Size(75, 12)
        Me.lbzfrq.TabIndex = 875
        Me.lbzfrq.Text = "2017-10-26"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(156, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(47, 12)
        Me.Label19.TabIndex = 874
        Me.Label19.Text = "操作人:"
        '
        'lbzfr
        '
        Me.lbzfr.AutoSize = True
        Me.lbzfr.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbzfr.Location = New System.Drawing.Point(207, 5)
        Me.lbzfr.Name = "lbzfr"
        Me.lbzfr.Size = New System.Drawing.Size(75, 12)
        Me.lbzfr.TabIndex = 873
        Me.lbzfr.Text = "2017-10-26"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 12)
        Me.Label20.TabIndex = 872
        Me.Label20.Text = "作废日期:"
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(36, 12)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(269, 26)
        Me.Uc_kh1.TabIndex = 0
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(478, 41)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(25, 19)
        Me.BtnSelect_yggh.TabIndex = 6
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'lbhjzl
        '
        Me.lbhjzl.AutoSize = True
        Me.lbhjzl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhjzl.Location = New System.Drawing.Point(589, 103)
        Me.lbhjzl.Name = "lbhjzl"
        Me.lbhjzl.Size = New System.Drawing.Size(29, 12)
        Me.lbhjzl.TabIndex = 769
        Me.lbhjzl.Text = "0.00"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(524, 103)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 12)
        Me.Label15.TabIndex = 768
        Me.Label15.Text = "重量合计:"
        '
        'cmbDj_State
        '
        Me.cmbDj_State.FormattingEnabled = True
        Me.cmbDj_State.Location = New System.Drawing.Point(374, 69)
        Me.cmbDj_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbDj_State.Name = "cmbDj_State"
        Me.cmbDj_State.Size = New System.Drawing.Size(131, 20)
        Me.cmbDj_State.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(310, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 767
        Me.Label3.Text = "单据状态:"
        '
        'lbhjje
        '
        Me.lbhjje.AutoSize = True
        Me.lbhjje.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhjje.Location = New System.Drawing.Point(589, 61)
        Me.lbhjje.Name = "lbhjje"
        Me.lbhjje.Size = New System.Drawing.Size(29, 12)
        Me.lbhjje.TabIndex = 763
        Me.lbhjje.Text = "0.00"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(524, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 762
        Me.Label9.Text = "金额合计:"
        '
        'LBZF_state
        '
        Me.LBZF_state.AutoSize = True
        Me.LBZF_state.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBZF_state.ForeColor = System.Drawing.Color.Red
        Me.LBZF_state.Location = New System.Drawing.Point(653, 50)
        Me.LBZF_state.Name = "LBZF_state"
        Me.LBZF_state.Size = New System.Drawing.Size(72, 20)
        Me.LBZF_state.TabIndex = 753
        Me.LBZF_state.Text = "已作废"
        '
        'TxtDjbh
        '
        Me.TxtDjbh.Location = New System.Drawing.Point(374, 14)
        Me.TxtDjbh.Margin = New System.Windows.Forms.Padding(2)
        Me.TxtDjbh.Name = "TxtDjbh"
        Me.TxtDjbh.Size = New System.Drawing.Size(131, 21)
        Me.TxtDjbh.TabIndex = 4
        '
        'LbSh_State
        '
        Me.LbSh_State.AutoSize = True
        Me.LbSh_State.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbSh_State.ForeColor = System.Drawing.Color.Red
        Me.LbSh_State.Location = New System.Drawing.Point(653, 18)
        Me.LbSh_State.Name = "LbSh_State"
        Me.LbSh_State.Size = New System.Drawing.Size(72, 20)
        Me.LbSh_State.TabIndex = 750
        Me.LbSh_State.Text = "待审核"
        '
        'CmbJsr
        '
        Me.CmbJsr.FormattingEnabled = True
        Me.CmbJsr.Location = New System.Drawing.Point(374, 42)
        Me.CmbJsr.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbJsr.Name = "CmbJsr"
        Me.CmbJsr.Size = New System.Drawing.Size(101, 20)
        Me.CmbJsr.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(310, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 749
        Me.Label2.Text = "经手人:"
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(589, 19)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 747
        Me.Lbgh.Text = "0.00"
        '
        'DTPyxrq
        '
        Me.DTPyxrq.Location = New System.Drawing.Point(83, 70)
        Me.DTPyxrq.Name = "DTPyxrq"
        Me.DTPyxrq.Size = New System.Drawing.Size(166, 21)
        Me.DTPyxrq.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 745
        Me.Label1.Text = "有效日期:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(83, 123)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(421, 20)
        Me.cmbdjbz.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(524, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 742
        Me.Label12.Text = "制单工号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(310, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 732
        Me.Label10.Text = "单据编号:"
        '
        'LBhjsl
        '
        Me.LBhjsl.AutoSize = True
        Me.LBhjsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBhjsl.Location = New System.Drawing.Point(589, 40)
        Me.LBhjsl.Name = "LBhjsl"
        Me.LBhjsl.Size = New System.Drawing.Size(29, 12)
        Me.LBhjsl.TabIndex = 739
        Me.LBhjsl.Text = "0.00"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.Location = New System.Drawing.Point(524, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 738
        Me.Label13.Text = "数量合计:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 129)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 736
        Me.Label11.Text = "单据备注:"
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(83, 42)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(166, 21)
        Me.DTPrq.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(20, 50)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 734
        Me.Label29.Text = "制单日期:"
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(662, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 8
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(594, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 7
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnLook_History
        '
        Me.BtnLook_History.AutoSize = True
        Me.BtnLook_History.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLook_History.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_History.Location = New System.Drawing.Point(507, 5)
        Me.BtnLook_History.Name = "BtnLook_History"
        Me.BtnLook_History.Size = New System.Drawing.Size(87, 30)
        Me.BtnLook_History.TabIndex = 6
        Me.BtnLook_History.Text = "查看单据历史"
        Me.BtnLook_History.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnoutpic)
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnLook_History)
        Me.Panel2.Controls.Add(Me.btnfind_dj)
        Me.Panel2.Controls.Add(Me.BtnDj_Down)
        Me.Panel2.Controls.Add(Me.BtnDj_Up)
        Me.Panel2.Controls.Add(Me.BtnEdit)
        Me.Panel2.Controls.Add(Me.btncreat_dj)
        Me.Panel2.Controls.Add(Me.btnchg)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(942, 40)
        Me.Panel2.TabIndex = 0
        '
        'btnoutpic
        '
        Me.btnoutpic.AutoSize = True
        Me.btnoutpic.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnoutpic.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnoutpic.Location = New System.Drawing.Point(891, 5)
        Me.btnoutpic.Name = "btnoutpic"
        Me.btnoutpic.Size = New System.Drawing.Size(111, 30)
        Me.btnoutpic.TabIndex = 11
        Me.btnoutpic.Text = "导出带图片的单据"
        Me.btnoutpic.UseVisualStyleBackColor = True
        Me.btnoutpic.Visible = False
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(749, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(74, 30)
        Me.BtnHelp.TabIndex = 9
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'btnfind_dj
        '
        Me.btnfind_dj.AutoSize = True
        Me.btnfind_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnfind_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfind_dj.Location = New System.Drawing.Point(426, 5)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(81, 30)
        Me.btnfind_dj.TabIndex = 5
        Me.btnfind_dj.Text = "F5 查找单据"
        Me.btnfind_dj.UseVisualStyleBackColor = True
        '
        'BtnDj_Down
        '
        Me.BtnDj_Down.AutoSize = True
        Me.BtnDj_Down.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Down.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Down.Location = New System.Drawing.Point(358, 5)
        Me.BtnDj_Down.Name = "BtnDj_Down"
        Me.BtnDj_Down.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Down.TabIndex = 4
        Me.BtnDj_Down.Text = "F4 下单"
        Me.BtnDj_Down.UseVisualStyleBackColor = True
        '
        'BtnDj_Up
        '
        Me.BtnDj_Up.AutoSize = True
        Me.BtnDj_Up.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Up.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Up.Location = New System.Drawing.Point(290, 5)
        Me.BtnDj_Up.Name = "BtnDj_Up"
        Me.BtnDj_Up.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Up.TabIndex = 3
        Me.BtnDj_Up.Text = "F3 上单"
        Me.BtnDj_Up.UseVisualStyleBackColor = True
        '
        'BtnEdit
        '
        Me.BtnEdit.AutoSize = True
        Me.BtnEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEdit.Location = New System.Drawing.Point(222, 5)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(68, 30)
        Me.BtnEdit.TabIndex = 2
        Me.BtnEdit.Text = "&F 功能▼"
        Me.BtnEdit.UseVisualStyleBackColor = True
        '
        'btncreat_dj
        '
        Me.btncreat_dj.AutoSize = True
        Me.btncreat_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btncreat_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncreat_dj.Location = New System.Drawing.Point(140, 5)
        Me.btncreat_dj.Name = "btncreat_dj"
        Me.btncreat_dj.Size = New System.Drawing.Size(82, 30)
        Me.btncreat_dj.TabIndex = 13
        Me.btncreat_dj.Text = "导出生成▼"
        Me.btncreat_dj.UseVisualStyleBackColor = True
        Me.btncreat_dj.Visible = False
        '
        'btnchg
        '
        Me.btnchg.AutoSize = True
        Me.btnchg.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnchg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnchg.Location = New System.Drawing.Point(72, 5)
        Me.btnchg.Name = "btnchg"
        Me.btnchg.Size = New System.Drawing.Size(68, 30)
        Me.btnchg.TabIndex = 1
        Me.btnchg.Text = "&C 更改▼"
        Me.btnchg.UseVisualStyleBackColor = True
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
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        Me.导入ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.导入ToolStripMenuItem.Text = "导入"
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(301, 6)
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(301, 6)
        '
        '上移ToolStripMenuItem
        '
        Me.上移ToolStripMenuItem.Name = "上移ToolStripMenuItem"
        Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.上移ToolStripMenuItem.Text = "上移"
        '
        'BtnRead_htfb
        '
        Me.BtnRead_htfb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRead_htfb.Location = New System.Drawing.Point(864, 55)
        Me.BtnRead_htfb.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnRead_htfb.Name = "BtnRead_htfb"
        Me.BtnRead_htfb.Size = New System.Drawing.Size(66, 26)
        Me.BtnRead_htfb.TabIndex = 768
        Me.BtnRead_htfb.Text = "选择协议"
        Me.BtnRead_htfb.UseVisualStyleBackColor = True
        '
        'cmbfzr
        '
        Me.cmbfzr.FormattingEnabled = True
        Me.cmbfzr.Location = New System.Drawing.Point(372, 12)
        Me.cmbfzr.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbfzr.Name = "cmbfzr"
        Me.cmbfzr.Size = New System.Drawing.Size(161, 20)
        Me.cmbfzr.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.BtnRead_htfb)
        Me.Panel4.Controls.Add(Me.cmbfzr)
        Me.Panel4.Controls.Add(Me.cmbfkfs)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.cmbjhfs)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(2, 2)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(934, 82)
        Me.Panel4.TabIndex = 0
        '
        'cmbfkfs
        '
        Me.cmbfkfs.FormattingEnabled = True
        Me.cmbfkfs.Location = New System.Drawing.Point(83, 12)
        Me.cmbfkfs.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbfkfs.Name = "cmbfkfs"
        Me.cmbfkfs.Size = New System.Drawing.Size(161, 20)
        Me.cmbfkfs.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(303, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 12)
        Me.Label7.TabIndex = 767
        Me.Label7.Text = "负责人:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 763
        Me.Label4.Text = "付款方式:"
        '
        'cmbjhfs
        '
        Me.cmbjhfs.FormattingEnabled = True
        Me.cmbjhfs.Location = New System.Drawing.Point(83, 42)
        Me.cmbjhfs.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbjhfs.Name = "cmbjhfs"
        Me.cmbjhfs.Size = New System.Drawing.Size(161, 20)
        Me.cmbjhfs.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 765
        Me.Label6.Text = "交货方式:"
        '
        'TxtOther_ydsx
        '
        Me.TxtOther_ydsx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtOther_ydsx.Location = New System.Drawing.Point(2, 84)
        Me.TxtOther_ydsx.Margin = New System.Windows.Forms.Padding(2)
        Me.TxtOther_ydsx.Name = "TxtOther_ydsx"
        Me.TxtOther_ydsx.Size = New System.Drawing.Size(934, 147)
        Me.TxtOther_ydsx.TabIndex = 1
        Me.TxtOther_ydsx.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(8, 304)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(946, 250)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DGV)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Size = New System.Drawing.Size(938, 224)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "产品明细"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.AllowDrop = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Alow_Select_cpbh_Flag = True
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV.Location = New System.Drawing.Point(2, 2)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(934, 220)
        Me.DGV.TabIndex = 53
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TxtOther_ydsx)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Size = New System.Drawing.Size(938, 233)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "其它约定事项"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(8, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(946, 44)
        Me.Pan_btn.TabIndex = 2
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(301, 6)
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(301, 6)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(954, 35)
        Me.Panel1.TabIndex = 751
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(114, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "销售报价单"
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.查看产品图片ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.相同产品的数量合并为一行ToolStripMenuItem, Me.ToolStripMenuItem2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入ToolStripMenuItem, Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(305, 292)
        '
        '查看产品图片ToolStripMenuItem
        '
        Me.查看产品图片ToolStripMenuItem.Name = "查看产品图片ToolStripMenuItem"
        Me.查看产品图片ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品图片ToolStripMenuItem.Text = "查看产品图片"
        '
        '相同产品的数量合并为一行ToolStripMenuItem
        '
        Me.相同产品的数量合并为一行ToolStripMenuItem.Name = "相同产品的数量合并为一行ToolStripMenuItem"
        Me.相同产品的数量合并为一行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.相同产品的数量合并为一行ToolStripMenuItem.Text = "相同产品的数量合并为一行"
        '
        '以对话框方式录入便于条形码扫描操作ToolStripMenuItem
        '
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Name = "以对话框方式录入便于条形码扫描操作ToolStripMenuItem"
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Text = "以对话框方式录入（便于条形码扫描操作）"
        '
        'Pansend
        '
        Me.Pansend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pansend.Controls.Add(Me.Pansendstate)
        Me.Pansend.Controls.Add(Me.Pansendywlx)
        Me.Pansend.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pansend.Location = New System.Drawing.Point(8, 231)
        Me.Pansend.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansend.Name = "Pansend"
        Me.Pansend.Size = New System.Drawing.Size(946, 35)
        Me.Pansend.TabIndex = 875
        '
        'Pansendstate
        '
        Me.Pansendstate.Controls.Add(Me.lbDj_Staterq)
        Me.Pansendstate.Controls.Add(Me.lbrecrq)
        Me.Pansendstate.Controls.Add(Me.Label8)
        Me.Pansendstate.Controls.Add(Me.Label5)
        Me.Pansendstate.Dock = System.Windows.Forms.DockStyle.Left
        Me.Pansendstate.Location = New System.Drawing.Point(508, 0)
        Me.Pansendstate.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansendstate.Name = "Pansendstate"
        Me.Pansendstate.Size = New System.Drawing.Size(448, 33)
        Me.Pansendstate.TabIndex = 874
        Me.Pansendstate.Visible = False
        '
        'lbDj_Staterq
        '
        Me.lbDj_Staterq.AutoSize = True
        Me.lbDj_Staterq.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbDj_Staterq.Location = New System.Drawing.Point(317, 12)
        Me.lbDj_Staterq.Name = "lbDj_Staterq"
        Me.lbDj_Staterq.Size = New System.Drawing.Size(75, 12)
        Me.lbDj_Staterq.TabIndex = 875
        Me.lbDj_Staterq.Text = "2017-10-26"
        '
        'lbrecrq
        '
        Me.lbrecrq.AutoSize = True
        Me.lbrecrq.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbrecrq.Location = New System.Drawing.Point(98, 12)
        Me.lbrecrq.Name = "lbrecrq"
        Me.lbrecrq.Size = New System.Drawing.Size(75, 12)
        Me.lbrecrq.TabIndex = 875
        Me.lbrecrq.Text = "2017-10-26"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(187, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(131, 12)
        Me.Label8.TabIndex = 874
        Me.Label8.Text = "单据状态最后更新日期:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 874
        Me.Label5.Text = "推送接收日期:"
        '
        'Pansendywlx
        '
        Me.Pansendywlx.Controls.Add(Me.cmbsendbz)
        Me.Pansendywlx.Controls.Add(Me.Label25)
        Me.Pansendywlx.Controls.Add(Me.cmbsendywlx)
        Me.Pansendywlx.Controls.Add(Me.Label16)
        Me.Pansendywlx.Dock = System.Windows.Forms.DockStyle.Left
        Me.Pansendywlx.Location = New System.Drawing.Point(0, 0)
        Me.Pansendywlx.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansendywlx.Name = "Pansendywlx"
        Me.Pansendywlx.Size = New System.Drawing.Size(508, 33)
        Me.Pansendywlx.TabIndex = 873
        '
        'cmbsendbz
        '
        Me.cmbsendbz.FormattingEnabled = True
        Me.cmbsendbz.Location = New System.Drawing.Point(351, 6)
        Me.cmbsendbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbsendbz.Name = "cmbsendbz"
        Me.cmbsendbz.Size = New System.Drawing.Size(148, 20)
        Me.cmbsendbz.TabIndex = 875
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(312, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 12)
        Me.Label25.TabIndex = 874
        Me.Label25.Text = "备注:"
        '
        'cmbsendywlx
        '
        Me.cmbsendywlx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsendywlx.FormattingEnabled = True
        Me.cmbsendywlx.Location = New System.Drawing.Point(143, 6)
        Me.cmbsendywlx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbsendywlx.Name = "cmbsendywlx"
        Me.cmbsendywlx.Size = New System.Drawing.Size(150, 20)
        Me.cmbsendywlx.TabIndex = 870
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 12)
        Me.Label16.TabIndex = 871
        Me.Label16.Text = "单据审核后推送消息给:"
        '
        'ContextMenuStrip_chg
        '
        Me.ContextMenuStrip_chg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据状态ToolStripMenuItem, Me.更改单据备注ToolStripMenuItem})
        Me.ContextMenuStrip_chg.Name = "ContextMenuStrip_chg"
        Me.ContextMenuStrip_chg.Size = New System.Drawing.Size(149, 48)
        '
        '更改单据状态ToolStripMenuItem
        '
        Me.更改单据状态ToolStripMenuItem.Name = "更改单据状态ToolStripMenuItem"
        Me.更改单据状态ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改单据状态ToolStripMenuItem.Text = "更改单据状态"
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        'UC_ywdj_pic_list1
        '
        Me.UC_ywdj_pic_list1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UC_ywdj_pic_list1.Location = New System.Drawing.Point(8, 266)
        Me.UC_ywdj_pic_list1.Name = "UC_ywdj_pic_list1"
        Me.UC_ywdj_pic_list1.Size = New System.Drawing.Size(946, 38)
        Me.UC_ywdj_pic_list1.TabIndex = 883
        Me.UC_ywdj_pic_list1.Visible = False
        Me.UC_ywdj_pic_list1.Work_db_flag = False
        '
        'ContextMenuStrip_creat_dj
        '
        Me.ContextMenuStrip_creat_dj.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导出生成销售合同ToolStripMenuItem})
        Me.ContextMenuStrip_creat_dj.Name = "ContextMenuStrip_creat_dj"
        Me.ContextMenuStrip_creat_dj.Size = New System.Drawing.Size(173, 26)
        '
        '导出生成销售合同ToolStripMenuItem
        '
        Me.导出生成销售合同ToolStripMenuItem.Name = "导出生成销售合同ToolStripMenuItem"
        Me.导出生成销售合同ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.导出生成销售合同ToolStripMenuItem.Text = "导出生成销售合同"
        '
        'ContextMenuStrip_richtextbox
        '
        Me.ContextMenuStrip_richtextbox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.richtextbox_复制ToolStripMenuItem, Me.richtextbox_剪切ToolStripMenuItem, Me.ToolStripMenuItem3, Me.richtextbox_粘贴ToolStripMenuItem})
        Me.ContextMenuStrip_richtextbox.Name = "ContextMenuStrip_richtextbox"
        Me.ContextMenuStrip_richtextbox.Size = New System.Drawing.Size(101, 76)
        '
        'richtextbox_复制ToolStripMenuItem
        '
        Me.richtextbox_复制ToolStripMenuItem.Name = "richtextbox_复制ToolStripMenuItem"
        Me.richtextbox_复制ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.richtextbox_复制ToolStripMenuItem.Text = "复制"
        '
        'richtextbox_剪切ToolStripMenuItem
        '
        Me.richtextbox_剪切ToolStripMenuItem.Name = "richtextbox_剪切ToolStripMenuItem"
        Me.richtextbox_剪切ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.richtextbox_剪切ToolStripMenuItem.Text = "剪切"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(97, 6)
        '
        'richtextbox_粘贴ToolStripMenuItem
        '
        Me.richtextbox_粘贴ToolStripMenuItem.Name = "richtextbox_粘贴ToolStripMenuItem"
        Me.richtextbox_粘贴ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.richtextbox_粘贴ToolStripMenuItem.Text = "粘贴"
        '
        'cmbxs_type
        '
        Me.cmbxs_type.FormattingEnabled = True
        Me.cmbxs_type.Location = New System.Drawing.Point(83, 97)
        Me.cmbxs_type.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbxs_type.Name = "cmbxs_type"
        Me.cmbxs_type.Size = New System.Drawing.Size(166, 20)
        Me.cmbxs_type.TabIndex = 927
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 102)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 928
        Me.Label14.Text = "销售类型:"
        '
        'frmyw_xsbj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 554)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.UC_ywdj_pic_list1)
        Me.Controls.Add(Me.Pansend)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_xsbj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "销售报价单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Pansh.ResumeLayout(False)
        Me.Pansh.PerformLayout()
        Me.Panzf.ResumeLayout(False)
        Me.Panzf.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.Pansend.ResumeLayout(False)
        Me.Pansendstate.ResumeLayout(False)
        Me.Pansendstate.PerformLayout()
        Me.Pansendywlx.ResumeLayout(False)
        Me.Pansendywlx.PerformLayout()
        Me.ContextMenuStrip_chg.ResumeLayout(False)
        Me.ContextMenuStrip_creat_dj.ResumeLayout(False)
        Me.ContextMenuStrip_richtextbox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
