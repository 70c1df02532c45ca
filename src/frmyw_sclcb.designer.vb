Partial Class frmyw_sclcb
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_sclcb))
        Me.Lbgh = New System.Windows.Forms.Label()
        Me.cmbdjzt = New System.Windows.Forms.ComboBox()
        Me.生产工序流程_下移 = New System.Windows.Forms.ToolStripMenuItem()
        Me.生产工序流程_上移 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.生产工序流程_清空表格 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.生产工序流程_删除所有空行 = New System.Windows.Forms.ToolStripMenuItem()
        Me.生产工序流程_插入空行 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_scgxlc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.生产工序流程_删除工序中间的空行 = New System.Windows.Forms.ToolStripMenuItem()
        Me.生产工序流程_删除选中行 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnin_xsdd = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtxsdd_djbh = New System.Windows.Forms.TextBox()
        Me.lbdispic = New System.Windows.Forms.LinkLabel()
        Me.Pansh = New System.Windows.Forms.Panel()
        Me.lbshr = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lbshrq = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panzf = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lbzfrq = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbzfr = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.btnin_scrwd = New System.Windows.Forms.Button()
        Me.btnreadcp = New System.Windows.Forms.Button()
        Me.txtscsl = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbdisp_spxx = New System.Windows.Forms.Label()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_scrwd_djbh = New System.Windows.Forms.Button()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtscrwd_djbh = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBZF_state = New System.Windows.Forms.Label()
        Me.TxtDjbh = New System.Windows.Forms.TextBox()
        Me.LbSh_State = New System.Windows.Forms.Label()
        Me.Cmbjsr = New lanrinia.comboboxYG()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTPJhrq = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnscjfb = New System.Windows.Forms.Button()
        Me.BtnLook_History = New System.Windows.Forms.Button()
        Me.btnfind_dj = New System.Windows.Forms.Button()
        Me.BtnDj_Down = New System.Windows.Forms.Button()
        Me.BtnDj_Up = New System.Windows.Forms.Button()
        Me.btngxwl_find = New System.Windows.Forms.Button()
        Me.btnlookscjd = New System.Windows.Forms.Button()
        Me.BtnEdit = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.panmenu = New System.Windows.Forms.Panel()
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
        Me.ContextMenuStrip_scgxlc.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Pansh.SuspendLayout()
        Me.Panzf.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pansend.SuspendLayout()
        Me.Pansendstate.SuspendLayout()
        Me.Pansendywlx.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(630, 72)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 747
        Me.Lbgh.Text = "0.00"
        '
        'cmbdjzt
        '
        Me.cmbdjzt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdjzt.FormattingEnabled = True
        Me.cmbdjzt.Location = New System.Drawing.Point(100, 119)
        Me.cmbdjzt.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjzt.Name = "cmbdjzt"
        Me.cmbdjzt.Size = New System.Drawing.Size(144, 20)
        Me.cmbdjzt.TabIndex = 6
        '
        '生产工序流程_下移
        '
        Me.生产工序流程_下移.Name = "生产工序流程_下移"
        Me.生产工序流程_下移.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_下移.Text = "下移"
        '
        '生产工序流程_上移
        '
        Me.生产工序流程_上移.Name = "生产工序流程_上移"
        Me.生产工序流程_上移.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_上移.Text = "上移"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        '生产工序流程_清空表格
        '
        Me.生产工序流程_清空表格.Name = "生产工序流程_清空表格"
        Me.生产工序流程_清空表格.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_清空表格.Text = "清空表格"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        '生产工序流程_删除所有空行
        '
        Me.生产工序流程_删除所有空行.Name = "生产工序流程_删除所有空行"
        Me.生产工序流程_删除所有空行.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_删除所有空行.Text = "删除所有空行"
        '
        '生产工序流程_插入空行
        '
        Me.生产工序流程_插入空行.Name = "生产工序流程_插入空行"
        Me.生产工序流程_插入空行.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_插入空行.Text = "插入空行"
        '
        'ContextMenuStrip_scgxlc
        '
        Me.ContextMenuStrip_scgxlc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.生产工序流程_插入空行, Me.ToolStripSeparator2, Me.生产工序流程_删除工序中间的空行, Me.生产工序流程_删除选中行, Me.生产工序流程_删除所有空行, Me.生产工序流程_清空表格, Me.ToolStripSeparator3, Me.生产工序流程_上移, Me.生产工序流程_下移})
        Me.ContextMenuStrip_scgxlc.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_scgxlc.Size = New System.Drawing.Size(173, 176)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(169, 6)
        '
        '生产工序流程_删除工序中间的空行
        '
        Me.生产工序流程_删除工序中间的空行.Name = "生产工序流程_删除工序中间的空行"
        Me.生产工序流程_删除工序中间的空行.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_删除工序中间的空行.Text = "删除工序间的空行"
        '
        '生产工序流程_删除选中行
        '
        Me.生产工序流程_删除选中行.Name = "生产工序流程_删除选中行"
        Me.生产工序流程_删除选中行.Size = New System.Drawing.Size(172, 22)
        Me.生产工序流程_删除选中行.Text = "删除选中行"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnin_xsdd)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.txtxsdd_djbh)
        Me.Panel3.Controls.Add(Me.lbdispic)
        Me.Panel3.Controls.Add(Me.Pansh)
        Me.Panel3.Controls.Add(Me.Panzf)
        Me.Panel3.Controls.Add(Me.BtnSelect_yggh)
        Me.Panel3.Controls.Add(Me.btnin_scrwd)
        Me.Panel3.Controls.Add(Me.btnreadcp)
        Me.Panel3.Controls.Add(Me.txtscsl)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lbdisp_spxx)
        Me.Panel3.Controls.Add(Me.BtnSelect_cpbh)
        Me.Panel3.Controls.Add(Me.BtnSelect_scrwd_djbh)
        Me.Panel3.Controls.Add(Me.txtcpbh)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtscrwd_djbh)
        Me.Panel3.Controls.Add(Me.Lbgh)
        Me.Panel3.Controls.Add(Me.cmbdjzt)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.LBZF_state)
        Me.Panel3.Controls.Add(Me.TxtDjbh)
        Me.Panel3.Controls.Add(Me.LbSh_State)
        Me.Panel3.Controls.Add(Me.Cmbjsr)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.DTPJhrq)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cmbdjbz)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.DTPrq)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(8, 79)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(931, 234)
        Me.Panel3.TabIndex = 774
        '
        'btnin_xsdd
        '
        Me.btnin_xsdd.AutoSize = True
        Me.btnin_xsdd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnin_xsdd.Location = New System.Drawing.Point(253, 200)
        Me.btnin_xsdd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnin_xsdd.Name = "btnin_xsdd"
        Me.btnin_xsdd.Size = New System.Drawing.Size(142, 22)
        Me.btnin_xsdd.TabIndex = 897
        Me.btnin_xsdd.Text = "从销售订单导入"
        Me.btnin_xsdd.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 210)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 12)
        Me.Label7.TabIndex = 896
        Me.Label7.Text = "销售订单单号:"
        '
        'txtxsdd_djbh
        '
        Me.txtxsdd_djbh.Location = New System.Drawing.Point(101, 202)
        Me.txtxsdd_djbh.Name = "txtxsdd_djbh"
        Me.txtxsdd_djbh.Size = New System.Drawing.Size(144, 21)
        Me.txtxsdd_djbh.TabIndex = 894
        '
        'lbdispic
        '
        Me.lbdispic.AutoSize = True
        Me.lbdispic.Location = New System.Drawing.Point(563, 181)
        Me.lbdispic.Name = "lbdispic"
        Me.lbdispic.Size = New System.Drawing.Size(119, 12)
        Me.lbdispic.TabIndex = 893
        Me.lbdispic.TabStop = True
        Me.lbdispic.Text = "点击添加单据图片 ▼"
        '
        'Pansh
        '
        Me.Pansh.Controls.Add(Me.lbshr)
        Me.Pansh.Controls.Add(Me.Label9)
        Me.Pansh.Controls.Add(Me.Panel6)
        Me.Pansh.Controls.Add(Me.lbshrq)
        Me.Pansh.Controls.Add(Me.Label18)
        Me.Pansh.Location = New System.Drawing.Point(636, 99)
        Me.Pansh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansh.Name = "Pansh"
        Me.Pansh.Size = New System.Drawing.Size(332, 22)
        Me.Pansh.TabIndex = 880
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(156, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 877
        Me.Label9.Text = "操作人:"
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
        Me.Panzf.Controls.Add(Me.Label17)
        Me.Panzf.Controls.Add(Me.lbzfr)
        Me.Panzf.Controls.Add(Me.Label19)
        Me.Panzf.Location = New System.Drawing.Point(636, 135)
        Me.Panzf.Margin = New System.Windows.Forms.Padding(2)
        Me.Panzf.Name = "Panzf"
        Me.Panzf.Size = New System.Drawing.Size(332, 22)
        Me.Panzf.TabIndex = 879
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
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(156, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 12)
        Me.Label17.TabIndex = 874
        Me.Label17.Text = "操作人:"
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
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(249, 146)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_yggh.TabIndex = 863
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'btnin_scrwd
        '
        Me.btnin_scrwd.AutoSize = True
        Me.btnin_scrwd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnin_scrwd.Location = New System.Drawing.Point(281, 10)
        Me.btnin_scrwd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnin_scrwd.Name = "btnin_scrwd"
        Me.btnin_scrwd.Size = New System.Drawing.Size(142, 22)
        Me.btnin_scrwd.TabIndex = 764
        Me.btnin_scrwd.Text = "从生产任务单导入"
        Me.btnin_scrwd.UseVisualStyleBackColor = True
        '
        'btnreadcp
        '
        Me.btnreadcp.AutoSize = True
        Me.btnreadcp.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnreadcp.Location = New System.Drawing.Point(100, 37)
        Me.btnreadcp.Margin = New System.Windows.Forms.Padding(2)
        Me.btnreadcp.Name = "btnreadcp"
        Me.btnreadcp.Size = New System.Drawing.Size(142, 23)
        Me.btnreadcp.TabIndex = 2
        Me.btnreadcp.Text = "读取产品信息与工序"
        Me.btnreadcp.UseVisualStyleBackColor = True
        '
        'txtscsl
        '
        Me.txtscsl.Location = New System.Drawing.Point(100, 64)
        Me.txtscsl.Name = "txtscsl"
        Me.txtscsl.Size = New System.Drawing.Size(144, 21)
        Me.txtscsl.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(35, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 763
        Me.Label6.Text = "生产数量:"
        '
        'lbdisp_spxx
        '
        Me.lbdisp_spxx.AutoSize = True
        Me.lbdisp_spxx.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbdisp_spxx.Location = New System.Drawing.Point(251, 46)
        Me.lbdisp_spxx.Name = "lbdisp_spxx"
        Me.lbdisp_spxx.Size = New System.Drawing.Size(134, 12)
        Me.lbdisp_spxx.TabIndex = 762
        Me.lbdisp_spxx.Text = "显示器,52-2642,12个"
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(249, 10)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_cpbh.TabIndex = 1
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_scrwd_djbh
        '
        Me.BtnSelect_scrwd_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_scrwd_djbh.Location = New System.Drawing.Point(249, 90)
        Me.BtnSelect_scrwd_djbh.Name = "BtnSelect_scrwd_djbh"
        Me.BtnSelect_scrwd_djbh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_scrwd_djbh.TabIndex = 5
        Me.BtnSelect_scrwd_djbh.UseVisualStyleBackColor = True
        '
        'txtcpbh
        '
        Me.txtcpbh.Location = New System.Drawing.Point(100, 11)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(144, 21)
        Me.txtcpbh.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 758
        Me.Label4.Text = "产品编号:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 757
        Me.Label5.Text = "生产任务单号:"
        '
        'txtscrwd_djbh
        '
        Me.txtscrwd_djbh.Location = New System.Drawing.Point(100, 91)
        Me.txtscrwd_djbh.Name = "txtscrwd_djbh"
        Me.txtscrwd_djbh.Size = New System.Drawing.Size(144, 21)
        Me.txtscrwd_djbh.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 755
        Me.Label3.Text = "单据状态:"
        '
        'LBZF_state
        '
        Me.LBZF_state.AutoSize = True
        Me.LBZF_state.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBZF_state.ForeColor = System.Drawing.Color.Red
        Me.LBZF_state.Location = New System.Drawing.Point(561, 135)
        Me.LBZF_state.Name = "LBZF_state"
        Me.LBZF_state.Size = New System.Drawing.Size(72, 20)
        Me.LBZF_state.TabIndex = 753
        Me.LBZF_state.Text = "已作废"
        '
        'TxtDjbh
        '
        Me.TxtDjbh.Location = New System.Drawing.Point(397, 90)
        Me.TxtDjbh.Margin = New System.Windows.Forms.Padding(2)
        Me.TxtDjbh.Name = "TxtDjbh"
        Me.TxtDjbh.Size = New System.Drawing.Size(131, 21)
        Me.TxtDjbh.TabIndex = 9
        '
        'LbSh_State
        '
        Me.LbSh_State.AutoSize = True
        Me.LbSh_State.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbSh_State.ForeColor = System.Drawing.Color.Red
        Me.LbSh_State.Location = New System.Drawing.Point(561, 101)
        Me.LbSh_State.Name = "LbSh_State"
        Me.LbSh_State.Size = New System.Drawing.Size(72, 20)
        Me.LbSh_State.TabIndex = 750
        Me.LbSh_State.Text = "待审核"
        '
        'Cmbjsr
        '
        Me.Cmbjsr.FormattingEnabled = True
        Me.Cmbjsr.Location = New System.Drawing.Point(100, 148)
        Me.Cmbjsr.Margin = New System.Windows.Forms.Padding(2)
        Me.Cmbjsr.Name = "Cmbjsr"
        Me.Cmbjsr.Size = New System.Drawing.Size(144, 20)
        Me.Cmbjsr.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 749
        Me.Label2.Text = "经手人:"
        '
        'DTPJhrq
        '
        Me.DTPJhrq.Location = New System.Drawing.Point(397, 145)
        Me.DTPJhrq.Name = "DTPJhrq"
        Me.DTPJhrq.Size = New System.Drawing.Size(131, 21)
        Me.DTPJhrq.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(332, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 745
        Me.Label1.Text = "交货日期:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(100, 174)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(427, 20)
        Me.cmbdjbz.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(562, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 742
        Me.Label12.Text = "制单工号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(330, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 732
        Me.Label10.Text = "单据编号:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(35, 181)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 736
        Me.Label11.Text = "单据备注:"
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(397, 118)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(131, 21)
        Me.DTPrq.TabIndex = 10
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(332, 126)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 734
        Me.Label29.Text = "制单日期:"
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(883, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 11
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btnscjfb)
        Me.Panel2.Controls.Add(Me.BtnLook_History)
        Me.Panel2.Controls.Add(Me.btnfind_dj)
        Me.Panel2.Controls.Add(Me.BtnDj_Down)
        Me.Panel2.Controls.Add(Me.BtnDj_Up)
        Me.Panel2.Controls.Add(Me.btngxwl_find)
        Me.Panel2.Controls.Add(Me.btnlookscjd)
        Me.Panel2.Controls.Add(Me.BtnEdit)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(935, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(809, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(74, 30)
        Me.BtnHelp.TabIndex = 10
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(722, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 9
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnscjfb
        '
        Me.btnscjfb.AutoSize = True
        Me.btnscjfb.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnscjfb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnscjfb.Location = New System.Drawing.Point(642, 5)
        Me.btnscjfb.Name = "btnscjfb"
        Me.btnscjfb.Size = New System.Drawing.Size(80, 30)
        Me.btnscjfb.TabIndex = 8
        Me.btnscjfb.Text = "生产计划表"
        Me.btnscjfb.UseVisualStyleBackColor = True
        '
        'BtnLook_History
        '
        Me.BtnLook_History.AutoSize = True
        Me.BtnLook_History.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLook_History.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_History.Location = New System.Drawing.Point(555, 5)
        Me.BtnLook_History.Name = "BtnLook_History"
        Me.BtnLook_History.Size = New System.Drawing.Size(87, 30)
        Me.BtnLook_History.TabIndex = 7
        Me.BtnLook_History.Text = "查看单据历史"
        Me.BtnLook_History.UseVisualStyleBackColor = True
        '
        'btnfind_dj
        '
        Me.btnfind_dj.AutoSize = True
        Me.btnfind_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnfind_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfind_dj.Location = New System.Drawing.Point(474, 5)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(81, 30)
        Me.btnfind_dj.TabIndex = 6
        Me.btnfind_dj.Text = "F5 查找单据"
        Me.btnfind_dj.UseVisualStyleBackColor = True
        '
        'BtnDj_Down
        '
        Me.BtnDj_Down.AutoSize = True
        Me.BtnDj_Down.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Down.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Down.Location = New System.Drawing.Point(406, 5)
        Me.BtnDj_Down.Name = "BtnDj_Down"
        Me.BtnDj_Down.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Down.TabIndex = 5
        Me.BtnDj_Down.Text = "F4 下单"
        Me.BtnDj_Down.UseVisualStyleBackColor = True
        '
        'BtnDj_Up
        '
        Me.BtnDj_Up.AutoSize = True
        Me.BtnDj_Up.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Up.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Up.Location = New System.Drawing.Point(338, 5)
        Me.BtnDj_Up.Name = "BtnDj_Up"
        Me.BtnDj_Up.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Up.TabIndex = 4
        Me.BtnDj_Up.Text = "F3 上单"
        Me.BtnDj_Up.UseVisualStyleBackColor = True
        '
        'btngxwl_find
        '
        Me.btngxwl_find.AutoSize = True
        Me.btngxwl_find.Dock = System.Windows.Forms.DockStyle.Left
        Me.btngxwl_find.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btngxwl_find.Location = New System.Drawing.Point(251, 5)
        Me.btngxwl_find.Name = "btngxwl_find"
        Me.btngxwl_find.Size = New System.Drawing.Size(87, 30)
        Me.btngxwl_find.TabIndex = 3
        Me.btngxwl_find.Text = "工序物料管理"
        Me.btngxwl_find.UseVisualStyleBackColor = True
        '
        'btnlookscjd
        '
        Me.btnlookscjd.AutoSize = True
        Me.btnlookscjd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookscjd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookscjd.Location = New System.Drawing.Point(140, 5)
        Me.btnlookscjd.Name = "btnlookscjd"
        Me.btnlookscjd.Size = New System.Drawing.Size(111, 30)
        Me.btnlookscjd.TabIndex = 2
        Me.btnlookscjd.Text = "查看生产进度明细"
        Me.btnlookscjd.UseVisualStyleBackColor = True
        '
        'BtnEdit
        '
        Me.BtnEdit.AutoSize = True
        Me.BtnEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEdit.Location = New System.Drawing.Point(72, 5)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(68, 30)
        Me.BtnEdit.TabIndex = 1
        Me.BtnEdit.Text = "&F 功能▼"
        Me.BtnEdit.UseVisualStyleBackColor = True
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
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.ToolStripMenuItem2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(173, 198)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(169, 6)
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(169, 6)
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(169, 6)
        '
        '上移ToolStripMenuItem
        '
        Me.上移ToolStripMenuItem.Name = "上移ToolStripMenuItem"
        Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.上移ToolStripMenuItem.Text = "上移"
        '
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(939, 35)
        Me.Panel1.TabIndex = 777
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "产品生产流程表"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(939, 44)
        Me.Pan_btn.TabIndex = 0
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 79)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 571)
        Me.panmenu.TabIndex = 779
        '
        'DGV
        '
        Me.DGV.AllowDrop = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Alow_Select_cpbh_Flag = True
        Me.DGV.BackgroundColor = System.Drawing.Color.Silver
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV.Location = New System.Drawing.Point(8, 386)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(931, 264)
        Me.DGV.TabIndex = 0
        '
        'Pansend
        '
        Me.Pansend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pansend.Controls.Add(Me.Pansendstate)
        Me.Pansend.Controls.Add(Me.Pansendywlx)
        Me.Pansend.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pansend.Location = New System.Drawing.Point(8, 313)
        Me.Pansend.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansend.Name = "Pansend"
        Me.Pansend.Size = New System.Drawing.Size(931, 35)
        Me.Pansend.TabIndex = 881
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
        Me.UC_ywdj_pic_list1.Location = New System.Drawing.Point(8, 348)
        Me.UC_ywdj_pic_list1.Name = "UC_ywdj_pic_list1"
        Me.UC_ywdj_pic_list1.Size = New System.Drawing.Size(931, 38)
        Me.UC_ywdj_pic_list1.TabIndex = 883
        Me.UC_ywdj_pic_list1.Visible = False
        Me.UC_ywdj_pic_list1.Work_db_flag = False
        '
        'frmyw_sclcb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 650)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.UC_ywdj_pic_list1)
        Me.Controls.Add(Me.Pansend)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_sclcb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品生产流程表"
        Me.ContextMenuStrip_scgxlc.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Pansh.ResumeLayout(False)
        Me.Pansh.PerformLayout()
        Me.Panzf.ResumeLayout(False)
        Me.Panzf.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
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
