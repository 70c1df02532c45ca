Partial Class frmyw_xsckd_find
    Inherits System.Windows.Forms.Form

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_xsckd_find))
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pandj = New System.Windows.Forms.Panel()
        Me.cmbfplx = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbsfkp = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtwl_ydhm = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbwl_gs = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkdk_yjrq = New System.Windows.Forms.CheckBox()
        Me.dtpdk_yjrq1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpdk_yjrq2 = New System.Windows.Forms.DateTimePicker()
        Me.cmbdk_flag = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnselect_xsdd_djbh = New System.Windows.Forms.Button()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.chkTH_True = New System.Windows.Forms.CheckBox()
        Me.chkTH_False = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Optdispmode_tj = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_mx = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_dj = New System.Windows.Forms.RadioButton()
        Me.chkzt_ZFDJ = New System.Windows.Forms.CheckBox()
        Me.chkzt_YXDJ = New System.Windows.Forms.CheckBox()
        Me.optdjtype_ydd = New System.Windows.Forms.RadioButton()
        Me.optdjtype_zsd = New System.Windows.Forms.RadioButton()
        Me.cmbjsr = New lanrinia.comboboxYG()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.txtxsdd_djbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_scrwd_djbh = New System.Windows.Forms.Button()
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.CmbDjState = New System.Windows.Forms.ComboBox()
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PanPC = New System.Windows.Forms.Panel()
        Me.txtPC = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnfind_sp = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.btnprn_mult = New System.Windows.Forms.Button()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btndj_cxzf = New System.Windows.Forms.Button()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.btndj_zf = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.更改单据状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnDjsh = New System.Windows.Forms.Button()
        Me.BtnCxsh = New System.Windows.Forms.Button()
        Me.btndelydd = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.btncopydj = New System.Windows.Forms.Button()
        Me.BtnChg = New System.Windows.Forms.Button()
        Me.btnaddth = New System.Windows.Forms.Button()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip更改 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改物流信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改到款状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbxs_type = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Pandj.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanPC.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_btn.SuspendLayout()
        Me.ContextMenuStrip更改.SuspendLayout()
        Me.SuspendLayout()
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(7, 201)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(4)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(559, 134)
        Me.UC_find_windows_sp1.TabIndex = 1
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(1133, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 15
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.cmbxs_type)
        Me.Pandj.Controls.Add(Me.Label20)
        Me.Pandj.Controls.Add(Me.cmbfplx)
        Me.Pandj.Controls.Add(Me.Label19)
        Me.Pandj.Controls.Add(Me.cmbsfkp)
        Me.Pandj.Controls.Add(Me.Label12)
        Me.Pandj.Controls.Add(Me.txtwl_ydhm)
        Me.Pandj.Controls.Add(Me.Label18)
        Me.Pandj.Controls.Add(Me.cmbwl_gs)
        Me.Pandj.Controls.Add(Me.Label17)
        Me.Pandj.Controls.Add(Me.chkdk_yjrq)
        Me.Pandj.Controls.Add(Me.dtpdk_yjrq1)
        Me.Pandj.Controls.Add(Me.dtpdk_yjrq2)
        Me.Pandj.Controls.Add(Me.cmbdk_flag)
        Me.Pandj.Controls.Add(Me.Label16)
        Me.Pandj.Controls.Add(Me.btnselect_xsdd_djbh)
        Me.Pandj.Controls.Add(Me.Uc_kh1)
        Me.Pandj.Controls.Add(Me.BtnSelect_yggh)
        Me.Pandj.Controls.Add(Me.chkTH_True)
        Me.Pandj.Controls.Add(Me.chkTH_False)
        Me.Pandj.Controls.Add(Me.Panel5)
        Me.Pandj.Controls.Add(Me.chkzt_ZFDJ)
        Me.Pandj.Controls.Add(Me.chkzt_YXDJ)
        Me.Pandj.Controls.Add(Me.optdjtype_ydd)
        Me.Pandj.Controls.Add(Me.optdjtype_zsd)
        Me.Pandj.Controls.Add(Me.cmbjsr)
        Me.Pandj.Controls.Add(Me.cmbdjbz)
        Me.Pandj.Controls.Add(Me.txtxsdd_djbh)
        Me.Pandj.Controls.Add(Me.BtnSelect_scrwd_djbh)
        Me.Pandj.Controls.Add(Me.txtscrwdh)
        Me.Pandj.Controls.Add(Me.CmbDjState)
        Me.Pandj.Controls.Add(Me.cmbck)
        Me.Pandj.Controls.Add(Me.DTPrq1)
        Me.Pandj.Controls.Add(Me.DTPrq2)
        Me.Pandj.Controls.Add(Me.Txtdjbh)
        Me.Pandj.Controls.Add(Me.Label14)
        Me.Pandj.Controls.Add(Me.Label15)
        Me.Pandj.Controls.Add(Me.PanPC)
        Me.Pandj.Controls.Add(Me.Label5)
        Me.Pandj.Controls.Add(Me.Label9)
        Me.Pandj.Controls.Add(Me.Label6)
        Me.Pandj.Controls.Add(Me.Label11)
        Me.Pandj.Controls.Add(Me.Label8)
        Me.Pandj.Controls.Add(Me.btnfind_sp)
        Me.Pandj.Controls.Add(Me.Label4)
        Me.Pandj.Controls.Add(Me.Label3)
        Me.Pandj.Controls.Add(Me.Label2)
        Me.Pandj.Controls.Add(Me.Label7)
        Me.Pandj.Controls.Add(Me.Label1)
        Me.Pandj.Controls.Add(Me.Label10)
        Me.Pandj.Controls.Add(Me.Label29)
        Me.Pandj.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pandj.Location = New System.Drawing.Point(0, 0)
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(1033, 198)
        Me.Pandj.TabIndex = 0
        '
        'cmbfplx
        '
        Me.cmbfplx.FormattingEnabled = True
        Me.cmbfplx.Location = New System.Drawing.Point(872, 90)
        Me.cmbfplx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbfplx.Name = "cmbfplx"
        Me.cmbfplx.Size = New System.Drawing.Size(122, 20)
        Me.cmbfplx.TabIndex = 885
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(808, 98)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 12)
        Me.Label19.TabIndex = 886
        Me.Label19.Text = "发票类型:"
        '
        'cmbsfkp
        '
        Me.cmbsfkp.FormattingEnabled = True
        Me.cmbsfkp.Location = New System.Drawing.Point(872, 62)
        Me.cmbsfkp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbsfkp.Name = "cmbsfkp"
        Me.cmbsfkp.Size = New System.Drawing.Size(122, 20)
        Me.cmbsfkp.TabIndex = 883
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(808, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 884
        Me.Label12.Text = "是否开票:"
        '
        'txtwl_ydhm
        '
        Me.txtwl_ydhm.Location = New System.Drawing.Point(872, 171)
        Me.txtwl_ydhm.Margin = New System.Windows.Forms.Padding(2)
        Me.txtwl_ydhm.Name = "txtwl_ydhm"
        Me.txtwl_ydhm.Size = New System.Drawing.Size(119, 21)
        Me.txtwl_ydhm.TabIndex = 881
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(808, 177)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 12)
        Me.Label18.TabIndex = 882
        Me.Label18.Text = "运单号码:"
        '
        'cmbwl_gs
        '
        Me.cmbwl_gs.FormattingEnabled = True
        Me.cmbwl_gs.Location = New System.Drawing.Point(676, 170)
        Me.cmbwl_gs.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbwl_gs.Name = "cmbwl_gs"
        Me.cmbwl_gs.Size = New System.Drawing.Size(122, 20)
        Me.cmbwl_gs.TabIndex = 879
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(609, 177)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 12)
        Me.Label17.TabIndex = 880
        Me.Label17.Text = "物流公司:"
        '
        'chkdk_yjrq
        '
        Me.chkdk_yjrq.AutoSize = True
        Me.chkdk_yjrq.Location = New System.Drawing.Point(611, 149)
        Me.chkdk_yjrq.Name = "chkdk_yjrq"
        Me.chkdk_yjrq.Size = New System.Drawing.Size(102, 16)
        Me.chkdk_yjrq.TabIndex = 878
        Me.chkdk_yjrq.Text = "预计到款日期:"
        Me.chkdk_yjrq.UseVisualStyleBackColor = True
        '
        'dtpdk_yjrq1
        '
        Me.dtpdk_yjrq1.CustomFormat = "yyyy-MM-dd"
        Me.dtpdk_yjrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpdk_yjrq1.Location = New System.Drawing.Point(719, 144)
        Me.dtpdk_yjrq1.Name = "dtpdk_yjrq1"
        Me.dtpdk_yjrq1.Size = New System.Drawing.Size(102, 21)
        Me.dtpdk_yjrq1.TabIndex = 874
        '
        'dtpdk_yjrq2
        '
        Me.dtpdk_yjrq2.CustomFormat = "yyyy-MM-dd"
        Me.dtpdk_yjrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpdk_yjrq2.Location = New System.Drawing.Point(827, 144)
        Me.dtpdk_yjrq2.Name = "dtpdk_yjrq2"
        Me.dtpdk_yjrq2.Size = New System.Drawing.Size(102, 21)
        Me.dtpdk_yjrq2.TabIndex = 875
        '
        'cmbdk_flag
        '
        Me.cmbdk_flag.FormattingEnabled = True
        Me.cmbdk_flag.Location = New System.Drawing.Point(676, 118)
        Me.cmbdk_flag.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdk_flag.Name = "cmbdk_flag"
        Me.cmbdk_flag.Size = New System.Drawing.Size(122, 20)
        Me.cmbdk_flag.TabIndex = 872
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(609, 126)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 12)
        Me.Label16.TabIndex = 873
        Me.Label16.Text = "到款状态:"
        '
        'btnselect_xsdd_djbh
        '
        Me.btnselect_xsdd_djbh.Image = My.Resources.Resources.放大镜
        Me.btnselect_xsdd_djbh.Location = New System.Drawing.Point(550, 170)
        Me.btnselect_xsdd_djbh.Name = "btnselect_xsdd_djbh"
        Me.btnselect_xsdd_djbh.Size = New System.Drawing.Size(28, 21)
        Me.btnselect_xsdd_djbh.TabIndex = 871
        Me.btnselect_xsdd_djbh.UseVisualStyleBackColor = True
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(35, 118)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(269, 26)
        Me.Uc_kh1.TabIndex = 870
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(802, 16)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(25, 19)
        Me.BtnSelect_yggh.TabIndex = 869
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'chkTH_True
        '
        Me.chkTH_True.AutoSize = True
        Me.chkTH_True.Checked = True
        Me.chkTH_True.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTH_True.Location = New System.Drawing.Point(164, 100)
        Me.chkTH_True.Name = "chkTH_True"
        Me.chkTH_True.Size = New System.Drawing.Size(48, 16)
        Me.chkTH_True.TabIndex = 6
        Me.chkTH_True.Text = "退货"
        Me.chkTH_True.UseVisualStyleBackColor = True
        '
        'chkTH_False
        '
        Me.chkTH_False.AutoSize = True
        Me.chkTH_False.Checked = True
        Me.chkTH_False.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTH_False.Location = New System.Drawing.Point(83, 100)
        Me.chkTH_False.Name = "chkTH_False"
        Me.chkTH_False.Size = New System.Drawing.Size(48, 16)
        Me.chkTH_False.TabIndex = 5
        Me.chkTH_False.Text = "正常"
        Me.chkTH_False.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Optdispmode_tj)
        Me.Panel5.Controls.Add(Me.Optdispmode_mx)
        Me.Panel5.Controls.Add(Me.Optdispmode_dj)
        Me.Panel5.Location = New System.Drawing.Point(79, 50)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(256, 24)
        Me.Panel5.TabIndex = 2
        '
        'Optdispmode_tj
        '
        Me.Optdispmode_tj.AutoSize = True
        Me.Optdispmode_tj.Location = New System.Drawing.Point(176, 6)
        Me.Optdispmode_tj.Name = "Optdispmode_tj"
        Me.Optdispmode_tj.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_tj.TabIndex = 2
        Me.Optdispmode_tj.Text = "商品汇总"
        Me.Optdispmode_tj.UseVisualStyleBackColor = True
        '
        'Optdispmode_mx
        '
        Me.Optdispmode_mx.AutoSize = True
        Me.Optdispmode_mx.Location = New System.Drawing.Point(85, 6)
        Me.Optdispmode_mx.Name = "Optdispmode_mx"
        Me.Optdispmode_mx.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_mx.TabIndex = 1
        Me.Optdispmode_mx.Text = "商品明细"
        Me.Optdispmode_mx.UseVisualStyleBackColor = True
        '
        'Optdispmode_dj
        '
        Me.Optdispmode_dj.AutoSize = True
        Me.Optdispmode_dj.Checked = True
        Me.Optdispmode_dj.Location = New System.Drawing.Point(5, 6)
        Me.Optdispmode_dj.Name = "Optdispmode_dj"
        Me.Optdispmode_dj.Size = New System.Drawing.Size(47, 16)
        Me.Optdispmode_dj.TabIndex = 0
        Me.Optdispmode_dj.TabStop = True
        Me.Optdispmode_dj.Text = "单据"
        Me.Optdispmode_dj.UseVisualStyleBackColor = True
        '
        'chkzt_ZFDJ
        '
        Me.chkzt_ZFDJ.AutoSize = True
        Me.chkzt_ZFDJ.Checked = True
        Me.chkzt_ZFDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_ZFDJ.Location = New System.Drawing.Point(164, 78)
        Me.chkzt_ZFDJ.Name = "chkzt_ZFDJ"
        Me.chkzt_ZFDJ.Size = New System.Drawing.Size(72, 16)
        Me.chkzt_ZFDJ.TabIndex = 4
        Me.chkzt_ZFDJ.Text = "作废单据"
        Me.chkzt_ZFDJ.UseVisualStyleBackColor = True
        '
        'chkzt_YXDJ
        '
        Me.chkzt_YXDJ.AutoSize = True
        Me.chkzt_YXDJ.Checked = True
        Me.chkzt_YXDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_YXDJ.Location = New System.Drawing.Point(83, 78)
        Me.chkzt_YXDJ.Name = "chkzt_YXDJ"
        Me.chkzt_YXDJ.Size = New System.Drawing.Size(72, 16)
        Me.chkzt_YXDJ.TabIndex = 3
        Me.chkzt_YXDJ.Text = "有效单据"
        Me.chkzt_YXDJ.UseVisualStyleBackColor = True
        '
        'optdjtype_ydd
        '
        Me.optdjtype_ydd.AutoSize = True
        Me.optdjtype_ydd.Location = New System.Drawing.Point(164, 33)
        Me.optdjtype_ydd.Name = "optdjtype_ydd"
        Me.optdjtype_ydd.Size = New System.Drawing.Size(71, 16)
        Me.optdjtype_ydd.TabIndex = 1
        Me.optdjtype_ydd.Text = "待审核单"
        Me.optdjtype_ydd.UseVisualStyleBackColor = True
        '
        'optdjtype_zsd
        '
        Me.optdjtype_zsd.AutoSize = True
        Me.optdjtype_zsd.Checked = True
        Me.optdjtype_zsd.Location = New System.Drawing.Point(83, 34)
        Me.optdjtype_zsd.Name = "optdjtype_zsd"
        Me.optdjtype_zsd.Size = New System.Drawing.Size(59, 16)
        Me.optdjtype_zsd.TabIndex = 0
        Me.optdjtype_zsd.TabStop = True
        Me.optdjtype_zsd.Text = "正式单"
        Me.optdjtype_zsd.UseVisualStyleBackColor = True
        '
        'cmbjsr
        '
        Me.cmbjsr.FormattingEnabled = True
        Me.cmbjsr.Location = New System.Drawing.Point(676, 16)
        Me.cmbjsr.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbjsr.Name = "cmbjsr"
        Me.cmbjsr.Size = New System.Drawing.Size(122, 20)
        Me.cmbjsr.TabIndex = 16
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(676, 39)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(122, 20)
        Me.cmbdjbz.TabIndex = 17
        '
        'txtxsdd_djbh
        '
        Me.txtxsdd_djbh.Location = New System.Drawing.Point(430, 170)
        Me.txtxsdd_djbh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtxsdd_djbh.Name = "txtxsdd_djbh"
        Me.txtxsdd_djbh.Size = New System.Drawing.Size(119, 21)
        Me.txtxsdd_djbh.TabIndex = 15
        '
        'BtnSelect_scrwd_djbh
        '
        Me.BtnSelect_scrwd_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_scrwd_djbh.Location = New System.Drawing.Point(550, 143)
        Me.BtnSelect_scrwd_djbh.Name = "BtnSelect_scrwd_djbh"
        Me.BtnSelect_scrwd_djbh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_scrwd_djbh.TabIndex = 14
        Me.BtnSelect_scrwd_djbh.UseVisualStyleBackColor = True
        '
        'txtscrwdh
        '
        Me.txtscrwdh.Location = New System.Drawing.Point(430, 144)
        Me.txtscrwdh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.txtscrwdh.Size = New System.Drawing.Size(119, 21)
        Me.txtscrwdh.TabIndex = 13
        '
        'CmbDjState
        '
        Me.CmbDjState.FormattingEnabled = True
        Me.CmbDjState.Location = New System.Drawing.Point(430, 66)
        Me.CmbDjState.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbDjState.Name = "CmbDjState"
        Me.CmbDjState.Size = New System.Drawing.Size(150, 20)
        Me.CmbDjState.TabIndex = 10
        '
        'cmbck
        '
        Me.cmbck.FormattingEnabled = True
        Me.cmbck.Location = New System.Drawing.Point(430, 40)
        Me.cmbck.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbck.Name = "cmbck"
        Me.cmbck.Size = New System.Drawing.Size(150, 20)
        Me.cmbck.TabIndex = 9
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(430, 90)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(150, 21)
        Me.DTPrq1.TabIndex = 11
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(430, 117)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(150, 21)
        Me.DTPrq2.TabIndex = 12
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtdjbh.Location = New System.Drawing.Point(430, 14)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.Size = New System.Drawing.Size(150, 21)
        Me.Txtdjbh.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 101)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 789
        Me.Label14.Text = "退货状态:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(621, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 788
        Me.Label15.Text = "经手人:"
        '
        'PanPC
        '
        Me.PanPC.Controls.Add(Me.txtPC)
        Me.PanPC.Controls.Add(Me.Label13)
        Me.PanPC.Location = New System.Drawing.Point(611, 88)
        Me.PanPC.Margin = New System.Windows.Forms.Padding(2)
        Me.PanPC.Name = "PanPC"
        Me.PanPC.Size = New System.Drawing.Size(192, 24)
        Me.PanPC.TabIndex = 19
        '
        'txtPC
        '
        Me.txtPC.Location = New System.Drawing.Point(65, 2)
        Me.txtPC.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPC.Name = "txtPC"
        Me.txtPC.Size = New System.Drawing.Size(122, 21)
        Me.txtPC.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 12)
        Me.Label13.TabIndex = 782
        Me.Label13.Text = "批次:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(345, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 780
        Me.Label5.Text = "销售订单单号:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(610, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 779
        Me.Label9.Text = "单据备注:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(345, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 12)
        Me.Label6.TabIndex = 775
        Me.Label6.Text = "生产任务单号:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(368, 70)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 761
        Me.Label11.Text = "单据状态:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(390, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 12)
        Me.Label8.TabIndex = 757
        Me.Label8.Text = "仓库:"
        '
        'btnfind_sp
        '
        Me.btnfind_sp.Location = New System.Drawing.Point(20, 173)
        Me.btnfind_sp.Margin = New System.Windows.Forms.Padding(2)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(134, 22)
        Me.btnfind_sp.TabIndex = 20
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 671
        Me.Label4.Text = "显示方式:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 663
        Me.Label3.Text = "单据状态:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 662
        Me.Label2.Text = "单据类型:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(17, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 12)
        Me.Label7.TabIndex = 661
        Me.Label7.Text = "单据条件"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(390, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(368, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 658
        Me.Label10.Text = "单据编号:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(333, 96)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(95, 12)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "制单日期  起始:"
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "查询销售出库单"
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(1065, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 14
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'btnprn_mult
        '
        Me.btnprn_mult.AutoSize = True
        Me.btnprn_mult.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnprn_mult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnprn_mult.Location = New System.Drawing.Point(978, 5)
        Me.btnprn_mult.Name = "btnprn_mult"
        Me.btnprn_mult.Size = New System.Drawing.Size(87, 30)
        Me.btnprn_mult.TabIndex = 13
        Me.btnprn_mult.Text = "批量打印单据"
        Me.btnprn_mult.UseVisualStyleBackColor = True
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 79)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1033, 342)
        Me.Pan_find.TabIndex = 0
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(891, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 12
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btndj_cxzf
        '
        Me.btndj_cxzf.AutoSize = True
        Me.btndj_cxzf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_cxzf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_cxzf.Location = New System.Drawing.Point(823, 5)
        Me.btndj_cxzf.Name = "btndj_cxzf"
        Me.btndj_cxzf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_cxzf.TabIndex = 11
        Me.btndj_cxzf.Text = "撤消作废"
        Me.btndj_cxzf.UseVisualStyleBackColor = True
        Me.btndj_cxzf.Visible = False
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(1033, 35)
        Me.Panmain.TabIndex = 31
        '
        'btndj_zf
        '
        Me.btndj_zf.AutoSize = True
        Me.btndj_zf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_zf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_zf.Location = New System.Drawing.Point(755, 5)
        Me.btndj_zf.Name = "btndj_zf"
        Me.btndj_zf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_zf.TabIndex = 10
        Me.btndj_zf.Text = "作废单据"
        Me.btndj_zf.UseVisualStyleBackColor = True
        Me.btndj_zf.Visible = False
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.AutoSize = True
        Me.BtnSelect_djbh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_djbh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnSelect_djbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(687, 5)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(68, 30)
        Me.BtnSelect_djbh.TabIndex = 9
        Me.BtnSelect_djbh.Text = "选择单据"
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        Me.BtnSelect_djbh.Visible = False
        '
        '更改单据状态ToolStripMenuItem
        '
        Me.更改单据状态ToolStripMenuItem.Name = "更改单据状态ToolStripMenuItem"
        Me.更改单据状态ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.更改单据状态ToolStripMenuItem.Text = "更改单据状态"
        '
        'BtnDjsh
        '
        Me.BtnDjsh.AutoSize = True
        Me.BtnDjsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDjsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDjsh.Location = New System.Drawing.Point(619, 5)
        Me.BtnDjsh.Name = "BtnDjsh"
        Me.BtnDjsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnDjsh.TabIndex = 8
        Me.BtnDjsh.Text = "审核单据"
        Me.BtnDjsh.UseVisualStyleBackColor = True
        '
        'BtnCxsh
        '
        Me.BtnCxsh.AutoSize = True
        Me.BtnCxsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnCxsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCxsh.Location = New System.Drawing.Point(551, 5)
        Me.BtnCxsh.Name = "BtnCxsh"
        Me.BtnCxsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnCxsh.TabIndex = 7
        Me.BtnCxsh.Text = "撤消审核"
        Me.BtnCxsh.UseVisualStyleBackColor = True
        '
        'btndelydd
        '
        Me.btndelydd.AutoSize = True
        Me.btndelydd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndelydd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelydd.Location = New System.Drawing.Point(464, 5)
        Me.btndelydd.Name = "btndelydd"
        Me.btndelydd.Size = New System.Drawing.Size(87, 30)
        Me.btndelydd.TabIndex = 6
        Me.btndelydd.Text = "删除待审核单"
        Me.btndelydd.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 421)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1033, 164)
        Me.Panel4.TabIndex = 32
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
        Me.DGV.Location = New System.Drawing.Point(0, 0)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1033, 164)
        Me.DGV.TabIndex = 0
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.btnprn_mult)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btndj_cxzf)
        Me.Pan_btn.Controls.Add(Me.btndj_zf)
        Me.Pan_btn.Controls.Add(Me.BtnSelect_djbh)
        Me.Pan_btn.Controls.Add(Me.BtnDjsh)
        Me.Pan_btn.Controls.Add(Me.BtnCxsh)
        Me.Pan_btn.Controls.Add(Me.btndelydd)
        Me.Pan_btn.Controls.Add(Me.btncopydj)
        Me.Pan_btn.Controls.Add(Me.BtnChg)
        Me.Pan_btn.Controls.Add(Me.btnaddth)
        Me.Pan_btn.Controls.Add(Me.btnadd)
        Me.Pan_btn.Controls.Add(Me.btnlook)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Pan_btn.Size = New System.Drawing.Size(1033, 44)
        Me.Pan_btn.TabIndex = 1
        '
        'btncopydj
        '
        Me.btncopydj.AutoSize = True
        Me.btncopydj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btncopydj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncopydj.Location = New System.Drawing.Point(389, 5)
        Me.btncopydj.Name = "btncopydj"
        Me.btncopydj.Size = New System.Drawing.Size(75, 30)
        Me.btncopydj.TabIndex = 5
        Me.btncopydj.Text = "&C 复制单据"
        Me.btncopydj.UseVisualStyleBackColor = True
        '
        'BtnChg
        '
        Me.BtnChg.AutoSize = True
        Me.BtnChg.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnChg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg.Location = New System.Drawing.Point(321, 5)
        Me.BtnChg.Name = "BtnChg"
        Me.BtnChg.Size = New System.Drawing.Size(68, 30)
        Me.BtnChg.TabIndex = 4
        Me.BtnChg.Text = "更改▼"
        Me.BtnChg.UseVisualStyleBackColor = True
        '
        'btnaddth
        '
        Me.btnaddth.AutoSize = True
        Me.btnaddth.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnaddth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnaddth.Location = New System.Drawing.Point(234, 5)
        Me.btnaddth.Name = "btnaddth"
        Me.btnaddth.Size = New System.Drawing.Size(87, 30)
        Me.btnaddth.TabIndex = 3
        Me.btnaddth.Text = "&T 新增退货单"
        Me.btnaddth.UseVisualStyleBackColor = True
        '
        'btnadd
        '
        Me.btnadd.AutoSize = True
        Me.btnadd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnadd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnadd.Location = New System.Drawing.Point(147, 5)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(87, 30)
        Me.btnadd.TabIndex = 2
        Me.btnadd.Text = "&A 新增出库单"
        Me.btnadd.UseVisualStyleBackColor = True
        '
        'btnlook
        '
        Me.btnlook.AutoSize = True
        Me.btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook.Location = New System.Drawing.Point(72, 5)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(75, 30)
        Me.btnlook.TabIndex = 1
        Me.btnlook.Text = "&L 查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(4, 5)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(68, 30)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        'ContextMenuStrip更改
        '
        Me.ContextMenuStrip更改.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据备注ToolStripMenuItem, Me.更改单据状态ToolStripMenuItem, Me.更改物流信息ToolStripMenuItem, Me.更改到款状态ToolStripMenuItem})
        Me.ContextMenuStrip更改.Name = "ContextMenuStrip更改"
        Me.ContextMenuStrip更改.Size = New System.Drawing.Size(209, 92)
        '
        '更改物流信息ToolStripMenuItem
        '
        Me.更改物流信息ToolStripMenuItem.Name = "更改物流信息ToolStripMenuItem"
        Me.更改物流信息ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.更改物流信息ToolStripMenuItem.Text = "更改物流信息"
        '
        '更改到款状态ToolStripMenuItem
        '
        Me.更改到款状态ToolStripMenuItem.Name = "更改到款状态ToolStripMenuItem"
        Me.更改到款状态ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.更改到款状态ToolStripMenuItem.Text = "更改到款状态和开票信息"
        '
        'cmbxs_type
        '
        Me.cmbxs_type.FormattingEnabled = True
        Me.cmbxs_type.Location = New System.Drawing.Point(872, 33)
        Me.cmbxs_type.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbxs_type.Name = "cmbxs_type"
        Me.cmbxs_type.Size = New System.Drawing.Size(122, 20)
        Me.cmbxs_type.TabIndex = 888
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(808, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 12)
        Me.Label20.TabIndex = 887
        Me.Label20.Text = "销售类型:"
        '
        'frmyw_xsckd_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1033, 585)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_xsckd_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "查询销售出库单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.PanPC.ResumeLayout(False)
        Me.PanPC.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        Me.ContextMenuStrip更改.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
