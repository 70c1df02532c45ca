Partial Class frmyw_fyzc
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_fyzc))
        Me.panmenu = New System.Windows.Forms.Panel()
        Me.cmbDj_State = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LBZF_state = New System.Windows.Forms.Label()
        Me.Pangys = New System.Windows.Forms.Panel()
        Me.Uc_Gys1 = New lanrinia.Uc_Gys()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LbSh_State = New System.Windows.Forms.Label()
        Me.Pankh = New System.Windows.Forms.Panel()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pan_maininfo = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtsfkd_djbh = New System.Windows.Forms.TextBox()
        Me.txtfp_code = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbfp_lx = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.dtpfp_rq = New System.Windows.Forms.DateTimePicker()
        Me.txtfp_rq = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkdk_flag = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbdispic = New System.Windows.Forms.LinkLabel()
        Me.Pansh = New System.Windows.Forms.Panel()
        Me.lbshr = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lbshrq = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panzf = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lbzfrq = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbzfr = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Optdwtype_gs = New System.Windows.Forms.RadioButton()
        Me.Optdwtype_gys = New System.Windows.Forms.RadioButton()
        Me.Optdwtype_kh = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.cmbjsr = New lanrinia.comboboxYG()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbjsfs = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txthjje = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtgh = New System.Windows.Forms.TextBox()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnLB = New System.Windows.Forms.Button()
        Me.BtnLook_History = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.btnfind_dj = New System.Windows.Forms.Button()
        Me.Btncls = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.调整折扣ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.将当前记录保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.相同商品进行合并ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_tool = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.读回保存的记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.DGV = New lanrinia.DataGridViewYwDj()
        Me.Pansend = New System.Windows.Forms.Panel()
        Me.Pansendstate = New System.Windows.Forms.Panel()
        Me.lbDj_Staterq = New System.Windows.Forms.Label()
        Me.lbrecrq = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Pansendywlx = New System.Windows.Forms.Panel()
        Me.cmbsendbz = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbsendywlx = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.UC_ywdj_pic_list1 = New lanrinia.UC_ywdj_pic_list()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.Pangys.SuspendLayout()
        Me.Pankh.SuspendLayout()
        Me.pan_maininfo.SuspendLayout()
        Me.Pansh.SuspendLayout()
        Me.Panzf.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.ContextMenuStrip_tool.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pansend.SuspendLayout()
        Me.Pansendstate.SuspendLayout()
        Me.Pansendywlx.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 46)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 543)
        Me.panmenu.TabIndex = 773
        '
        'cmbDj_State
        '
        Me.cmbDj_State.FormattingEnabled = True
        Me.cmbDj_State.Location = New System.Drawing.Point(355, 134)
        Me.cmbDj_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbDj_State.Name = "cmbDj_State"
        Me.cmbDj_State.Size = New System.Drawing.Size(146, 20)
        Me.cmbDj_State.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(292, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 767
        Me.Label2.Text = "单据状态:"
        '
        'LBZF_state
        '
        Me.LBZF_state.AutoSize = True
        Me.LBZF_state.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBZF_state.ForeColor = System.Drawing.Color.Red
        Me.LBZF_state.Location = New System.Drawing.Point(816, 77)
        Me.LBZF_state.Name = "LBZF_state"
        Me.LBZF_state.Size = New System.Drawing.Size(72, 20)
        Me.LBZF_state.TabIndex = 755
        Me.LBZF_state.Text = "已作废"
        '
        'Pangys
        '
        Me.Pangys.Controls.Add(Me.Uc_Gys1)
        Me.Pangys.Controls.Add(Me.Label9)
        Me.Pangys.Controls.Add(Me.Label7)
        Me.Pangys.Location = New System.Drawing.Point(3, 142)
        Me.Pangys.Margin = New System.Windows.Forms.Padding(2)
        Me.Pangys.Name = "Pangys"
        Me.Pangys.Size = New System.Drawing.Size(264, 75)
        Me.Pangys.TabIndex = 4
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(10, 7)
        Me.Uc_Gys1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(249, 28)
        Me.Uc_Gys1.TabIndex = 726
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(66, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(161, 12)
        Me.Label9.TabIndex = 725
        Me.Label9.Text = "在【付款】业务窗口进行结算"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(66, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 12)
        Me.Label7.TabIndex = 724
        Me.Label7.Text = "供应商:应付款减少"
        '
        'LbSh_State
        '
        Me.LbSh_State.AutoSize = True
        Me.LbSh_State.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbSh_State.ForeColor = System.Drawing.Color.Red
        Me.LbSh_State.Location = New System.Drawing.Point(816, 14)
        Me.LbSh_State.Name = "LbSh_State"
        Me.LbSh_State.Size = New System.Drawing.Size(72, 20)
        Me.LbSh_State.TabIndex = 754
        Me.LbSh_State.Text = "待审核"
        '
        'Pankh
        '
        Me.Pankh.Controls.Add(Me.Uc_kh1)
        Me.Pankh.Controls.Add(Me.Label8)
        Me.Pankh.Controls.Add(Me.Label5)
        Me.Pankh.Location = New System.Drawing.Point(3, 36)
        Me.Pankh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pankh.Name = "Pankh"
        Me.Pankh.Size = New System.Drawing.Size(264, 75)
        Me.Pankh.TabIndex = 3
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(10, 8)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(249, 29)
        Me.Uc_kh1.TabIndex = 725
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(58, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(161, 12)
        Me.Label8.TabIndex = 724
        Me.Label8.Text = "在【收款】业务窗口进行结算"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(58, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 12)
        Me.Label5.TabIndex = 723
        Me.Label5.Text = "客户:应收款增加"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(522, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(4, 193)
        Me.Panel2.TabIndex = 707
        '
        'pan_maininfo
        '
        Me.pan_maininfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pan_maininfo.Controls.Add(Me.Panel3)
        Me.pan_maininfo.Controls.Add(Me.txtsfkd_djbh)
        Me.pan_maininfo.Controls.Add(Me.txtfp_code)
        Me.pan_maininfo.Controls.Add(Me.Label15)
        Me.pan_maininfo.Controls.Add(Me.cmbfp_lx)
        Me.pan_maininfo.Controls.Add(Me.Label26)
        Me.pan_maininfo.Controls.Add(Me.dtpfp_rq)
        Me.pan_maininfo.Controls.Add(Me.txtfp_rq)
        Me.pan_maininfo.Controls.Add(Me.Label24)
        Me.pan_maininfo.Controls.Add(Me.chkdk_flag)
        Me.pan_maininfo.Controls.Add(Me.Label16)
        Me.pan_maininfo.Controls.Add(Me.lbdispic)
        Me.pan_maininfo.Controls.Add(Me.Pansh)
        Me.pan_maininfo.Controls.Add(Me.Panzf)
        Me.pan_maininfo.Controls.Add(Me.BtnSelect_yggh)
        Me.pan_maininfo.Controls.Add(Me.cmbDj_State)
        Me.pan_maininfo.Controls.Add(Me.Label2)
        Me.pan_maininfo.Controls.Add(Me.LBZF_state)
        Me.pan_maininfo.Controls.Add(Me.LbSh_State)
        Me.pan_maininfo.Controls.Add(Me.Pangys)
        Me.pan_maininfo.Controls.Add(Me.Pankh)
        Me.pan_maininfo.Controls.Add(Me.Optdwtype_gs)
        Me.pan_maininfo.Controls.Add(Me.Optdwtype_gys)
        Me.pan_maininfo.Controls.Add(Me.Optdwtype_kh)
        Me.pan_maininfo.Controls.Add(Me.Label4)
        Me.pan_maininfo.Controls.Add(Me.cmbdjbz)
        Me.pan_maininfo.Controls.Add(Me.cmbjsr)
        Me.pan_maininfo.Controls.Add(Me.Label13)
        Me.pan_maininfo.Controls.Add(Me.Panel2)
        Me.pan_maininfo.Controls.Add(Me.cmbjsfs)
        Me.pan_maininfo.Controls.Add(Me.Label17)
        Me.pan_maininfo.Controls.Add(Me.txthjje)
        Me.pan_maininfo.Controls.Add(Me.Panel9)
        Me.pan_maininfo.Controls.Add(Me.txtgh)
        Me.pan_maininfo.Controls.Add(Me.Txtdjbh)
        Me.pan_maininfo.Controls.Add(Me.Label12)
        Me.pan_maininfo.Controls.Add(Me.Label10)
        Me.pan_maininfo.Controls.Add(Me.Label3)
        Me.pan_maininfo.Controls.Add(Me.Label11)
        Me.pan_maininfo.Controls.Add(Me.DTPrq)
        Me.pan_maininfo.Controls.Add(Me.Label29)
        Me.pan_maininfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan_maininfo.Location = New System.Drawing.Point(8, 90)
        Me.pan_maininfo.Name = "pan_maininfo"
        Me.pan_maininfo.Size = New System.Drawing.Size(1109, 194)
        Me.pan_maininfo.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Location = New System.Drawing.Point(806, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(4, 196)
        Me.Panel3.TabIndex = 934
        '
        'txtsfkd_djbh
        '
        Me.txtsfkd_djbh.Location = New System.Drawing.Point(687, 49)
        Me.txtsfkd_djbh.Name = "txtsfkd_djbh"
        Me.txtsfkd_djbh.ReadOnly = True
        Me.txtsfkd_djbh.Size = New System.Drawing.Size(109, 21)
        Me.txtsfkd_djbh.TabIndex = 932
        Me.txtsfkd_djbh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtfp_code
        '
        Me.txtfp_code.Location = New System.Drawing.Point(612, 81)
        Me.txtfp_code.Margin = New System.Windows.Forms.Padding(2)
        Me.txtfp_code.Name = "txtfp_code"
        Me.txtfp_code.Size = New System.Drawing.Size(184, 21)
        Me.txtfp_code.TabIndex = 11
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(610, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 12)
        Me.Label15.TabIndex = 933
        Me.Label15.Text = "收付款单号:"
        '
        'cmbfp_lx
        '
        Me.cmbfp_lx.FormattingEnabled = True
        Me.cmbfp_lx.Location = New System.Drawing.Point(612, 113)
        Me.cmbfp_lx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbfp_lx.Name = "cmbfp_lx"
        Me.cmbfp_lx.Size = New System.Drawing.Size(184, 20)
        Me.cmbfp_lx.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(548, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(59, 12)
        Me.Label26.TabIndex = 931
        Me.Label26.Text = "发票类型:"
        '
        'dtpfp_rq
        '
        Me.dtpfp_rq.Location = New System.Drawing.Point(780, 142)
        Me.dtpfp_rq.Name = "dtpfp_rq"
        Me.dtpfp_rq.Size = New System.Drawing.Size(16, 21)
        Me.dtpfp_rq.TabIndex = 14
        '
        'txtfp_rq
        '
        Me.txtfp_rq.Location = New System.Drawing.Point(612, 142)
        Me.txtfp_rq.Margin = New System.Windows.Forms.Padding(2)
        Me.txtfp_rq.Name = "txtfp_rq"
        Me.txtfp_rq.Size = New System.Drawing.Size(162, 21)
        Me.txtfp_rq.TabIndex = 13
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(548, 148)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 12)
        Me.Label24.TabIndex = 927
        Me.Label24.Text = "开票日期:"
        '
        'chkdk_flag
        '
        Me.chkdk_flag.AutoSize = True
        Me.chkdk_flag.Enabled = False
        Me.chkdk_flag.Location = New System.Drawing.Point(551, 54)
        Me.chkdk_flag.Name = "chkdk_flag"
        Me.chkdk_flag.Size = New System.Drawing.Size(48, 16)
        Me.chkdk_flag.TabIndex = 926
        Me.chkdk_flag.Text = "结款"
        Me.chkdk_flag.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(549, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 12)
        Me.Label16.TabIndex = 925
        Me.Label16.Text = "发票单号:"
        '
        'lbdispic
        '
        Me.lbdispic.AutoSize = True
        Me.lbdispic.Location = New System.Drawing.Point(14, 128)
        Me.lbdispic.Name = "lbdispic"
        Me.lbdispic.Size = New System.Drawing.Size(119, 12)
        Me.lbdispic.TabIndex = 893
        Me.lbdispic.TabStop = True
        Me.lbdispic.Text = "点击添加单据图片 ▼"
        '
        'Pansh
        '
        Me.Pansh.Controls.Add(Me.lbshr)
        Me.Pansh.Controls.Add(Me.Label6)
        Me.Pansh.Controls.Add(Me.Panel6)
        Me.Pansh.Controls.Add(Me.lbshrq)
        Me.Pansh.Controls.Add(Me.Label18)
        Me.Pansh.Location = New System.Drawing.Point(820, 36)
        Me.Pansh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansh.Name = "Pansh"
        Me.Pansh.Size = New System.Drawing.Size(332, 22)
        Me.Pansh.TabIndex = 884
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 877
        Me.Label6.Text = "操作人:"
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
        Me.Panzf.Controls.Add(Me.Label14)
        Me.Panzf.Controls.Add(Me.lbzfr)
        Me.Panzf.Controls.Add(Me.Label19)
        Me.Panzf.Location = New System.Drawing.Point(820, 98)
        Me.Panzf.Margin = New System.Windows.Forms.Padding(2)
        Me.Panzf.Name = "Panzf"
        Me.Panzf.Size = New System.Drawing.Size(332, 22)
        Me.Panzf.TabIndex = 883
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
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(156, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 12)
        Me.Label14.TabIndex = 874
        Me.Label14.Text = "操作人:"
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
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(5, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 12)
        Me.Label19.TabIndex = 872
        Me.Label19.Text = "作废日期:"
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(475, 106)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(25, 19)
        Me.BtnSelect_yggh.TabIndex = 7
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Optdwtype_gs
        '
        Me.Optdwtype_gs.AutoSize = True
        Me.Optdwtype_gs.Location = New System.Drawing.Point(205, 17)
        Me.Optdwtype_gs.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_gs.Name = "Optdwtype_gs"
        Me.Optdwtype_gs.Size = New System.Drawing.Size(47, 16)
        Me.Optdwtype_gs.TabIndex = 2
        Me.Optdwtype_gs.TabStop = True
        Me.Optdwtype_gs.Text = "公司"
        Me.Optdwtype_gs.UseVisualStyleBackColor = True
        '
        'Optdwtype_gys
        '
        Me.Optdwtype_gys.AutoSize = True
        Me.Optdwtype_gys.Location = New System.Drawing.Point(135, 17)
        Me.Optdwtype_gys.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_gys.Name = "Optdwtype_gys"
        Me.Optdwtype_gys.Size = New System.Drawing.Size(59, 16)
        Me.Optdwtype_gys.TabIndex = 1
        Me.Optdwtype_gys.TabStop = True
        Me.Optdwtype_gys.Text = "供应商"
        Me.Optdwtype_gys.UseVisualStyleBackColor = True
        '
        'Optdwtype_kh
        '
        Me.Optdwtype_kh.AutoSize = True
        Me.Optdwtype_kh.Location = New System.Drawing.Point(80, 17)
        Me.Optdwtype_kh.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_kh.Name = "Optdwtype_kh"
        Me.Optdwtype_kh.Size = New System.Drawing.Size(47, 16)
        Me.Optdwtype_kh.TabIndex = 0
        Me.Optdwtype_kh.TabStop = True
        Me.Optdwtype_kh.Text = "客户"
        Me.Optdwtype_kh.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 718
        Me.Label4.Text = "单位类型:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(355, 161)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(146, 20)
        Me.cmbdjbz.TabIndex = 9
        '
        'cmbjsr
        '
        Me.cmbjsr.FormattingEnabled = True
        Me.cmbjsr.Location = New System.Drawing.Point(355, 107)
        Me.cmbjsr.Name = "cmbjsr"
        Me.cmbjsr.Size = New System.Drawing.Size(116, 20)
        Me.cmbjsr.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(304, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 12)
        Me.Label13.TabIndex = 709
        Me.Label13.Text = "经手人:"
        '
        'cmbjsfs
        '
        Me.cmbjsfs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbjsfs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbjsfs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbjsfs.FormattingEnabled = True
        Me.cmbjsfs.Location = New System.Drawing.Point(612, 13)
        Me.cmbjsfs.Name = "cmbjsfs"
        Me.cmbjsfs.Size = New System.Drawing.Size(184, 20)
        Me.cmbjsfs.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(549, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 12)
        Me.Label17.TabIndex = 705
        Me.Label17.Text = "结算方式:"
        '
        'txthjje
        '
        Me.txthjje.Location = New System.Drawing.Point(355, 53)
        Me.txthjje.Name = "txthjje"
        Me.txthjje.ReadOnly = True
        Me.txthjje.Size = New System.Drawing.Size(146, 21)
        Me.txthjje.TabIndex = 4
        Me.txthjje.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Silver
        Me.Panel9.Location = New System.Drawing.Point(270, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(4, 193)
        Me.Panel9.TabIndex = 685
        '
        'txtgh
        '
        Me.txtgh.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtgh.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtgh.Location = New System.Drawing.Point(355, 34)
        Me.txtgh.Name = "txtgh"
        Me.txtgh.ReadOnly = True
        Me.txtgh.Size = New System.Drawing.Size(75, 14)
        Me.txtgh.TabIndex = 681
        Me.txtgh.Text = "344"
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txtdjbh.Location = New System.Drawing.Point(355, 11)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.ReadOnly = True
        Me.Txtdjbh.Size = New System.Drawing.Size(75, 14)
        Me.Txtdjbh.TabIndex = 623
        Me.Txtdjbh.Text = "344"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(292, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 680
        Me.Label12.Text = "制单工号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(292, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 625
        Me.Label10.Text = "单据编号:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(292, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 658
        Me.Label3.Text = "合计金额:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(292, 166)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 666
        Me.Label11.Text = "单据备注:"
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(355, 80)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(146, 21)
        Me.DTPrq.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(292, 87)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 652
        Me.Label29.Text = "制单日期:"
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
        Me.LBmain.Text = "费用支出"
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(488, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 6
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(401, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 5
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnLB
        '
        Me.BtnLB.AutoSize = True
        Me.BtnLB.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLB.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnLB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLB.Location = New System.Drawing.Point(308, 5)
        Me.BtnLB.Name = "BtnLB"
        Me.BtnLB.Size = New System.Drawing.Size(93, 30)
        Me.BtnLB.TabIndex = 4
        Me.BtnLB.Text = "费用类别管理"
        Me.BtnLB.UseVisualStyleBackColor = True
        '
        'BtnLook_History
        '
        Me.BtnLook_History.AutoSize = True
        Me.BtnLook_History.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLook_History.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_History.Location = New System.Drawing.Point(221, 5)
        Me.BtnLook_History.Name = "BtnLook_History"
        Me.BtnLook_History.Size = New System.Drawing.Size(87, 30)
        Me.BtnLook_History.TabIndex = 3
        Me.BtnLook_History.Text = "查看单据历史"
        Me.BtnLook_History.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Btnclose)
        Me.Panel1.Controls.Add(Me.BtnHelp)
        Me.Panel1.Controls.Add(Me.BtnDgvSet)
        Me.Panel1.Controls.Add(Me.BtnPrn)
        Me.Panel1.Controls.Add(Me.BtnLB)
        Me.Panel1.Controls.Add(Me.BtnLook_History)
        Me.Panel1.Controls.Add(Me.btnfind_dj)
        Me.Panel1.Controls.Add(Me.Btncls)
        Me.Panel1.Controls.Add(Me.BtnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Size = New System.Drawing.Size(961, 40)
        Me.Panel1.TabIndex = 0
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(615, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 7
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'btnfind_dj
        '
        Me.btnfind_dj.AutoSize = True
        Me.btnfind_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnfind_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfind_dj.Location = New System.Drawing.Point(140, 5)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(81, 30)
        Me.btnfind_dj.TabIndex = 2
        Me.btnfind_dj.Text = "F5 查找单据"
        Me.btnfind_dj.UseVisualStyleBackColor = True
        '
        'Btncls
        '
        Me.Btncls.AutoSize = True
        Me.Btncls.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btncls.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btncls.Location = New System.Drawing.Point(72, 5)
        Me.Btncls.Name = "Btncls"
        Me.Btncls.Size = New System.Drawing.Size(68, 30)
        Me.Btncls.TabIndex = 1
        Me.Btncls.Text = "&C 清空"
        Me.Btncls.UseVisualStyleBackColor = True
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
        '调整折扣ToolStripMenuItem
        '
        Me.调整折扣ToolStripMenuItem.Name = "调整折扣ToolStripMenuItem"
        Me.调整折扣ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.调整折扣ToolStripMenuItem.Text = "调整折扣"
        '
        '将当前记录保存ToolStripMenuItem
        '
        Me.将当前记录保存ToolStripMenuItem.Name = "将当前记录保存ToolStripMenuItem"
        Me.将当前记录保存ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.将当前记录保存ToolStripMenuItem.Text = "将当前记录保存"
        '
        '相同商品进行合并ToolStripMenuItem
        '
        Me.相同商品进行合并ToolStripMenuItem.Name = "相同商品进行合并ToolStripMenuItem"
        Me.相同商品进行合并ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.相同商品进行合并ToolStripMenuItem.Text = "相同商品进行合并"
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(1117, 46)
        Me.Panmain.TabIndex = 770
        '
        'ContextMenuStrip_tool
        '
        Me.ContextMenuStrip_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.调整折扣ToolStripMenuItem, Me.相同商品进行合并ToolStripMenuItem, Me.ToolStripSeparator2, Me.将当前记录保存ToolStripMenuItem, Me.读回保存的记录ToolStripMenuItem})
        Me.ContextMenuStrip_tool.Name = "ContextMenuStrip_tool"
        Me.ContextMenuStrip_tool.Size = New System.Drawing.Size(173, 98)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(169, 6)
        '
        '读回保存的记录ToolStripMenuItem
        '
        Me.读回保存的记录ToolStripMenuItem.Name = "读回保存的记录ToolStripMenuItem"
        Me.读回保存的记录ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.读回保存的记录ToolStripMenuItem.Text = "读回保存的记录"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel1)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(8, 46)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(1109, 44)
        Me.Pan_btn.TabIndex = 2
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
        Me.DGV.Location = New System.Drawing.Point(8, 357)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(1109, 232)
        Me.DGV.TabIndex = 1
        '
        'Pansend
        '
        Me.Pansend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pansend.Controls.Add(Me.Pansendstate)
        Me.Pansend.Controls.Add(Me.Pansendywlx)
        Me.Pansend.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pansend.Location = New System.Drawing.Point(8, 284)
        Me.Pansend.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansend.Name = "Pansend"
        Me.Pansend.Size = New System.Drawing.Size(1109, 35)
        Me.Pansend.TabIndex = 882
        '
        'Pansendstate
        '
        Me.Pansendstate.Controls.Add(Me.lbDj_Staterq)
        Me.Pansendstate.Controls.Add(Me.lbrecrq)
        Me.Pansendstate.Controls.Add(Me.Label20)
        Me.Pansendstate.Controls.Add(Me.Label21)
        Me.Pansendstate.Dock = System.Windows.Forms.DockStyle.Left
        Me.Pansendstate.Location = New System.Drawing.Point(495, 0)
        Me.Pansendstate.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansendstate.Name = "Pansendstate"
        Me.Pansendstate.Size = New System.Drawing.Size(444, 33)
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
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(187, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(131, 12)
        Me.Label20.TabIndex = 874
        Me.Label20.Text = "单据状态最后更新日期:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(83, 12)
        Me.Label21.TabIndex = 874
        Me.Label21.Text = "推送接收日期:"
        '
        'Pansendywlx
        '
        Me.Pansendywlx.Controls.Add(Me.cmbsendbz)
        Me.Pansendywlx.Controls.Add(Me.Label25)
        Me.Pansendywlx.Controls.Add(Me.cmbsendywlx)
        Me.Pansendywlx.Controls.Add(Me.Label22)
        Me.Pansendywlx.Dock = System.Windows.Forms.DockStyle.Left
        Me.Pansendywlx.Location = New System.Drawing.Point(0, 0)
        Me.Pansendywlx.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansendywlx.Name = "Pansendywlx"
        Me.Pansendywlx.Size = New System.Drawing.Size(495, 33)
        Me.Pansendywlx.TabIndex = 873
        '
        'cmbsendbz
        '
        Me.cmbsendbz.FormattingEnabled = True
        Me.cmbsendbz.Location = New System.Drawing.Point(336, 6)
        Me.cmbsendbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbsendbz.Name = "cmbsendbz"
        Me.cmbsendbz.Size = New System.Drawing.Size(146, 20)
        Me.cmbsendbz.TabIndex = 873
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(297, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 12)
        Me.Label25.TabIndex = 872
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
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(131, 12)
        Me.Label22.TabIndex = 871
        Me.Label22.Text = "单据审核后推送消息给:"
        '
        'UC_ywdj_pic_list1
        '
        Me.UC_ywdj_pic_list1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UC_ywdj_pic_list1.Location = New System.Drawing.Point(8, 319)
        Me.UC_ywdj_pic_list1.Name = "UC_ywdj_pic_list1"
        Me.UC_ywdj_pic_list1.Size = New System.Drawing.Size(1109, 38)
        Me.UC_ywdj_pic_list1.TabIndex = 883
        Me.UC_ywdj_pic_list1.Visible = False
        Me.UC_ywdj_pic_list1.Work_db_flag = False
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(556, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(59, 30)
        Me.BtnHelp.TabIndex = 11
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'frmyw_fyzc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1117, 589)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.UC_ywdj_pic_list1)
        Me.Controls.Add(Me.Pansend)
        Me.Controls.Add(Me.pan_maininfo)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panmain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_fyzc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "费用支出"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pangys.ResumeLayout(False)
        Me.Pangys.PerformLayout()
        Me.Pankh.ResumeLayout(False)
        Me.Pankh.PerformLayout()
        Me.pan_maininfo.ResumeLayout(False)
        Me.pan_maininfo.PerformLayout()
        Me.Pansh.ResumeLayout(False)
        Me.Pansh.PerformLayout()
        Me.Panzf.ResumeLayout(False)
        Me.Panzf.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.ContextMenuStrip_tool.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pansend.ResumeLayout(False)
        Me.Pansendstate.ResumeLayout(False)
        Me.Pansendstate.PerformLayout()
        Me.Pansendywlx.ResumeLayout(False)
        Me.Pansendywlx.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
