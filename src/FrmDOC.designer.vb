Partial Class FrmDOC
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDOC))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCpbh = New System.Windows.Forms.TextBox()
        Me.Txtxsj = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Txtcpmc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtGgxh = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtFzbh1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CmbDw = New System.Windows.Forms.ComboBox()
        Me.Txtjhj = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Chkstop_flag = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Cmbcd = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Cmbhjh = New System.Windows.Forms.ComboBox()
        Me.Paninfo1 = New System.Windows.Forms.Panel()
        Me.txtwjgdj = New System.Windows.Forms.TextBox()
        Me.ChkWjg_Flag = New System.Windows.Forms.CheckBox()
        Me.btnselectdw = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.btnDOC_Set = New System.Windows.Forms.Button()
        Me.Uc_Gys1 = New Uc_Gys()
        Me.txtFzbh2 = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.BtnLb_GEt = New System.Windows.Forms.Button()
        Me.txtdpzl = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbLb = New ComboBoxTreeView()
        Me.Txtkcxx = New System.Windows.Forms.TextBox()
        Me.Txtkcsx = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Txtcbj = New System.Windows.Forms.TextBox()
        Me.lbcbj = New System.Windows.Forms.Label()
        Me.Paninfo2 = New System.Windows.Forms.Panel()
        Me.txtwjgs = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Paninfo3 = New System.Windows.Forms.Panel()
        Me.lbdqrq = New System.Windows.Forms.Label()
        Me.txtScrq = New System.Windows.Forms.TextBox()
        Me.DTPscrq = New System.Windows.Forms.DateTimePicker()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmbzjlb = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtbzq = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btnselectcz = New System.Windows.Forms.Button()
        Me.btnselectcd = New System.Windows.Forms.Button()
        Me.btnselectpp = New System.Windows.Forms.Button()
        Me.btnselecthjh = New System.Windows.Forms.Button()
        Me.Btnselect_qtsx = New System.Windows.Forms.Button()
        Me.cmbcz = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbqtsx = New ComboBoxTreeView()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmbpp = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LbSou_Spbh = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.PanLeft = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.DGVfzb = New System.Windows.Forms.DataGridView()
        Me.Chkfzb_Lock = New System.Windows.Forms.CheckBox()
        Me.TabSP = New System.Windows.Forms.TabControl()
        Me.TabPage_kc = New System.Windows.Forms.TabPage()
        Me.BtnSL_Cgdd_mx = New System.Windows.Forms.Button()
        Me.BtnSL_Xsdd_mx = New System.Windows.Forms.Button()
        Me.btnlookjqsmx = New System.Windows.Forms.Button()
        Me.txtjqs = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.btnhelp_xql = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DGVkcsl = New System.Windows.Forms.DataGridView()
        Me.Lbqc_kc = New System.Windows.Forms.Label()
        Me.btnlookxqlbdmxb = New System.Windows.Forms.Button()
        Me.BtnChg_xql = New System.Windows.Forms.Button()
        Me.BtnChg_Cbdj = New System.Windows.Forms.Button()
        Me.BtnSL_Scrw_Look = New System.Windows.Forms.Button()
        Me.BtnSL_Cgdd_Look = New System.Windows.Forms.Button()
        Me.BtnSL_Xsdd_Look = New System.Windows.Forms.Button()
        Me.TxtXql = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtSL_xsdd = New System.Windows.Forms.TextBox()
        Me.TxtSL_Scrw = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtSL_Cgdd = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtCreatSj = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtChgSj = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtZhjhsj = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtzhjhj = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TabPage_ZZSP = New System.Windows.Forms.TabPage()
        Me.Dgvzzqd = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnZzqd_Set = New System.Windows.Forms.Button()
        Me.btncmp_zzcp_kzzs = New System.Windows.Forms.Button()
        Me.BtnDgvzzqdSet = New System.Windows.Forms.Button()
        Me.BtnZzqd_Prn = New System.Windows.Forms.Button()
        Me.btnhelp_zzqd = New System.Windows.Forms.Button()
        Me.TabPage_dw2 = New System.Windows.Forms.TabPage()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtDw2Hsl = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Cmbdw2 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage_pc = New System.Windows.Forms.TabPage()
        Me.DgvPC = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnPc_HB = New System.Windows.Forms.Button()
        Me.BtnPC_ChgName = New System.Windows.Forms.Button()
        Me.BtnPC_Chgrq = New System.Windows.Forms.Button()
        Me.BtnPC_Prn = New System.Windows.Forms.Button()
        Me.btnhelp_pc = New System.Windows.Forms.Button()
        Me.TabPage_XLH = New System.Windows.Forms.TabPage()
        Me.DGVXLH = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.nudxlh_rec_num = New System.Windows.Forms.NumericUpDown()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtxlh = New System.Windows.Forms.TextBox()
        Me.btnxlh_find = New System.Windows.Forms.Button()
        Me.BtnXlh_look_dj = New System.Windows.Forms.Button()
        Me.btnhelp_xlh = New System.Windows.Forms.Button()
        Me.TabPage_khjg = New System.Windows.Forms.TabPage()
        Me.DGVkhjg = New System.Windows.Forms.DataGridView()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Btnkhjg_add = New System.Windows.Forms.Button()
        Me.Btnkhjg_chg = New System.Windows.Forms.Button()
        Me.Btnkhjg_del = New System.Windows.Forms.Button()
        Me.Btnkhjg_cls = New System.Windows.Forms.Button()
        Me.TabPage_gysjg = New System.Windows.Forms.TabPage()
        Me.DGVgysjg = New System.Windows.Forms.DataGridView()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Btngysjg_add = New System.Windows.Forms.Button()
        Me.Btngysjg_chg = New System.Windows.Forms.Button()
        Me.Btngysjg_del = New System.Windows.Forms.Button()
        Me.Btngysjg_cls = New System.Windows.Forms.Button()
        Me.TabPage_scgxlc = New System.Windows.Forms.TabPage()
        Me.DgvScgxlc = New System.Windows.Forms.DataGridView()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.BtnScgxlc_in_from_jjgz = New System.Windows.Forms.Button()
        Me.BtnScgxlc_movedown = New System.Windows.Forms.Button()
        Me.BtnScgxlc_moveup = New System.Windows.Forms.Button()
        Me.BtnScgxlc_Prn = New System.Windows.Forms.Button()
        Me.btnhelp_scgx = New System.Windows.Forms.Button()
        Me.TabPage_gy = New System.Windows.Forms.TabPage()
        Me.cmbscgy5 = New System.Windows.Forms.ComboBox()
        Me.cmbscgy4 = New System.Windows.Forms.ComboBox()
        Me.cmbscgy3 = New System.Windows.Forms.ComboBox()
        Me.cmbscgy2 = New System.Windows.Forms.ComboBox()
        Me.cmbscgy1 = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TabPage_jjgz = New System.Windows.Forms.TabPage()
        Me.DgvJJGZ = New System.Windows.Forms.DataGridView()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.BtnJJGZ_in_from_scgxlc = New System.Windows.Forms.Button()
        Me.BtnJJGZ_moveDown = New System.Windows.Forms.Button()
        Me.BtnJJGZ_moveUp = New System.Windows.Forms.Button()
        Me.BtnJJGZ_Prn = New System.Windows.Forms.Button()
        Me.btnhelp_jjgz = New System.Windows.Forms.Button()
        Me.TabPage_pic = New System.Windows.Forms.TabPage()
        Me.UC_imglist1 = New UC_imglist()
        Me.TabPage_spjj = New System.Windows.Forms.TabPage()
        Me.Txtspjj = New System.Windows.Forms.RichTextBox()
        Me.TabPage_doc = New System.Windows.Forms.TabPage()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.BtnDoc_Open4 = New System.Windows.Forms.Button()
        Me.TxtDoc_Path4 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtDoc_Name4 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.BtnDoc_Open3 = New System.Windows.Forms.Button()
        Me.TxtDoc_Path3 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtDoc_Name3 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.BtnDoc_Open2 = New System.Windows.Forms.Button()
        Me.TxtDoc_Path2 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtDoc_Name2 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.BtnDoc_Open1 = New System.Windows.Forms.Button()
        Me.TxtDoc_Path1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtDoc_Name1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BtnDoc_Select4 = New System.Windows.Forms.Button()
        Me.BtnDoc_Select3 = New System.Windows.Forms.Button()
        Me.BtnDoc_Select2 = New System.Windows.Forms.Button()
        Me.BtnDoc_Select1 = New System.Windows.Forms.Button()
        Me.Paninfo = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnChg = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnCls = New System.Windows.Forms.Button()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Save_xx_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bh_Add_1_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.获取商品新的编号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.自动生成新的商品编号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timelivdog = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip_richtextbox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.richtextbox_复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.richtextbox_剪切ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.richtextbox_粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Paninfo1.SuspendLayout()
        Me.Paninfo2.SuspendLayout()
        Me.Paninfo3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanLeft.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DGVfzb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSP.SuspendLayout()
        Me.TabPage_kc.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGVkcsl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_ZZSP.SuspendLayout()
        CType(Me.Dgvzzqd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPage_dw2.SuspendLayout()
        Me.TabPage_pc.SuspendLayout()
        CType(Me.DgvPC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TabPage_XLH.SuspendLayout()
        CType(Me.DGVXLH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.nudxlh_rec_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_khjg.SuspendLayout()
        CType(Me.DGVkhjg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.TabPage_gysjg.SuspendLayout()
        CType(Me.DGVgysjg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.TabPage_scgxlc.SuspendLayout()
        CType(Me.DgvScgxlc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.TabPage_gy.SuspendLayout()
        Me.TabPage_jjgz.SuspendLayout()
        CType(Me.DgvJJGZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        Me.TabPage_pic.SuspendLayout()
        Me.TabPage_spjj.SuspendLayout()
        Me.TabPage_doc.SuspendLayout()
        Me.Paninfo.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip_richtextbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "*产品编号:"
        '
        'TxtCpbh
        '
        Me.TxtCpbh.Location = New System.Drawing.Point(86, 10)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.TxtCpbh.Size = New System.Drawing.Size(144, 21)
        Me.TxtCpbh.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtCpbh, "敲回车键，读取商品")
        '
        'Txtxsj
        '
        Me.Txtxsj.Location = New System.Drawing.Point(86, 166)
        Me.Txtxsj.Name = "Txtxsj"
        Me.Txtxsj.Size = New System.Drawing.Size(88, 21)
        Me.Txtxsj.TabIndex = 10
        Me.Txtxsj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "销售价:"
        '
        'Txtcpmc
        '
        Me.Txtcpmc.Location = New System.Drawing.Point(86, 63)
        Me.Txtcpmc.Name = "Txtcpmc"
        Me.Txtcpmc.Size = New System.Drawing.Size(302, 21)
        Me.Txtcpmc.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 600
        Me.Label4.Text = "*产品名称:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "*产品类别:"
        '
        'TxtGgxh
        '
        Me.TxtGgxh.Location = New System.Drawing.Point(86, 114)
        Me.TxtGgxh.Name = "TxtGgxh"
        Me.TxtGgxh.Size = New System.Drawing.Size(302, 21)
        Me.TxtGgxh.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "规格型号:"
        '
        'TxtFzbh1
        '
        Me.TxtFzbh1.Location = New System.Drawing.Point(86, 37)
        Me.TxtFzbh1.Name = "TxtFzbh1"
        Me.TxtFzbh1.Size = New System.Drawing.Size(144, 21)
        Me.TxtFzbh1.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "辅助编号:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(38, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 12)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "*单位:"
        '
        'CmbDw
        '
        Me.CmbDw.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbDw.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDw.FormattingEnabled = True
        Me.CmbDw.Location = New System.Drawing.Point(86, 141)
        Me.CmbDw.Name = "CmbDw"
        Me.CmbDw.Size = New System.Drawing.Size(88, 20)
        Me.CmbDw.TabIndex = 9
        '
        'Txtjhj
        '
        Me.Txtjhj.Location = New System.Drawing.Point(86, 193)
        Me.Txtjhj.Name = "Txtjhj"
        Me.Txtjhj.Size = New System.Drawing.Size(88, 21)
        Me.Txtjhj.TabIndex = 11
        Me.Txtjhj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(32, 201)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 12)
        Me.Label22.TabIndex = 39
        Me.Label22.Text = "进货价:"
        '
        'Chkstop_flag
        '
        Me.Chkstop_flag.AutoSize = True
        Me.Chkstop_flag.Location = New System.Drawing.Point(15, 10)
        Me.Chkstop_flag.Name = "Chkstop_flag"
        Me.Chkstop_flag.Size = New System.Drawing.Size(72, 16)
        Me.Chkstop_flag.TabIndex = 0
        Me.Chkstop_flag.Text = "停用产品"
        Me.Chkstop_flag.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "产地:"
        '
        'Cmbcd
        '
        Me.Cmbcd.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.Cmbcd.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Cmbcd.FormattingEnabled = True
        Me.Cmbcd.Location = New System.Drawing.Point(79, 32)
        Me.Cmbcd.Name = "Cmbcd"
        Me.Cmbcd.Size = New System.Drawing.Size(160, 20)
        Me.Cmbcd.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 12)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "货架号:"
        '
        'Cmbhjh
        '
        Me.Cmbhjh.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.Cmbhjh.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Cmbhjh.FormattingEnabled = True
        Me.Cmbhjh.Location = New System.Drawing.Point(79, 82)
        Me.Cmbhjh.Name = "Cmbhjh"
        Me.Cmbhjh.Size = New System.Drawing.Size(160, 20)
        Me.Cmbhjh.TabIndex = 6
        '
        'Paninfo1
        '
        Me.Paninfo1.BackColor = System.Drawing.Color.Transparent
        Me.Paninfo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Paninfo1.Controls.Add(Me.txtwjgdj)
        Me.Paninfo1.Controls.Add(Me.ChkWjg_Flag)
        Me.Paninfo1.Controls.Add(Me.btnselectdw)
        Me.Paninfo1.Controls.Add(Me.CmbDw)
        Me.Paninfo1.Controls.Add(Me.Label11)
        Me.Paninfo1.Controls.Add(Me.Label53)
        Me.Paninfo1.Controls.Add(Me.btnDOC_Set)
        Me.Paninfo1.Controls.Add(Me.Uc_Gys1)
        Me.Paninfo1.Controls.Add(Me.txtFzbh2)
        Me.Paninfo1.Controls.Add(Me.Txtjhj)
        Me.Paninfo1.Controls.Add(Me.BtnSelect_cpbh)
        Me.Paninfo1.Controls.Add(Me.Label22)
        Me.Paninfo1.Controls.Add(Me.BtnLb_GEt)
        Me.Paninfo1.Controls.Add(Me.Txtxsj)
        Me.Paninfo1.Controls.Add(Me.txtdpzl)
        Me.Paninfo1.Controls.Add(Me.Label9)
        Me.Paninfo1.Controls.Add(Me.TxtGgxh)
        Me.Paninfo1.Controls.Add(Me.Label3)
        Me.Paninfo1.Controls.Add(Me.Label1)
        Me.Paninfo1.Controls.Add(Me.TxtCpbh)
        Me.Paninfo1.Controls.Add(Me.Label7)
        Me.Paninfo1.Controls.Add(Me.CmbLb)
        Me.Paninfo1.Controls.Add(Me.TxtFzbh1)
        Me.Paninfo1.Controls.Add(Me.Label4)
        Me.Paninfo1.Controls.Add(Me.Label10)
        Me.Paninfo1.Controls.Add(Me.Txtcpmc)
        Me.Paninfo1.Controls.Add(Me.Label5)
        Me.Paninfo1.Location = New System.Drawing.Point(7, 10)
        Me.Paninfo1.Name = "Paninfo1"
        Me.Paninfo1.Size = New System.Drawing.Size(404, 335)
        Me.Paninfo1.TabIndex = 0
        '
        'txtwjgdj
        '
        Me.txtwjgdj.Location = New System.Drawing.Point(248, 283)
        Me.txtwjgdj.Name = "txtwjgdj"
        Me.txtwjgdj.Size = New System.Drawing.Size(88, 21)
        Me.txtwjgdj.TabIndex = 15
        Me.txtwjgdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkWjg_Flag
        '
        Me.ChkWjg_Flag.AutoSize = True
        Me.ChkWjg_Flag.Location = New System.Drawing.Point(86, 288)
        Me.ChkWjg_Flag.Name = "ChkWjg_Flag"
        Me.ChkWjg_Flag.Size = New System.Drawing.Size(156, 16)
        Me.ChkWjg_Flag.TabIndex = 14
        Me.ChkWjg_Flag.Text = "外加工产品，加工单价："
        Me.ChkWjg_Flag.UseVisualStyleBackColor = True
        '
        'btnselectdw
        '
        Me.btnselectdw.Image = My.Resources.Resources.放大镜
        Me.btnselectdw.Location = New System.Drawing.Point(181, 141)
        Me.btnselectdw.Name = "btnselectdw"
        Me.btnselectdw.Size = New System.Drawing.Size(26, 19)
        Me.btnselectdw.TabIndex = 769
        Me.btnselectdw.TabStop = False
        Me.btnselectdw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnselectdw.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(238, 18)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(17, 12)
        Me.Label53.TabIndex = 1
        Me.Label53.Text = "F1"
        '
        'btnDOC_Set
        '
        Me.btnDOC_Set.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnDOC_Set.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDOC_Set.Location = New System.Drawing.Point(310, 11)
        Me.btnDOC_Set.Name = "btnDOC_Set"
        Me.btnDOC_Set.Size = New System.Drawing.Size(26, 21)
        Me.btnDOC_Set.TabIndex = 2
        Me.btnDOC_Set.TabStop = False
        Me.btnDOC_Set.Text = "▼"
        Me.btnDOC_Set.UseVisualStyleBackColor = True
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(30, 219)
        Me.Uc_Gys1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(359, 24)
        Me.Uc_Gys1.TabIndex = 12
        '
        'txtFzbh2
        '
        Me.txtFzbh2.Location = New System.Drawing.Point(236, 38)
        Me.txtFzbh2.Name = "txtFzbh2"
        Me.txtFzbh2.Size = New System.Drawing.Size(152, 21)
        Me.txtFzbh2.TabIndex = 4
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(261, 11)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(42, 21)
        Me.BtnSelect_cpbh.TabIndex = 1
        Me.BtnSelect_cpbh.TabStop = False
        Me.BtnSelect_cpbh.Text = "F2"
        Me.BtnSelect_cpbh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'BtnLb_GEt
        '
        Me.BtnLb_GEt.Image = My.Resources.Resources.放大镜
        Me.BtnLb_GEt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLb_GEt.Location = New System.Drawing.Point(348, 89)
        Me.BtnLb_GEt.Name = "BtnLb_GEt"
        Me.BtnLb_GEt.Size = New System.Drawing.Size(40, 21)
        Me.BtnLb_GEt.TabIndex = 7
        Me.BtnLb_GEt.TabStop = False
        Me.BtnLb_GEt.Text = "F4"
        Me.BtnLb_GEt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLb_GEt.UseVisualStyleBackColor = True
        '
        'txtdpzl
        '
        Me.txtdpzl.Location = New System.Drawing.Point(86, 252)
        Me.txtdpzl.Name = "txtdpzl"
        Me.txtdpzl.Size = New System.Drawing.Size(88, 21)
        Me.txtdpzl.TabIndex = 13
        Me.txtdpzl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 260)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "单品重量:"
        '
        'CmbLb
        '
        Me.CmbLb.Allow_New_LB = False
        Me.CmbLb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbLb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLb.FormattingEnabled = True
        Me.CmbLb.Location = New System.Drawing.Point(86, 90)
        Me.CmbLb.Name = "CmbLb"
        Me.CmbLb.Size = New System.Drawing.Size(257, 20)
        Me.CmbLb.TabIndex = 6
        '
        'Txtkcxx
        '
        Me.Txtkcxx.Location = New System.Drawing.Point(79, 158)
        Me.Txtkcxx.Name = "Txtkcxx"
        Me.Txtkcxx.Size = New System.Drawing.Size(160, 21)
        Me.Txtkcxx.TabIndex = 11
        Me.Txtkcxx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txtkcsx
        '
        Me.Txtkcsx.Location = New System.Drawing.Point(79, 132)
        Me.Txtkcsx.Name = "Txtkcsx"
        Me.Txtkcsx.Size = New System.Drawing.Size(160, 21)
        Me.Txtkcsx.TabIndex = 10
        Me.Txtkcsx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(12, 139)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 12)
        Me.Label36.TabIndex = 37
        Me.Label36.Text = "库存上限:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(36, 165)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 12)
        Me.Label37.TabIndex = 35
        Me.Label37.Text = "下限:"
        '
        'Txtcbj
        '
        Me.Txtcbj.Location = New System.Drawing.Point(438, 33)
        Me.Txtcbj.Name = "Txtcbj"
        Me.Txtcbj.ReadOnly = True
        Me.Txtcbj.Size = New System.Drawing.Size(72, 21)
        Me.Txtcbj.TabIndex = 1
        Me.Txtcbj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbcbj
        '
        Me.lbcbj.AutoSize = True
        Me.lbcbj.Location = New System.Drawing.Point(374, 41)
        Me.lbcbj.Name = "lbcbj"
        Me.lbcbj.Size = New System.Drawing.Size(59, 12)
        Me.lbcbj.TabIndex = 39
        Me.lbcbj.Text = "成本单价:"
        '
        'Paninfo2
        '
        Me.Paninfo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Paninfo2.Controls.Add(Me.Chkstop_flag)
        Me.Paninfo2.Location = New System.Drawing.Point(413, 10)
        Me.Paninfo2.Name = "Paninfo2"
        Me.Paninfo2.Size = New System.Drawing.Size(301, 32)
        Me.Paninfo2.TabIndex = 2
        '
        'txtwjgs
        '
        Me.txtwjgs.Location = New System.Drawing.Point(438, 152)
        Me.txtwjgs.Name = "txtwjgs"
        Me.txtwjgs.ReadOnly = True
        Me.txtwjgs.Size = New System.Drawing.Size(59, 21)
        Me.txtwjgs.TabIndex = 13
        Me.txtwjgs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(374, 160)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(59, 12)
        Me.Label44.TabIndex = 93
        Me.Label44.Text = "外加工数:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(6, 23)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(119, 12)
        Me.Label27.TabIndex = 73
        Me.Label27.Text = "带 * 号的项目不能空"
        '
        'Paninfo3
        '
        Me.Paninfo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Paninfo3.Controls.Add(Me.lbdqrq)
        Me.Paninfo3.Controls.Add(Me.txtScrq)
        Me.Paninfo3.Controls.Add(Me.DTPscrq)
        Me.Paninfo3.Controls.Add(Me.Label49)
        Me.Paninfo3.Controls.Add(Me.Label51)
        Me.Paninfo3.Controls.Add(Me.Label47)
        Me.Paninfo3.Controls.Add(Me.cmbzjlb)
        Me.Paninfo3.Controls.Add(Me.Label43)
        Me.Paninfo3.Controls.Add(Me.txtbzq)
        Me.Paninfo3.Controls.Add(Me.Label35)
        Me.Paninfo3.Controls.Add(Me.btnselectcz)
        Me.Paninfo3.Controls.Add(Me.btnselectcd)
        Me.Paninfo3.Controls.Add(Me.btnselectpp)
        Me.Paninfo3.Controls.Add(Me.btnselecthjh)
        Me.Paninfo3.Controls.Add(Me.Btnselect_qtsx)
        Me.Paninfo3.Controls.Add(Me.cmbcz)
        Me.Paninfo3.Controls.Add(Me.Label12)
        Me.Paninfo3.Controls.Add(Me.cmbqtsx)
        Me.Paninfo3.Controls.Add(Me.Label48)
        Me.Paninfo3.Controls.Add(Me.cmbpp)
        Me.Paninfo3.Controls.Add(Me.Label23)
        Me.Paninfo3.Controls.Add(Me.Cmbhjh)
        Me.Paninfo3.Controls.Add(Me.Cmbcd)
        Me.Paninfo3.Controls.Add(Me.Label8)
        Me.Paninfo3.Controls.Add(Me.Label6)
        Me.Paninfo3.Controls.Add(Me.Txtkcsx)
        Me.Paninfo3.Controls.Add(Me.Label36)
        Me.Paninfo3.Controls.Add(Me.Txtkcxx)
        Me.Paninfo3.Controls.Add(Me.Label37)
        Me.Paninfo3.Location = New System.Drawing.Point(413, 44)
        Me.Paninfo3.Name = "Paninfo3"
        Me.Paninfo3.Size = New System.Drawing.Size(301, 301)
        Me.Paninfo3.TabIndex = 0
        '
        'lbdqrq
        '
        Me.lbdqrq.AutoSize = True
        Me.lbdqrq.Location = New System.Drawing.Point(77, 275)
        Me.lbdqrq.Name = "lbdqrq"
        Me.lbdqrq.Size = New System.Drawing.Size(59, 12)
        Me.lbdqrq.TabIndex = 17
        Me.lbdqrq.Text = "到期日期:"
        '
        'txtScrq
        '
        Me.txtScrq.Location = New System.Drawing.Point(79, 216)
        Me.txtScrq.Name = "txtScrq"
        Me.txtScrq.Size = New System.Drawing.Size(160, 21)
        Me.txtScrq.TabIndex = 13
        Me.txtScrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DTPscrq
        '
        Me.DTPscrq.CustomFormat = "yyyy-MM-dd"
        Me.DTPscrq.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPscrq.Location = New System.Drawing.Point(244, 215)
        Me.DTPscrq.Name = "DTPscrq"
        Me.DTPscrq.Size = New System.Drawing.Size(16, 21)
        Me.DTPscrq.TabIndex = 14
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 222)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(59, 12)
        Me.Label49.TabIndex = 110
        Me.Label49.Text = "生产日期:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(12, 275)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(59, 12)
        Me.Label51.TabIndex = 109
        Me.Label51.Text = "到期日期:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(246, 249)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(17, 12)
        Me.Label47.TabIndex = 16
        Me.Label47.Text = "月"
        '
        'cmbzjlb
        '
        Me.cmbzjlb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbzjlb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbzjlb.FormattingEnabled = True
        Me.cmbzjlb.Location = New System.Drawing.Point(79, 185)
        Me.cmbzjlb.Name = "cmbzjlb"
        Me.cmbzjlb.Size = New System.Drawing.Size(160, 20)
        Me.cmbzjlb.TabIndex = 12
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 191)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(59, 12)
        Me.Label43.TabIndex = 105
        Me.Label43.Text = "质检类别:"
        '
        'txtbzq
        '
        Me.txtbzq.Location = New System.Drawing.Point(79, 243)
        Me.txtbzq.Name = "txtbzq"
        Me.txtbzq.Size = New System.Drawing.Size(160, 21)
        Me.txtbzq.TabIndex = 15
        Me.txtbzq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(24, 249)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 12)
        Me.Label35.TabIndex = 103
        Me.Label35.Text = "保质期:"
        '
        'btnselectcz
        '
        Me.btnselectcz.Image = My.Resources.Resources.放大镜
        Me.btnselectcz.Location = New System.Drawing.Point(246, 6)
        Me.btnselectcz.Name = "btnselectcz"
        Me.btnselectcz.Size = New System.Drawing.Size(26, 19)
        Me.btnselectcz.TabIndex = 1
        Me.btnselectcz.TabStop = False
        Me.btnselectcz.UseVisualStyleBackColor = True
        '
        'btnselectcd
        '
        Me.btnselectcd.Image = My.Resources.Resources.放大镜
        Me.btnselectcd.Location = New System.Drawing.Point(246, 31)
        Me.btnselectcd.Name = "btnselectcd"
        Me.btnselectcd.Size = New System.Drawing.Size(26, 19)
        Me.btnselectcd.TabIndex = 3
        Me.btnselectcd.TabStop = False
        Me.btnselectcd.UseVisualStyleBackColor = True
        '
        'btnselectpp
        '
        Me.btnselectpp.Image = My.Resources.Resources.放大镜
        Me.btnselectpp.Location = New System.Drawing.Point(246, 57)
        Me.btnselectpp.Name = "btnselectpp"
        Me.btnselectpp.Size = New System.Drawing.Size(26, 19)
        Me.btnselectpp.TabIndex = 5
        Me.btnselectpp.TabStop = False
        Me.btnselectpp.UseVisualStyleBackColor = True
        '
        'btnselecthjh
        '
        Me.btnselecthjh.Image = My.Resources.Resources.放大镜
        Me.btnselecthjh.Location = New System.Drawing.Point(246, 82)
        Me.btnselecthjh.Name = "btnselecthjh"
        Me.btnselecthjh.Size = New System.Drawing.Size(26, 19)
        Me.btnselecthjh.TabIndex = 7
        Me.btnselecthjh.TabStop = False
        Me.btnselecthjh.UseVisualStyleBackColor = True
        '
        'Btnselect_qtsx
        '
        Me.Btnselect_qtsx.Image = My.Resources.Resources.放大镜
        Me.Btnselect_qtsx.Location = New System.Drawing.Point(246, 107)
        Me.Btnselect_qtsx.Name = "Btnselect_qtsx"
        Me.Btnselect_qtsx.Size = New System.Drawing.Size(26, 19)
        Me.Btnselect_qtsx.TabIndex = 9
        Me.Btnselect_qtsx.TabStop = False
        Me.Btnselect_qtsx.UseVisualStyleBackColor = True
        '
        'cmbcz
        '
        Me.cmbcz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbcz.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbcz.FormattingEnabled = True
        Me.cmbcz.Location = New System.Drawing.Point(79, 7)
        Me.cmbcz.Name = "cmbcz"
        Me.cmbcz.Size = New System.Drawing.Size(160, 20)
        Me.cmbcz.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(36, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 97
        Me.Label12.Text = "材质:"
        '
        'cmbqtsx
        '
        Me.cmbqtsx.Allow_New_LB = False
        Me.cmbqtsx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbqtsx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbqtsx.FormattingEnabled = True
        Me.cmbqtsx.Location = New System.Drawing.Point(79, 107)
        Me.cmbqtsx.Name = "cmbqtsx"
        Me.cmbqtsx.Size = New System.Drawing.Size(160, 20)
        Me.cmbqtsx.TabIndex = 8
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(12, 113)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(59, 12)
        Me.Label48.TabIndex = 95
        Me.Label48.Text = "其它属性:"
        '
        'cmbpp
        '
        Me.cmbpp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbpp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbpp.FormattingEnabled = True
        Me.cmbpp.Location = New System.Drawing.Point(79, 57)
        Me.cmbpp.Name = "cmbpp"
        Me.cmbpp.Size = New System.Drawing.Size(160, 20)
        Me.cmbpp.TabIndex = 4
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(36, 63)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 12)
        Me.Label23.TabIndex = 93
        Me.Label23.Text = "品牌:"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.LbSou_Spbh)
        Me.Panel5.Controls.Add(Me.LBmain)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(985, 8)
        Me.Panel5.TabIndex = 95
        Me.Panel5.Visible = False
        '
        'LbSou_Spbh
        '
        Me.LbSou_Spbh.AutoSize = True
        Me.LbSou_Spbh.Location = New System.Drawing.Point(185, 13)
        Me.LbSou_Spbh.Name = "LbSou_Spbh"
        Me.LbSou_Spbh.Size = New System.Drawing.Size(71, 12)
        Me.LbSou_Spbh.TabIndex = 1
        Me.LbSou_Spbh.Text = "原产品编号:"
        Me.LbSou_Spbh.Visible = False
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(12, 12)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(93, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "增加商品"
        '
        'PanLeft
        '
        Me.PanLeft.Controls.Add(Me.GroupBox1)
        Me.PanLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanLeft.Location = New System.Drawing.Point(0, 8)
        Me.PanLeft.Name = "PanLeft"
        Me.PanLeft.Size = New System.Drawing.Size(262, 689)
        Me.PanLeft.TabIndex = 97
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.BtnDgvSet)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.DGVfzb)
        Me.GroupBox1.Controls.Add(Me.Chkfzb_Lock)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 641)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(5, 605)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(75, 26)
        Me.BtnDgvSet.TabIndex = 13
        Me.BtnDgvSet.Text = "表格设置 &T"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(101, 12)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "辅助查询表(F10):"
        '
        'DGVfzb
        '
        Me.DGVfzb.AllowUserToAddRows = False
        Me.DGVfzb.AllowUserToDeleteRows = False
        Me.DGVfzb.AllowUserToOrderColumns = True
        Me.DGVfzb.AllowUserToResizeRows = False
        Me.DGVfzb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVfzb.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGVfzb.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVfzb.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGVfzb.Location = New System.Drawing.Point(2, 29)
        Me.DGVfzb.Name = "DGVfzb"
        Me.DGVfzb.ReadOnly = True
        Me.DGVfzb.RowTemplate.Height = 23
        Me.DGVfzb.Size = New System.Drawing.Size(246, 547)
        Me.DGVfzb.TabIndex = 2
        '
        'Chkfzb_Lock
        '
        Me.Chkfzb_Lock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Chkfzb_Lock.AutoSize = True
        Me.Chkfzb_Lock.Location = New System.Drawing.Point(5, 585)
        Me.Chkfzb_Lock.Name = "Chkfzb_Lock"
        Me.Chkfzb_Lock.Size = New System.Drawing.Size(84, 16)
        Me.Chkfzb_Lock.TabIndex = 1
        Me.Chkfzb_Lock.Text = "锁定表格 &L"
        Me.Chkfzb_Lock.UseVisualStyleBackColor = True
        '
        'TabSP
        '
        Me.TabSP.Controls.Add(Me.TabPage_kc)
        Me.TabSP.Controls.Add(Me.TabPage_ZZSP)
        Me.TabSP.Controls.Add(Me.TabPage_dw2)
        Me.TabSP.Controls.Add(Me.TabPage_pc)
        Me.TabSP.Controls.Add(Me.TabPage_XLH)
        Me.TabSP.Controls.Add(Me.TabPage_khjg)
        Me.TabSP.Controls.Add(Me.TabPage_gysjg)
        Me.TabSP.Controls.Add(Me.TabPage_scgxlc)
        Me.TabSP.Controls.Add(Me.TabPage_gy)
        Me.TabSP.Controls.Add(Me.TabPage_jjgz)
        Me.TabSP.Controls.Add(Me.TabPage_pic)
        Me.TabSP.Controls.Add(Me.TabPage_spjj)
        Me.TabSP.Controls.Add(Me.TabPage_doc)
        Me.TabSP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabSP.Location = New System.Drawing.Point(0, 353)
        Me.TabSP.Name = "TabSP"
        Me.TabSP.SelectedIndex = 0
        Me.TabSP.Size = New System.Drawing.Size(723, 280)
        Me.TabSP.TabIndex = 4
        '
        'TabPage_kc
        '
        Me.TabPage_kc.Controls.Add(Me.BtnSL_Cgdd_mx)
        Me.TabPage_kc.Controls.Add(Me.BtnSL_Xsdd_mx)
        Me.TabPage_kc.Controls.Add(Me.btnlookjqsmx)
        Me.TabPage_kc.Controls.Add(Me.txtjqs)
        Me.TabPage_kc.Controls.Add(Me.Label46)
        Me.TabPage_kc.Controls.Add(Me.btnhelp_xql)
        Me.TabPage_kc.Controls.Add(Me.txtwjgs)
        Me.TabPage_kc.Controls.Add(Me.Label44)
        Me.TabPage_kc.Controls.Add(Me.Panel2)
        Me.TabPage_kc.Controls.Add(Me.btnlookxqlbdmxb)
        Me.TabPage_kc.Controls.Add(Me.BtnChg_xql)
        Me.TabPage_kc.Controls.Add(Me.BtnChg_Cbdj)
        Me.TabPage_kc.Controls.Add(Me.BtnSL_Scrw_Look)
        Me.TabPage_kc.Controls.Add(Me.BtnSL_Cgdd_Look)
        Me.TabPage_kc.Controls.Add(Me.BtnSL_Xsdd_Look)
        Me.TabPage_kc.Controls.Add(Me.TxtXql)
        Me.TabPage_kc.Controls.Add(Me.Label15)
        Me.TabPage_kc.Controls.Add(Me.TxtSL_xsdd)
        Me.TabPage_kc.Controls.Add(Me.TxtSL_Scrw)
        Me.TabPage_kc.Controls.Add(Me.Label16)
        Me.TabPage_kc.Controls.Add(Me.Label17)
        Me.TabPage_kc.Controls.Add(Me.TxtSL_Cgdd)
        Me.TabPage_kc.Controls.Add(Me.Label18)
        Me.TabPage_kc.Controls.Add(Me.txtCreatSj)
        Me.TabPage_kc.Controls.Add(Me.Label45)
        Me.TabPage_kc.Controls.Add(Me.Txtcbj)
        Me.TabPage_kc.Controls.Add(Me.txtChgSj)
        Me.TabPage_kc.Controls.Add(Me.lbcbj)
        Me.TabPage_kc.Controls.Add(Me.Label42)
        Me.TabPage_kc.Controls.Add(Me.txtZhjhsj)
        Me.TabPage_kc.Controls.Add(Me.Label34)
        Me.TabPage_kc.Controls.Add(Me.txtzhjhj)
        Me.TabPage_kc.Controls.Add(Me.Label31)
        Me.TabPage_kc.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_kc.Name = "TabPage_kc"
        Me.TabPage_kc.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_kc.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_kc.TabIndex = 0
        Me.TabPage_kc.Text = "库存情况"
        Me.TabPage_kc.UseVisualStyleBackColor = True
        '
        'BtnSL_Cgdd_mx
        '
        Me.BtnSL_Cgdd_mx.AutoSize = True
        Me.BtnSL_Cgdd_mx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSL_Cgdd_mx.Location = New System.Drawing.Point(557, 105)
        Me.BtnSL_Cgdd_mx.Name = "BtnSL_Cgdd_mx"
        Me.BtnSL_Cgdd_mx.Size = New System.Drawing.Size(39, 22)
        Me.BtnSL_Cgdd_mx.TabIndex = 104
        Me.BtnSL_Cgdd_mx.Text = "明细"
        Me.BtnSL_Cgdd_mx.UseVisualStyleBackColor = True
        '
        'BtnSL_Xsdd_mx
        '
        Me.BtnSL_Xsdd_mx.AutoSize = True
        Me.BtnSL_Xsdd_mx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSL_Xsdd_mx.Location = New System.Drawing.Point(557, 81)
        Me.BtnSL_Xsdd_mx.Name = "BtnSL_Xsdd_mx"
        Me.BtnSL_Xsdd_mx.Size = New System.Drawing.Size(39, 22)
        Me.BtnSL_Xsdd_mx.TabIndex = 103
        Me.BtnSL_Xsdd_mx.Text = "明细"
        Me.BtnSL_Xsdd_mx.UseVisualStyleBackColor = True
        '
        'btnlookjqsmx
        '
        Me.btnlookjqsmx.AutoSize = True
        Me.btnlookjqsmx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookjqsmx.Location = New System.Drawing.Point(609, 152)
        Me.btnlookjqsmx.Name = "btnlookjqsmx"
        Me.btnlookjqsmx.Size = New System.Drawing.Size(39, 22)
        Me.btnlookjqsmx.TabIndex = 15
        Me.btnlookjqsmx.Text = "明细"
        Me.btnlookjqsmx.UseVisualStyleBackColor = True
        '
        'txtjqs
        '
        Me.txtjqs.Location = New System.Drawing.Point(556, 152)
        Me.txtjqs.Name = "txtjqs"
        Me.txtjqs.ReadOnly = True
        Me.txtjqs.Size = New System.Drawing.Size(47, 21)
        Me.txtjqs.TabIndex = 14
        Me.txtjqs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(505, 158)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(47, 12)
        Me.Label46.TabIndex = 102
        Me.Label46.Text = "借取数:"
        '
        'btnhelp_xql
        '
        Me.btnhelp_xql.Location = New System.Drawing.Point(599, 57)
        Me.btnhelp_xql.Name = "btnhelp_xql"
        Me.btnhelp_xql.Size = New System.Drawing.Size(35, 22)
        Me.btnhelp_xql.TabIndex = 6
        Me.btnhelp_xql.Text = "帮助"
        Me.btnhelp_xql.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DGVkcsl)
        Me.Panel2.Controls.Add(Me.Lbqc_kc)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(337, 248)
        Me.Panel2.TabIndex = 99
        '
        'DGVkcsl
        '
        Me.DGVkcsl.AllowUserToAddRows = False
        Me.DGVkcsl.AllowUserToDeleteRows = False
        Me.DGVkcsl.AllowUserToOrderColumns = True
        Me.DGVkcsl.AllowUserToResizeRows = False
        Me.DGVkcsl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVkcsl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVkcsl.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGVkcsl.Location = New System.Drawing.Point(0, 0)
        Me.DGVkcsl.Name = "DGVkcsl"
        Me.DGVkcsl.ReadOnly = True
        Me.DGVkcsl.RowHeadersVisible = False
        Me.DGVkcsl.RowTemplate.Height = 23
        Me.DGVkcsl.Size = New System.Drawing.Size(337, 236)
        Me.DGVkcsl.TabIndex = 0
        '
        'Lbqc_kc
        '
        Me.Lbqc_kc.AutoSize = True
        Me.Lbqc_kc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Lbqc_kc.ForeColor = System.Drawing.Color.Blue
        Me.Lbqc_kc.Location = New System.Drawing.Point(0, 236)
        Me.Lbqc_kc.Name = "Lbqc_kc"
        Me.Lbqc_kc.Size = New System.Drawing.Size(305, 12)
        Me.Lbqc_kc.TabIndex = 73
        Me.Lbqc_kc.Text = "点击表格中""库存数量""进行录入，并可设置【成本单价】"
        '
        'btnlookxqlbdmxb
        '
        Me.btnlookxqlbdmxb.AutoSize = True
        Me.btnlookxqlbdmxb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookxqlbdmxb.Location = New System.Drawing.Point(557, 57)
        Me.btnlookxqlbdmxb.Name = "btnlookxqlbdmxb"
        Me.btnlookxqlbdmxb.Size = New System.Drawing.Size(39, 22)
        Me.btnlookxqlbdmxb.TabIndex = 5
        Me.btnlookxqlbdmxb.Text = "明细"
        Me.btnlookxqlbdmxb.UseVisualStyleBackColor = True
        '
        'BtnChg_xql
        '
        Me.BtnChg_xql.AutoSize = True
        Me.BtnChg_xql.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg_xql.Location = New System.Drawing.Point(516, 57)
        Me.BtnChg_xql.Name = "BtnChg_xql"
        Me.BtnChg_xql.Size = New System.Drawing.Size(39, 22)
        Me.BtnChg_xql.TabIndex = 4
        Me.BtnChg_xql.Text = "修改"
        Me.BtnChg_xql.UseVisualStyleBackColor = True
        '
        'BtnChg_Cbdj
        '
        Me.BtnChg_Cbdj.AutoSize = True
        Me.BtnChg_Cbdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg_Cbdj.Location = New System.Drawing.Point(516, 33)
        Me.BtnChg_Cbdj.Name = "BtnChg_Cbdj"
        Me.BtnChg_Cbdj.Size = New System.Drawing.Size(39, 22)
        Me.BtnChg_Cbdj.TabIndex = 2
        Me.BtnChg_Cbdj.Text = "修改"
        Me.BtnChg_Cbdj.UseVisualStyleBackColor = True
        '
        'BtnSL_Scrw_Look
        '
        Me.BtnSL_Scrw_Look.AutoSize = True
        Me.BtnSL_Scrw_Look.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSL_Scrw_Look.Location = New System.Drawing.Point(516, 129)
        Me.BtnSL_Scrw_Look.Name = "BtnSL_Scrw_Look"
        Me.BtnSL_Scrw_Look.Size = New System.Drawing.Size(39, 22)
        Me.BtnSL_Scrw_Look.TabIndex = 12
        Me.BtnSL_Scrw_Look.Text = "统计"
        Me.BtnSL_Scrw_Look.UseVisualStyleBackColor = True
        '
        'BtnSL_Cgdd_Look
        '
        Me.BtnSL_Cgdd_Look.AutoSize = True
        Me.BtnSL_Cgdd_Look.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSL_Cgdd_Look.Location = New System.Drawing.Point(516, 105)
        Me.BtnSL_Cgdd_Look.Name = "BtnSL_Cgdd_Look"
        Me.BtnSL_Cgdd_Look.Size = New System.Drawing.Size(39, 22)
        Me.BtnSL_Cgdd_Look.TabIndex = 10
        Me.BtnSL_Cgdd_Look.Text = "统计"
        Me.BtnSL_Cgdd_Look.UseVisualStyleBackColor = True
        '
        'BtnSL_Xsdd_Look
        '
        Me.BtnSL_Xsdd_Look.AutoSize = True
        Me.BtnSL_Xsdd_Look.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSL_Xsdd_Look.Location = New System.Drawing.Point(516, 81)
        Me.BtnSL_Xsdd_Look.Name = "BtnSL_Xsdd_Look"
        Me.BtnSL_Xsdd_Look.Size = New System.Drawing.Size(39, 22)
        Me.BtnSL_Xsdd_Look.TabIndex = 8
        Me.BtnSL_Xsdd_Look.Text = "统计"
        Me.BtnSL_Xsdd_Look.UseVisualStyleBackColor = True
        '
        'TxtXql
        '
        Me.TxtXql.Location = New System.Drawing.Point(438, 57)
        Me.TxtXql.Name = "TxtXql"
        Me.TxtXql.ReadOnly = True
        Me.TxtXql.Size = New System.Drawing.Size(72, 21)
        Me.TxtXql.TabIndex = 3
        Me.TxtXql.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(385, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "需求数:"
        '
        'TxtSL_xsdd
        '
        Me.TxtSL_xsdd.Location = New System.Drawing.Point(438, 81)
        Me.TxtSL_xsdd.Name = "TxtSL_xsdd"
        Me.TxtSL_xsdd.ReadOnly = True
        Me.TxtSL_xsdd.Size = New System.Drawing.Size(72, 21)
        Me.TxtSL_xsdd.TabIndex = 7
        Me.TxtSL_xsdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSL_Scrw
        '
        Me.TxtSL_Scrw.Location = New System.Drawing.Point(438, 129)
        Me.TxtSL_Scrw.Name = "TxtSL_Scrw"
        Me.TxtSL_Scrw.ReadOnly = True
        Me.TxtSL_Scrw.Size = New System.Drawing.Size(72, 21)
        Me.TxtSL_Scrw.TabIndex = 11
        Me.TxtSL_Scrw.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(362, 135)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 12)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "生产任务数:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(362, 111)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 12)
        Me.Label17.TabIndex = 90
        Me.Label17.Text = "采购订单数:"
        '
        'TxtSL_Cgdd
        '
        Me.TxtSL_Cgdd.Location = New System.Drawing.Point(438, 105)
        Me.TxtSL_Cgdd.Name = "TxtSL_Cgdd"
        Me.TxtSL_Cgdd.ReadOnly = True
        Me.TxtSL_Cgdd.Size = New System.Drawing.Size(72, 21)
        Me.TxtSL_Cgdd.TabIndex = 9
        Me.TxtSL_Cgdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(362, 87)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 12)
        Me.Label18.TabIndex = 89
        Me.Label18.Text = "销售订单数:"
        '
        'txtCreatSj
        '
        Me.txtCreatSj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCreatSj.Location = New System.Drawing.Point(438, 225)
        Me.txtCreatSj.Name = "txtCreatSj"
        Me.txtCreatSj.ReadOnly = True
        Me.txtCreatSj.Size = New System.Drawing.Size(211, 21)
        Me.txtCreatSj.TabIndex = 18
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(374, 232)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(59, 12)
        Me.Label45.TabIndex = 79
        Me.Label45.Text = "建档时间:"
        '
        'txtChgSj
        '
        Me.txtChgSj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtChgSj.Location = New System.Drawing.Point(438, 200)
        Me.txtChgSj.Name = "txtChgSj"
        Me.txtChgSj.ReadOnly = True
        Me.txtChgSj.Size = New System.Drawing.Size(211, 21)
        Me.txtChgSj.TabIndex = 17
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(351, 208)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(83, 12)
        Me.Label42.TabIndex = 77
        Me.Label42.Text = "最后变更时间:"
        '
        'txtZhjhsj
        '
        Me.txtZhjhsj.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtZhjhsj.Location = New System.Drawing.Point(438, 176)
        Me.txtZhjhsj.Name = "txtZhjhsj"
        Me.txtZhjhsj.ReadOnly = True
        Me.txtZhjhsj.Size = New System.Drawing.Size(211, 21)
        Me.txtZhjhsj.TabIndex = 16
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(351, 184)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(83, 12)
        Me.Label34.TabIndex = 75
        Me.Label34.Text = "最后进货时间:"
        '
        'txtzhjhj
        '
        Me.txtzhjhj.Location = New System.Drawing.Point(438, 10)
        Me.txtzhjhj.Name = "txtzhjhj"
        Me.txtzhjhj.ReadOnly = True
        Me.txtzhjhj.Size = New System.Drawing.Size(72, 21)
        Me.txtzhjhj.TabIndex = 0
        Me.txtzhjhj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(362, 18)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(71, 12)
        Me.Label31.TabIndex = 41
        Me.Label31.Text = "最后进货价:"
        '
        'TabPage_ZZSP
        '
        Me.TabPage_ZZSP.Controls.Add(Me.Dgvzzqd)
        Me.TabPage_ZZSP.Controls.Add(Me.Panel1)
        Me.TabPage_ZZSP.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_ZZSP.Name = "TabPage_ZZSP"
        Me.TabPage_ZZSP.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_ZZSP.TabIndex = 7
        Me.TabPage_ZZSP.Text = "组装清单"
        Me.TabPage_ZZSP.UseVisualStyleBackColor = True
        '
        'Dgvzzqd
        '
        Me.Dgvzzqd.AllowUserToAddRows = False
        Me.Dgvzzqd.AllowUserToDeleteRows = False
        Me.Dgvzzqd.AllowUserToOrderColumns = True
        Me.Dgvzzqd.AllowUserToResizeRows = False
        Me.Dgvzzqd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgvzzqd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgvzzqd.Location = New System.Drawing.Point(0, 0)
        Me.Dgvzzqd.Name = "Dgvzzqd"
        Me.Dgvzzqd.ReadOnly = True
        Me.Dgvzzqd.RowHeadersVisible = False
        Me.Dgvzzqd.RowTemplate.Height = 23
        Me.Dgvzzqd.Size = New System.Drawing.Size(609, 254)
        Me.Dgvzzqd.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnZzqd_Set)
        Me.Panel1.Controls.Add(Me.btncmp_zzcp_kzzs)
        Me.Panel1.Controls.Add(Me.BtnDgvzzqdSet)
        Me.Panel1.Controls.Add(Me.BtnZzqd_Prn)
        Me.Panel1.Controls.Add(Me.btnhelp_zzqd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(609, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 254)
        Me.Panel1.TabIndex = 5
        '
        'BtnZzqd_Set
        '
        Me.BtnZzqd_Set.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnZzqd_Set.Location = New System.Drawing.Point(0, 114)
        Me.BtnZzqd_Set.Name = "BtnZzqd_Set"
        Me.BtnZzqd_Set.Size = New System.Drawing.Size(106, 35)
        Me.BtnZzqd_Set.TabIndex = 0
        Me.BtnZzqd_Set.Text = "设置清单"
        Me.BtnZzqd_Set.UseVisualStyleBackColor = True
        '
        'btncmp_zzcp_kzzs
        '
        Me.btncmp_zzcp_kzzs.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncmp_zzcp_kzzs.Location = New System.Drawing.Point(0, 0)
        Me.btncmp_zzcp_kzzs.Name = "btncmp_zzcp_kzzs"
        Me.btncmp_zzcp_kzzs.Size = New System.Drawing.Size(106, 60)
        Me.btncmp_zzcp_kzzs.TabIndex = 4
        Me.btncmp_zzcp_kzzs.Text = "计算材料库存最多可组装数"
        Me.btncmp_zzcp_kzzs.UseVisualStyleBackColor = True
        '
        'BtnDgvzzqdSet
        '
        Me.BtnDgvzzqdSet.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnDgvzzqdSet.Location = New System.Drawing.Point(0, 149)
        Me.BtnDgvzzqdSet.Name = "BtnDgvzzqdSet"
        Me.BtnDgvzzqdSet.Size = New System.Drawing.Size(106, 35)
        Me.BtnDgvzzqdSet.TabIndex = 2
        Me.BtnDgvzzqdSet.Text = "表格设置"
        Me.BtnDgvzzqdSet.UseVisualStyleBackColor = True
        '
        'BtnZzqd_Prn
        '
        Me.BtnZzqd_Prn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnZzqd_Prn.Location = New System.Drawing.Point(0, 184)
        Me.BtnZzqd_Prn.Name = "BtnZzqd_Prn"
        Me.BtnZzqd_Prn.Size = New System.Drawing.Size(106, 35)
        Me.BtnZzqd_Prn.TabIndex = 1
        Me.BtnZzqd_Prn.Text = "打印"
        Me.BtnZzqd_Prn.UseVisualStyleBackColor = True
        '
        'btnhelp_zzqd
        '
        Me.btnhelp_zzqd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnhelp_zzqd.Location = New System.Drawing.Point(0, 219)
        Me.btnhelp_zzqd.Name = "btnhelp_zzqd"
        Me.btnhelp_zzqd.Size = New System.Drawing.Size(106, 35)
        Me.btnhelp_zzqd.TabIndex = 3
        Me.btnhelp_zzqd.Text = "帮助"
        Me.btnhelp_zzqd.UseVisualStyleBackColor = True
        '
        'TabPage_dw2
        '
        Me.TabPage_dw2.Controls.Add(Me.Label24)
        Me.TabPage_dw2.Controls.Add(Me.Label20)
        Me.TabPage_dw2.Controls.Add(Me.Label19)
        Me.TabPage_dw2.Controls.Add(Me.TxtDw2Hsl)
        Me.TabPage_dw2.Controls.Add(Me.Label14)
        Me.TabPage_dw2.Controls.Add(Me.Cmbdw2)
        Me.TabPage_dw2.Controls.Add(Me.Label13)
        Me.TabPage_dw2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_dw2.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_dw2.Name = "TabPage_dw2"
        Me.TabPage_dw2.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_dw2.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_dw2.TabIndex = 10
        Me.TabPage_dw2.Text = "单位2"
        Me.TabPage_dw2.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(128, 146)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(71, 12)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "换算率=1000"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(128, 123)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(143, 12)
        Me.Label20.TabIndex = 50
        Me.Label20.Text = "如主单位:公斤 单位2: 克"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(128, 98)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(179, 12)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "说明:换算率=主单位 除以 单位2"
        '
        'TxtDw2Hsl
        '
        Me.TxtDw2Hsl.Location = New System.Drawing.Point(129, 59)
        Me.TxtDw2Hsl.Name = "TxtDw2Hsl"
        Me.TxtDw2Hsl.Size = New System.Drawing.Size(71, 21)
        Me.TxtDw2Hsl.TabIndex = 1
        Me.TxtDw2Hsl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 12)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "与主单位的换算率:"
        '
        'Cmbdw2
        '
        Me.Cmbdw2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.Cmbdw2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Cmbdw2.FormattingEnabled = True
        Me.Cmbdw2.Location = New System.Drawing.Point(129, 30)
        Me.Cmbdw2.Name = "Cmbdw2"
        Me.Cmbdw2.Size = New System.Drawing.Size(71, 20)
        Me.Cmbdw2.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(78, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "单位2:"
        '
        'TabPage_pc
        '
        Me.TabPage_pc.Controls.Add(Me.DgvPC)
        Me.TabPage_pc.Controls.Add(Me.Panel3)
        Me.TabPage_pc.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_pc.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_pc.Name = "TabPage_pc"
        Me.TabPage_pc.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_pc.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_pc.TabIndex = 12
        Me.TabPage_pc.Text = "批次"
        Me.TabPage_pc.UseVisualStyleBackColor = True
        '
        'DgvPC
        '
        Me.DgvPC.AllowUserToAddRows = False
        Me.DgvPC.AllowUserToDeleteRows = False
        Me.DgvPC.AllowUserToOrderColumns = True
        Me.DgvPC.AllowUserToResizeRows = False
        Me.DgvPC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvPC.Location = New System.Drawing.Point(2, 2)
        Me.DgvPC.Name = "DgvPC"
        Me.DgvPC.ReadOnly = True
        Me.DgvPC.RowHeadersVisible = False
        Me.DgvPC.RowTemplate.Height = 23
        Me.DgvPC.Size = New System.Drawing.Size(604, 250)
        Me.DgvPC.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BtnPc_HB)
        Me.Panel3.Controls.Add(Me.BtnPC_ChgName)
        Me.Panel3.Controls.Add(Me.BtnPC_Chgrq)
        Me.Panel3.Controls.Add(Me.BtnPC_Prn)
        Me.Panel3.Controls.Add(Me.btnhelp_pc)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(606, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(107, 250)
        Me.Panel3.TabIndex = 4
        '
        'BtnPc_HB
        '
        Me.BtnPc_HB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPc_HB.Location = New System.Drawing.Point(0, 75)
        Me.BtnPc_HB.Name = "BtnPc_HB"
        Me.BtnPc_HB.Size = New System.Drawing.Size(107, 35)
        Me.BtnPc_HB.TabIndex = 0
        Me.BtnPc_HB.Text = "批次合并"
        Me.BtnPc_HB.UseVisualStyleBackColor = True
        '
        'BtnPC_ChgName
        '
        Me.BtnPC_ChgName.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPC_ChgName.Location = New System.Drawing.Point(0, 110)
        Me.BtnPC_ChgName.Name = "BtnPC_ChgName"
        Me.BtnPC_ChgName.Size = New System.Drawing.Size(107, 35)
        Me.BtnPC_ChgName.TabIndex = 1
        Me.BtnPC_ChgName.Text = "更改批次名称"
        Me.BtnPC_ChgName.UseVisualStyleBackColor = True
        '
        'BtnPC_Chgrq
        '
        Me.BtnPC_Chgrq.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPC_Chgrq.Location = New System.Drawing.Point(0, 145)
        Me.BtnPC_Chgrq.Name = "BtnPC_Chgrq"
        Me.BtnPC_Chgrq.Size = New System.Drawing.Size(107, 35)
        Me.BtnPC_Chgrq.TabIndex = 4
        Me.BtnPC_Chgrq.Text = "更改生产日期"
        Me.BtnPC_Chgrq.UseVisualStyleBackColor = True
        '
        'BtnPC_Prn
        '
        Me.BtnPC_Prn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPC_Prn.Location = New System.Drawing.Point(0, 180)
        Me.BtnPC_Prn.Name = "BtnPC_Prn"
        Me.BtnPC_Prn.Size = New System.Drawing.Size(107, 35)
        Me.BtnPC_Prn.TabIndex = 2
        Me.BtnPC_Prn.Text = "打印"
        Me.BtnPC_Prn.UseVisualStyleBackColor = True
        '
        'btnhelp_pc
        '
        Me.btnhelp_pc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnhelp_pc.Location = New System.Drawing.Point(0, 215)
        Me.btnhelp_pc.Name = "btnhelp_pc"
        Me.btnhelp_pc.Size = New System.Drawing.Size(107, 35)
        Me.btnhelp_pc.TabIndex = 3
        Me.btnhelp_pc.Text = "帮助"
        Me.btnhelp_pc.UseVisualStyleBackColor = True
        '
        'TabPage_XLH
        '
        Me.TabPage_XLH.Controls.Add(Me.DGVXLH)
        Me.TabPage_XLH.Controls.Add(Me.Panel4)
        Me.TabPage_XLH.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_XLH.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_XLH.Name = "TabPage_XLH"
        Me.TabPage_XLH.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_XLH.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_XLH.TabIndex = 13
        Me.TabPage_XLH.Text = "序列号"
        Me.TabPage_XLH.UseVisualStyleBackColor = True
        '
        'DGVXLH
        '
        Me.DGVXLH.AllowUserToAddRows = False
        Me.DGVXLH.AllowUserToDeleteRows = False
        Me.DGVXLH.AllowUserToOrderColumns = True
        Me.DGVXLH.AllowUserToResizeRows = False
        Me.DGVXLH.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVXLH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVXLH.Location = New System.Drawing.Point(2, 2)
        Me.DGVXLH.Name = "DGVXLH"
        Me.DGVXLH.ReadOnly = True
        Me.DGVXLH.RowHeadersVisible = False
        Me.DGVXLH.RowTemplate.Height = 23
        Me.DGVXLH.Size = New System.Drawing.Size(528, 250)
        Me.DGVXLH.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel11)
        Me.Panel4.Controls.Add(Me.btnxlh_find)
        Me.Panel4.Controls.Add(Me.BtnXlh_look_dj)
        Me.Panel4.Controls.Add(Me.btnhelp_xlh)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(530, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(183, 250)
        Me.Panel4.TabIndex = 89
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.nudxlh_rec_num)
        Me.Panel11.Controls.Add(Me.Label21)
        Me.Panel11.Controls.Add(Me.Label2)
        Me.Panel11.Controls.Add(Me.txtxlh)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel11.Location = New System.Drawing.Point(0, 67)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(183, 71)
        Me.Panel11.TabIndex = 89
        '
        'nudxlh_rec_num
        '
        Me.nudxlh_rec_num.Location = New System.Drawing.Point(110, 38)
        Me.nudxlh_rec_num.Margin = New System.Windows.Forms.Padding(2)
        Me.nudxlh_rec_num.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudxlh_rec_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudxlh_rec_num.Name = "nudxlh_rec_num"
        Me.nudxlh_rec_num.Size = New System.Drawing.Size(60, 21)
        Me.nudxlh_rec_num.TabIndex = 3
        Me.nudxlh_rec_num.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 46)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 12)
        Me.Label21.TabIndex = 88
        Me.Label21.Text = "显示最近记录数:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 12)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "筛选序列号:"
        '
        'txtxlh
        '
        Me.txtxlh.Location = New System.Drawing.Point(100, 12)
        Me.txtxlh.Name = "txtxlh"
        Me.txtxlh.Size = New System.Drawing.Size(71, 21)
        Me.txtxlh.TabIndex = 2
        Me.txtxlh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnxlh_find
        '
        Me.btnxlh_find.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnxlh_find.Location = New System.Drawing.Point(0, 138)
        Me.btnxlh_find.Name = "btnxlh_find"
        Me.btnxlh_find.Size = New System.Drawing.Size(183, 35)
        Me.btnxlh_find.TabIndex = 4
        Me.btnxlh_find.Text = "刷 新"
        Me.btnxlh_find.UseVisualStyleBackColor = True
        '
        'BtnXlh_look_dj
        '
        Me.BtnXlh_look_dj.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnXlh_look_dj.Location = New System.Drawing.Point(0, 173)
        Me.BtnXlh_look_dj.Name = "BtnXlh_look_dj"
        Me.BtnXlh_look_dj.Size = New System.Drawing.Size(183, 35)
        Me.BtnXlh_look_dj.TabIndex = 5
        Me.BtnXlh_look_dj.Text = "查看单据"
        Me.BtnXlh_look_dj.UseVisualStyleBackColor = True
        '
        'btnhelp_xlh
        '
        Me.btnhelp_xlh.AutoSize = True
        Me.btnhelp_xlh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnhelp_xlh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnhelp_xlh.Location = New System.Drawing.Point(0, 208)
        Me.btnhelp_xlh.Name = "btnhelp_xlh"
        Me.btnhelp_xlh.Size = New System.Drawing.Size(183, 42)
        Me.btnhelp_xlh.TabIndex = 90
        Me.btnhelp_xlh.Text = "帮助"
        Me.btnhelp_xlh.UseVisualStyleBackColor = True
        '
        'TabPage_khjg
        '
        Me.TabPage_khjg.Controls.Add(Me.DGVkhjg)
        Me.TabPage_khjg.Controls.Add(Me.Panel7)
        Me.TabPage_khjg.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_khjg.Name = "TabPage_khjg"
        Me.TabPage_khjg.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_khjg.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_khjg.TabIndex = 1
        Me.TabPage_khjg.Text = "客户价"
        Me.TabPage_khjg.UseVisualStyleBackColor = True
        '
        'DGVkhjg
        '
        Me.DGVkhjg.AllowUserToAddRows = False
        Me.DGVkhjg.AllowUserToDeleteRows = False
        Me.DGVkhjg.AllowUserToOrderColumns = True
        Me.DGVkhjg.AllowUserToResizeRows = False
        Me.DGVkhjg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVkhjg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVkhjg.Location = New System.Drawing.Point(3, 3)
        Me.DGVkhjg.Name = "DGVkhjg"
        Me.DGVkhjg.ReadOnly = True
        Me.DGVkhjg.RowHeadersVisible = False
        Me.DGVkhjg.RowTemplate.Height = 23
        Me.DGVkhjg.Size = New System.Drawing.Size(602, 248)
        Me.DGVkhjg.TabIndex = 4
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Btnkhjg_add)
        Me.Panel7.Controls.Add(Me.Btnkhjg_chg)
        Me.Panel7.Controls.Add(Me.Btnkhjg_del)
        Me.Panel7.Controls.Add(Me.Btnkhjg_cls)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(605, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(107, 248)
        Me.Panel7.TabIndex = 5
        '
        'Btnkhjg_add
        '
        Me.Btnkhjg_add.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btnkhjg_add.Location = New System.Drawing.Point(0, 104)
        Me.Btnkhjg_add.Name = "Btnkhjg_add"
        Me.Btnkhjg_add.Size = New System.Drawing.Size(107, 36)
        Me.Btnkhjg_add.TabIndex = 0
        Me.Btnkhjg_add.Text = "增加价格"
        Me.Btnkhjg_add.UseVisualStyleBackColor = True
        '
        'Btnkhjg_chg
        '
        Me.Btnkhjg_chg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btnkhjg_chg.Location = New System.Drawing.Point(0, 140)
        Me.Btnkhjg_chg.Name = "Btnkhjg_chg"
        Me.Btnkhjg_chg.Size = New System.Drawing.Size(107, 36)
        Me.Btnkhjg_chg.TabIndex = 1
        Me.Btnkhjg_chg.Text = "更改价格"
        Me.Btnkhjg_chg.UseVisualStyleBackColor = True
        '
        'Btnkhjg_del
        '
        Me.Btnkhjg_del.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btnkhjg_del.Location = New System.Drawing.Point(0, 176)
        Me.Btnkhjg_del.Name = "Btnkhjg_del"
        Me.Btnkhjg_del.Size = New System.Drawing.Size(107, 36)
        Me.Btnkhjg_del.TabIndex = 2
        Me.Btnkhjg_del.Text = "删除"
        Me.Btnkhjg_del.UseVisualStyleBackColor = True
        '
        'Btnkhjg_cls
        '
        Me.Btnkhjg_cls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btnkhjg_cls.Location = New System.Drawing.Point(0, 212)
        Me.Btnkhjg_cls.Name = "Btnkhjg_cls"
        Me.Btnkhjg_cls.Size = New System.Drawing.Size(107, 36)
        Me.Btnkhjg_cls.TabIndex = 3
        Me.Btnkhjg_cls.Text = "全部删除"
        Me.Btnkhjg_cls.UseVisualStyleBackColor = True
        '
        'TabPage_gysjg
        '
        Me.TabPage_gysjg.Controls.Add(Me.DGVgysjg)
        Me.TabPage_gysjg.Controls.Add(Me.Panel8)
        Me.TabPage_gysjg.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_gysjg.Name = "TabPage_gysjg"
        Me.TabPage_gysjg.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_gysjg.TabIndex = 2
        Me.TabPage_gysjg.Text = "供应商价"
        Me.TabPage_gysjg.UseVisualStyleBackColor = True
        '
        'DGVgysjg
        '
        Me.DGVgysjg.AllowUserToAddRows = False
        Me.DGVgysjg.AllowUserToDeleteRows = False
        Me.DGVgysjg.AllowUserToOrderColumns = True
        Me.DGVgysjg.AllowUserToResizeRows = False
        Me.DGVgysjg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVgysjg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVgysjg.Location = New System.Drawing.Point(0, 0)
        Me.DGVgysjg.Name = "DGVgysjg"
        Me.DGVgysjg.ReadOnly = True
        Me.DGVgysjg.RowHeadersVisible = False
        Me.DGVgysjg.RowTemplate.Height = 23
        Me.DGVgysjg.Size = New System.Drawing.Size(605, 254)
        Me.DGVgysjg.TabIndex = 4
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Btngysjg_add)
        Me.Panel8.Controls.Add(Me.Btngysjg_chg)
        Me.Panel8.Controls.Add(Me.Btngysjg_del)
        Me.Panel8.Controls.Add(Me.Btngysjg_cls)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(605, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(110, 254)
        Me.Panel8.TabIndex = 5
        '
        'Btngysjg_add
        '
        Me.Btngysjg_add.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btngysjg_add.Location = New System.Drawing.Point(0, 110)
        Me.Btngysjg_add.Name = "Btngysjg_add"
        Me.Btngysjg_add.Size = New System.Drawing.Size(110, 36)
        Me.Btngysjg_add.TabIndex = 0
        Me.Btngysjg_add.Text = "增加价格"
        Me.Btngysjg_add.UseVisualStyleBackColor = True
        '
        'Btngysjg_chg
        '
        Me.Btngysjg_chg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btngysjg_chg.Location = New System.Drawing.Point(0, 146)
        Me.Btngysjg_chg.Name = "Btngysjg_chg"
        Me.Btngysjg_chg.Size = New System.Drawing.Size(110, 36)
        Me.Btngysjg_chg.TabIndex = 1
        Me.Btngysjg_chg.Text = "更改价格"
        Me.Btngysjg_chg.UseVisualStyleBackColor = True
        '
        'Btngysjg_del
        '
        Me.Btngysjg_del.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btngysjg_del.Location = New System.Drawing.Point(0, 182)
        Me.Btngysjg_del.Name = "Btngysjg_del"
        Me.Btngysjg_del.Size = New System.Drawing.Size(110, 36)
        Me.Btngysjg_del.TabIndex = 2
        Me.Btngysjg_del.Text = "删除"
        Me.Btngysjg_del.UseVisualStyleBackColor = True
        '
        'Btngysjg_cls
        '
        Me.Btngysjg_cls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Btngysjg_cls.Location = New System.Drawing.Point(0, 218)
        Me.Btngysjg_cls.Name = "Btngysjg_cls"
        Me.Btngysjg_cls.Size = New System.Drawing.Size(110, 36)
        Me.Btngysjg_cls.TabIndex = 3
        Me.Btngysjg_cls.Text = "全部删除"
        Me.Btngysjg_cls.UseVisualStyleBackColor = True
        '
        'TabPage_scgxlc
        '
        Me.TabPage_scgxlc.Controls.Add(Me.DgvScgxlc)
        Me.TabPage_scgxlc.Controls.Add(Me.Panel9)
        Me.TabPage_scgxlc.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_scgxlc.Name = "TabPage_scgxlc"
        Me.TabPage_scgxlc.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_scgxlc.TabIndex = 6
        Me.TabPage_scgxlc.Text = "生产流程"
        Me.TabPage_scgxlc.UseVisualStyleBackColor = True
        '
        'DgvScgxlc
        '
        Me.DgvScgxlc.AllowUserToAddRows = False
        Me.DgvScgxlc.AllowUserToDeleteRows = False
        Me.DgvScgxlc.AllowUserToOrderColumns = True
        Me.DgvScgxlc.AllowUserToResizeRows = False
        Me.DgvScgxlc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvScgxlc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvScgxlc.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DgvScgxlc.Location = New System.Drawing.Point(0, 0)
        Me.DgvScgxlc.Name = "DgvScgxlc"
        Me.DgvScgxlc.ReadOnly = True
        Me.DgvScgxlc.RowHeadersVisible = False
        Me.DgvScgxlc.RowTemplate.Height = 23
        Me.DgvScgxlc.Size = New System.Drawing.Size(595, 254)
        Me.DgvScgxlc.TabIndex = 4
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.BtnScgxlc_in_from_jjgz)
        Me.Panel9.Controls.Add(Me.BtnScgxlc_movedown)
        Me.Panel9.Controls.Add(Me.BtnScgxlc_moveup)
        Me.Panel9.Controls.Add(Me.BtnScgxlc_Prn)
        Me.Panel9.Controls.Add(Me.btnhelp_scgx)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel9.Location = New System.Drawing.Point(595, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(120, 254)
        Me.Panel9.TabIndex = 5
        '
        'BtnScgxlc_in_from_jjgz
        '
        Me.BtnScgxlc_in_from_jjgz.AutoSize = True
        Me.BtnScgxlc_in_from_jjgz.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnScgxlc_in_from_jjgz.Location = New System.Drawing.Point(0, 68)
        Me.BtnScgxlc_in_from_jjgz.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnScgxlc_in_from_jjgz.Name = "BtnScgxlc_in_from_jjgz"
        Me.BtnScgxlc_in_from_jjgz.Size = New System.Drawing.Size(120, 37)
        Me.BtnScgxlc_in_from_jjgz.TabIndex = 0
        Me.BtnScgxlc_in_from_jjgz.Text = "从计件工资导入"
        Me.BtnScgxlc_in_from_jjgz.UseVisualStyleBackColor = True
        '
        'BtnScgxlc_movedown
        '
        Me.BtnScgxlc_movedown.AutoSize = True
        Me.BtnScgxlc_movedown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnScgxlc_movedown.Location = New System.Drawing.Point(0, 105)
        Me.BtnScgxlc_movedown.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnScgxlc_movedown.Name = "BtnScgxlc_movedown"
        Me.BtnScgxlc_movedown.Size = New System.Drawing.Size(120, 37)
        Me.BtnScgxlc_movedown.TabIndex = 2
        Me.BtnScgxlc_movedown.Text = "下移"
        Me.BtnScgxlc_movedown.UseVisualStyleBackColor = True
        '
        'BtnScgxlc_moveup
        '
        Me.BtnScgxlc_moveup.AutoSize = True
        Me.BtnScgxlc_moveup.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnScgxlc_moveup.Location = New System.Drawing.Point(0, 142)
        Me.BtnScgxlc_moveup.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnScgxlc_moveup.Name = "BtnScgxlc_moveup"
        Me.BtnScgxlc_moveup.Size = New System.Drawing.Size(120, 37)
        Me.BtnScgxlc_moveup.TabIndex = 1
        Me.BtnScgxlc_moveup.Text = "上移"
        Me.BtnScgxlc_moveup.UseVisualStyleBackColor = True
        '
        'BtnScgxlc_Prn
        '
        Me.BtnScgxlc_Prn.AutoSize = True
        Me.BtnScgxlc_Prn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnScgxlc_Prn.Location = New System.Drawing.Point(0, 179)
        Me.BtnScgxlc_Prn.Name = "BtnScgxlc_Prn"
        Me.BtnScgxlc_Prn.Size = New System.Drawing.Size(120, 37)
        Me.BtnScgxlc_Prn.TabIndex = 3
        Me.BtnScgxlc_Prn.Text = "打印"
        Me.BtnScgxlc_Prn.UseVisualStyleBackColor = True
        '
        'btnhelp_scgx
        '
        Me.btnhelp_scgx.AutoSize = True
        Me.btnhelp_scgx.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnhelp_scgx.Location = New System.Drawing.Point(0, 216)
        Me.btnhelp_scgx.Name = "btnhelp_scgx"
        Me.btnhelp_scgx.Size = New System.Drawing.Size(120, 38)
        Me.btnhelp_scgx.TabIndex = 4
        Me.btnhelp_scgx.Text = "帮助"
        Me.btnhelp_scgx.UseVisualStyleBackColor = True
        '
        'TabPage_gy
        '
        Me.TabPage_gy.Controls.Add(Me.cmbscgy5)
        Me.TabPage_gy.Controls.Add(Me.cmbscgy4)
        Me.TabPage_gy.Controls.Add(Me.cmbscgy3)
        Me.TabPage_gy.Controls.Add(Me.cmbscgy2)
        Me.TabPage_gy.Controls.Add(Me.cmbscgy1)
        Me.TabPage_gy.Controls.Add(Me.Label58)
        Me.TabPage_gy.Controls.Add(Me.Label57)
        Me.TabPage_gy.Controls.Add(Me.Label56)
        Me.TabPage_gy.Controls.Add(Me.Label55)
        Me.TabPage_gy.Controls.Add(Me.Label54)
        Me.TabPage_gy.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_gy.Name = "TabPage_gy"
        Me.TabPage_gy.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_gy.TabIndex = 14
        Me.TabPage_gy.Text = "工艺"
        Me.TabPage_gy.UseVisualStyleBackColor = True
        '
        'cmbscgy5
        '
        Me.cmbscgy5.FormattingEnabled = True
        Me.cmbscgy5.Location = New System.Drawing.Point(77, 138)
        Me.cmbscgy5.Name = "cmbscgy5"
        Me.cmbscgy5.Size = New System.Drawing.Size(230, 20)
        Me.cmbscgy5.TabIndex = 110
        '
        'cmbscgy4
        '
        Me.cmbscgy4.FormattingEnabled = True
        Me.cmbscgy4.Location = New System.Drawing.Point(77, 109)
        Me.cmbscgy4.Name = "cmbscgy4"
        Me.cmbscgy4.Size = New System.Drawing.Size(230, 20)
        Me.cmbscgy4.TabIndex = 109
        '
        'cmbscgy3
        '
        Me.cmbscgy3.FormattingEnabled = True
        Me.cmbscgy3.Location = New System.Drawing.Point(77, 80)
        Me.cmbscgy3.Name = "cmbscgy3"
        Me.cmbscgy3.Size = New System.Drawing.Size(230, 20)
        Me.cmbscgy3.TabIndex = 108
        '
        'cmbscgy2
        '
        Me.cmbscgy2.FormattingEnabled = True
        Me.cmbscgy2.Location = New System.Drawing.Point(77, 51)
        Me.cmbscgy2.Name = "cmbscgy2"
        Me.cmbscgy2.Size = New System.Drawing.Size(230, 20)
        Me.cmbscgy2.TabIndex = 107
        '
        'cmbscgy1
        '
        Me.cmbscgy1.FormattingEnabled = True
        Me.cmbscgy1.Location = New System.Drawing.Point(77, 22)
        Me.cmbscgy1.Name = "cmbscgy1"
        Me.cmbscgy1.Size = New System.Drawing.Size(230, 20)
        Me.cmbscgy1.TabIndex = 106
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(24, 145)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(53, 12)
        Me.Label58.TabIndex = 105
        Me.Label58.Text = "工艺5 ："
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(24, 116)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(53, 12)
        Me.Label57.TabIndex = 103
        Me.Label57.Text = "工艺4 ："
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(24, 87)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(53, 12)
        Me.Label56.TabIndex = 101
        Me.Label56.Text = "工艺3 ："
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(24, 58)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(53, 12)
        Me.Label55.TabIndex = 99
        Me.Label55.Text = "工艺2 ："
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(24, 29)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(53, 12)
        Me.Label54.TabIndex = 97
        Me.Label54.Text = "工艺1 ："
        '
        'TabPage_jjgz
        '
        Me.TabPage_jjgz.Controls.Add(Me.DgvJJGZ)
        Me.TabPage_jjgz.Controls.Add(Me.Panel10)
        Me.TabPage_jjgz.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_jjgz.Name = "TabPage_jjgz"
        Me.TabPage_jjgz.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_jjgz.TabIndex = 3
        Me.TabPage_jjgz.Text = "计件工资"
        Me.TabPage_jjgz.UseVisualStyleBackColor = True
        '
        'DgvJJGZ
        '
        Me.DgvJJGZ.AllowUserToAddRows = False
        Me.DgvJJGZ.AllowUserToDeleteRows = False
        Me.DgvJJGZ.AllowUserToOrderColumns = True
        Me.DgvJJGZ.AllowUserToResizeRows = False
        Me.DgvJJGZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvJJGZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvJJGZ.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DgvJJGZ.Location = New System.Drawing.Point(0, 0)
        Me.DgvJJGZ.Name = "DgvJJGZ"
        Me.DgvJJGZ.ReadOnly = True
        Me.DgvJJGZ.RowHeadersVisible = False
        Me.DgvJJGZ.RowTemplate.Height = 23
        Me.DgvJJGZ.Size = New System.Drawing.Size(605, 254)
        Me.DgvJJGZ.TabIndex = 4
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.BtnJJGZ_in_from_scgxlc)
        Me.Panel10.Controls.Add(Me.BtnJJGZ_moveDown)
        Me.Panel10.Controls.Add(Me.BtnJJGZ_moveUp)
        Me.Panel10.Controls.Add(Me.BtnJJGZ_Prn)
        Me.Panel10.Controls.Add(Me.btnhelp_jjgz)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(605, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(110, 254)
        Me.Panel10.TabIndex = 5
        '
        'BtnJJGZ_in_from_scgxlc
        '
        Me.BtnJJGZ_in_from_scgxlc.AutoSize = True
        Me.BtnJJGZ_in_from_scgxlc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnJJGZ_in_from_scgxlc.Location = New System.Drawing.Point(0, 88)
        Me.BtnJJGZ_in_from_scgxlc.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnJJGZ_in_from_scgxlc.Name = "BtnJJGZ_in_from_scgxlc"
        Me.BtnJJGZ_in_from_scgxlc.Size = New System.Drawing.Size(110, 33)
        Me.BtnJJGZ_in_from_scgxlc.TabIndex = 0
        Me.BtnJJGZ_in_from_scgxlc.Text = "从生产流程导入"
        Me.BtnJJGZ_in_from_scgxlc.UseVisualStyleBackColor = True
        '
        'BtnJJGZ_moveDown
        '
        Me.BtnJJGZ_moveDown.AutoSize = True
        Me.BtnJJGZ_moveDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnJJGZ_moveDown.Location = New System.Drawing.Point(0, 121)
        Me.BtnJJGZ_moveDown.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnJJGZ_moveDown.Name = "BtnJJGZ_moveDown"
        Me.BtnJJGZ_moveDown.Size = New System.Drawing.Size(110, 33)
        Me.BtnJJGZ_moveDown.TabIndex = 2
        Me.BtnJJGZ_moveDown.Text = "&D 下移"
        Me.BtnJJGZ_moveDown.UseVisualStyleBackColor = True
        '
        'BtnJJGZ_moveUp
        '
        Me.BtnJJGZ_moveUp.AutoSize = True
        Me.BtnJJGZ_moveUp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnJJGZ_moveUp.Location = New System.Drawing.Point(0, 154)
        Me.BtnJJGZ_moveUp.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnJJGZ_moveUp.Name = "BtnJJGZ_moveUp"
        Me.BtnJJGZ_moveUp.Size = New System.Drawing.Size(110, 33)
        Me.BtnJJGZ_moveUp.TabIndex = 1
        Me.BtnJJGZ_moveUp.Text = "&U 上移"
        Me.BtnJJGZ_moveUp.UseVisualStyleBackColor = True
        '
        'BtnJJGZ_Prn
        '
        Me.BtnJJGZ_Prn.AutoSize = True
        Me.BtnJJGZ_Prn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnJJGZ_Prn.Location = New System.Drawing.Point(0, 187)
        Me.BtnJJGZ_Prn.Name = "BtnJJGZ_Prn"
        Me.BtnJJGZ_Prn.Size = New System.Drawing.Size(110, 33)
        Me.BtnJJGZ_Prn.TabIndex = 3
        Me.BtnJJGZ_Prn.Text = "打印"
        Me.BtnJJGZ_Prn.UseVisualStyleBackColor = True
        '
        'btnhelp_jjgz
        '
        Me.btnhelp_jjgz.AutoSize = True
        Me.btnhelp_jjgz.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnhelp_jjgz.Location = New System.Drawing.Point(0, 220)
        Me.btnhelp_jjgz.Name = "btnhelp_jjgz"
        Me.btnhelp_jjgz.Size = New System.Drawing.Size(110, 34)
        Me.btnhelp_jjgz.TabIndex = 4
        Me.btnhelp_jjgz.Text = "帮助"
        Me.btnhelp_jjgz.UseVisualStyleBackColor = True
        '
        'TabPage_pic
        '
        Me.TabPage_pic.Controls.Add(Me.UC_imglist1)
        Me.TabPage_pic.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_pic.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_pic.Name = "TabPage_pic"
        Me.TabPage_pic.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_pic.TabIndex = 8
        Me.TabPage_pic.Text = "图片"
        '
        'UC_imglist1
        '
        Me.UC_imglist1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_imglist1.Location = New System.Drawing.Point(0, 0)
        Me.UC_imglist1.Max_pic_num = 1
        Me.UC_imglist1.Name = "UC_imglist1"
        Me.UC_imglist1.Only_look_flag = False
        Me.UC_imglist1.Size = New System.Drawing.Size(715, 254)
        Me.UC_imglist1.TabIndex = 0
        '
        'TabPage_spjj
        '
        Me.TabPage_spjj.Controls.Add(Me.Txtspjj)
        Me.TabPage_spjj.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_spjj.Name = "TabPage_spjj"
        Me.TabPage_spjj.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_spjj.TabIndex = 5
        Me.TabPage_spjj.Text = "简介"
        Me.TabPage_spjj.UseVisualStyleBackColor = True
        '
        'Txtspjj
        '
        Me.Txtspjj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Txtspjj.Location = New System.Drawing.Point(0, 0)
        Me.Txtspjj.Name = "Txtspjj"
        Me.Txtspjj.Size = New System.Drawing.Size(715, 254)
        Me.Txtspjj.TabIndex = 0
        Me.Txtspjj.Text = ""
        '
        'TabPage_doc
        '
        Me.TabPage_doc.Controls.Add(Me.Label52)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Open4)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Path4)
        Me.TabPage_doc.Controls.Add(Me.Label39)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Name4)
        Me.TabPage_doc.Controls.Add(Me.Label41)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Open3)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Path3)
        Me.TabPage_doc.Controls.Add(Me.Label33)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Name3)
        Me.TabPage_doc.Controls.Add(Me.Label38)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Open2)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Path2)
        Me.TabPage_doc.Controls.Add(Me.Label30)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Name2)
        Me.TabPage_doc.Controls.Add(Me.Label32)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Open1)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Path1)
        Me.TabPage_doc.Controls.Add(Me.Label29)
        Me.TabPage_doc.Controls.Add(Me.TxtDoc_Name1)
        Me.TabPage_doc.Controls.Add(Me.Label28)
        Me.TabPage_doc.Controls.Add(Me.Label26)
        Me.TabPage_doc.Controls.Add(Me.Label25)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Select4)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Select3)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Select2)
        Me.TabPage_doc.Controls.Add(Me.BtnDoc_Select1)
        Me.TabPage_doc.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_doc.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_doc.Name = "TabPage_doc"
        Me.TabPage_doc.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_doc.Size = New System.Drawing.Size(715, 254)
        Me.TabPage_doc.TabIndex = 9
        Me.TabPage_doc.Text = "相关文档"
        Me.TabPage_doc.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(18, 187)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(269, 12)
        Me.Label52.TabIndex = 25
        Me.Label52.Text = "打开文件需要先安装有可以打开此类型文件的软件"
        '
        'BtnDoc_Open4
        '
        Me.BtnDoc_Open4.AutoSize = True
        Me.BtnDoc_Open4.Location = New System.Drawing.Point(592, 114)
        Me.BtnDoc_Open4.Name = "BtnDoc_Open4"
        Me.BtnDoc_Open4.Size = New System.Drawing.Size(39, 22)
        Me.BtnDoc_Open4.TabIndex = 15
        Me.BtnDoc_Open4.Text = "打开"
        Me.BtnDoc_Open4.UseVisualStyleBackColor = True
        '
        'TxtDoc_Path4
        '
        Me.TxtDoc_Path4.Location = New System.Drawing.Point(258, 117)
        Me.TxtDoc_Path4.Name = "TxtDoc_Path4"
        Me.TxtDoc_Path4.Size = New System.Drawing.Size(296, 21)
        Me.TxtDoc_Path4.TabIndex = 13
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(214, 125)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(35, 12)
        Me.Label39.TabIndex = 24
        Me.Label39.Text = "文件:"
        '
        'TxtDoc_Name4
        '
        Me.TxtDoc_Name4.Location = New System.Drawing.Point(61, 117)
        Me.TxtDoc_Name4.Name = "TxtDoc_Name4"
        Me.TxtDoc_Name4.Size = New System.Drawing.Size(136, 21)
        Me.TxtDoc_Name4.TabIndex = 12
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(16, 125)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(35, 12)
        Me.Label41.TabIndex = 22
        Me.Label41.Text = "名称:"
        '
        'BtnDoc_Open3
        '
        Me.BtnDoc_Open3.AutoSize = True
        Me.BtnDoc_Open3.Location = New System.Drawing.Point(592, 88)
        Me.BtnDoc_Open3.Name = "BtnDoc_Open3"
        Me.BtnDoc_Open3.Size = New System.Drawing.Size(39, 22)
        Me.BtnDoc_Open3.TabIndex = 11
        Me.BtnDoc_Open3.Text = "打开"
        Me.BtnDoc_Open3.UseVisualStyleBackColor = True
        '
        'TxtDoc_Path3
        '
        Me.TxtDoc_Path3.Location = New System.Drawing.Point(258, 90)
        Me.TxtDoc_Path3.Name = "TxtDoc_Path3"
        Me.TxtDoc_Path3.Size = New System.Drawing.Size(296, 21)
        Me.TxtDoc_Path3.TabIndex = 9
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(214, 98)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(35, 12)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "文件:"
        '
        'TxtDoc_Name3
        '
        Me.TxtDoc_Name3.Location = New System.Drawing.Point(61, 90)
        Me.TxtDoc_Name3.Name = "TxtDoc_Name3"
        Me.TxtDoc_Name3.Size = New System.Drawing.Size(136, 21)
        Me.TxtDoc_Name3.TabIndex = 8
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(16, 98)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(35, 12)
        Me.Label38.TabIndex = 16
        Me.Label38.Text = "名称:"
        '
        'BtnDoc_Open2
        '
        Me.BtnDoc_Open2.AutoSize = True
        Me.BtnDoc_Open2.Location = New System.Drawing.Point(592, 62)
        Me.BtnDoc_Open2.Name = "BtnDoc_Open2"
        Me.BtnDoc_Open2.Size = New System.Drawing.Size(39, 22)
        Me.BtnDoc_Open2.TabIndex = 7
        Me.BtnDoc_Open2.Text = "打开"
        Me.BtnDoc_Open2.UseVisualStyleBackColor = True
        '
        'TxtDoc_Path2
        '
        Me.TxtDoc_Path2.Location = New System.Drawing.Point(258, 64)
        Me.TxtDoc_Path2.Name = "TxtDoc_Path2"
        Me.TxtDoc_Path2.Size = New System.Drawing.Size(296, 21)
        Me.TxtDoc_Path2.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(214, 72)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(35, 12)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "文件:"
        '
        'TxtDoc_Name2
        '
        Me.TxtDoc_Name2.Location = New System.Drawing.Point(61, 64)
        Me.TxtDoc_Name2.Name = "TxtDoc_Name2"
        Me.TxtDoc_Name2.Size = New System.Drawing.Size(136, 21)
        Me.TxtDoc_Name2.TabIndex = 4
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(16, 72)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 12)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "名称:"
        '
        'BtnDoc_Open1
        '
        Me.BtnDoc_Open1.AutoSize = True
        Me.BtnDoc_Open1.Location = New System.Drawing.Point(592, 35)
        Me.BtnDoc_Open1.Name = "BtnDoc_Open1"
        Me.BtnDoc_Open1.Size = New System.Drawing.Size(39, 22)
        Me.BtnDoc_Open1.TabIndex = 3
        Me.BtnDoc_Open1.Text = "打开"
        Me.BtnDoc_Open1.UseVisualStyleBackColor = True
        '
        'TxtDoc_Path1
        '
        Me.TxtDoc_Path1.Location = New System.Drawing.Point(258, 38)
        Me.TxtDoc_Path1.Name = "TxtDoc_Path1"
        Me.TxtDoc_Path1.Size = New System.Drawing.Size(296, 21)
        Me.TxtDoc_Path1.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(214, 46)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 12)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "文件:"
        '
        'TxtDoc_Name1
        '
        Me.TxtDoc_Name1.Location = New System.Drawing.Point(61, 38)
        Me.TxtDoc_Name1.Name = "TxtDoc_Name1"
        Me.TxtDoc_Name1.Size = New System.Drawing.Size(136, 21)
        Me.TxtDoc_Name1.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 46)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 12)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "名称:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(18, 166)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(329, 12)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "此功能是用来方便打开查找、调取产品相关文档所存放的文件"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 11)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(129, 12)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "存放产品文档的文件:"
        '
        'BtnDoc_Select4
        '
        Me.BtnDoc_Select4.AutoSize = True
        Me.BtnDoc_Select4.Image = My.Resources.Resources.文件夹
        Me.BtnDoc_Select4.Location = New System.Drawing.Point(562, 114)
        Me.BtnDoc_Select4.Name = "BtnDoc_Select4"
        Me.BtnDoc_Select4.Size = New System.Drawing.Size(25, 22)
        Me.BtnDoc_Select4.TabIndex = 14
        Me.BtnDoc_Select4.UseVisualStyleBackColor = True
        '
        'BtnDoc_Select3
        '
        Me.BtnDoc_Select3.AutoSize = True
        Me.BtnDoc_Select3.Image = My.Resources.Resources.文件夹
        Me.BtnDoc_Select3.Location = New System.Drawing.Point(562, 88)
        Me.BtnDoc_Select3.Name = "BtnDoc_Select3"
        Me.BtnDoc_Select3.Size = New System.Drawing.Size(25, 22)
        Me.BtnDoc_Select3.TabIndex = 10
        Me.BtnDoc_Select3.UseVisualStyleBackColor = True
        '
        'BtnDoc_Select2
        '
        Me.BtnDoc_Select2.AutoSize = True
        Me.BtnDoc_Select2.Image = My.Resources.Resources.文件夹
        Me.BtnDoc_Select2.Location = New System.Drawing.Point(562, 62)
        Me.BtnDoc_Select2.Name = "BtnDoc_Select2"
        Me.BtnDoc_Select2.Size = New System.Drawing.Size(25, 22)
        Me.BtnDoc_Select2.TabIndex = 6
        Me.BtnDoc_Select2.UseVisualStyleBackColor = True
        '
        'BtnDoc_Select1
        '
        Me.BtnDoc_Select1.AutoSize = True
        Me.BtnDoc_Select1.Image = My.Resources.Resources.文件夹
        Me.BtnDoc_Select1.Location = New System.Drawing.Point(562, 35)
        Me.BtnDoc_Select1.Name = "BtnDoc_Select1"
        Me.BtnDoc_Select1.Size = New System.Drawing.Size(25, 22)
        Me.BtnDoc_Select1.TabIndex = 2
        Me.BtnDoc_Select1.UseVisualStyleBackColor = True
        '
        'Paninfo
        '
        Me.Paninfo.Controls.Add(Me.TabSP)
        Me.Paninfo.Controls.Add(Me.Panel6)
        Me.Paninfo.Controls.Add(Me.PanBtn)
        Me.Paninfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.Paninfo.Location = New System.Drawing.Point(262, 8)
        Me.Paninfo.Name = "Paninfo"
        Me.Paninfo.Size = New System.Drawing.Size(723, 689)
        Me.Paninfo.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Paninfo1)
        Me.Panel6.Controls.Add(Me.Paninfo3)
        Me.Panel6.Controls.Add(Me.Paninfo2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(723, 353)
        Me.Panel6.TabIndex = 0
        '
        'PanBtn
        '
        Me.PanBtn.Controls.Add(Me.Label50)
        Me.PanBtn.Controls.Add(Me.BtnAdd)
        Me.PanBtn.Controls.Add(Me.BtnChg)
        Me.PanBtn.Controls.Add(Me.Label27)
        Me.PanBtn.Controls.Add(Me.BtnDel)
        Me.PanBtn.Controls.Add(Me.BtnCls)
        Me.PanBtn.Controls.Add(Me.BtnHelp)
        Me.PanBtn.Controls.Add(Me.Btnclose)
        Me.PanBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanBtn.Location = New System.Drawing.Point(0, 633)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Padding = New System.Windows.Forms.Padding(0, 4, 6, 10)
        Me.PanBtn.Size = New System.Drawing.Size(723, 56)
        Me.PanBtn.TabIndex = 1
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(6, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(89, 12)
        Me.Label50.TabIndex = 74
        Me.Label50.Text = "单价为不含税价"
        '
        'BtnAdd
        '
        Me.BtnAdd.AutoSize = True
        Me.BtnAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAdd.Location = New System.Drawing.Point(294, 4)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(87, 42)
        Me.BtnAdd.TabIndex = 0
        Me.BtnAdd.Text = "&A 保存为新品"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnChg
        '
        Me.BtnChg.AutoSize = True
        Me.BtnChg.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnChg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg.Location = New System.Drawing.Point(381, 4)
        Me.BtnChg.Name = "BtnChg"
        Me.BtnChg.Size = New System.Drawing.Size(75, 42)
        Me.BtnChg.TabIndex = 1
        Me.BtnChg.Text = "&S 保存更改"
        Me.BtnChg.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.AutoSize = True
        Me.BtnDel.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDel.Location = New System.Drawing.Point(456, 4)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(62, 42)
        Me.BtnDel.TabIndex = 2
        Me.BtnDel.Text = "&D 删 除"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnCls
        '
        Me.BtnCls.AutoSize = True
        Me.BtnCls.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnCls.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCls.Location = New System.Drawing.Point(518, 4)
        Me.BtnCls.Name = "BtnCls"
        Me.BtnCls.Size = New System.Drawing.Size(75, 42)
        Me.BtnCls.TabIndex = 3
        Me.BtnCls.Text = "&C 清空内容"
        Me.BtnCls.UseVisualStyleBackColor = True
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(593, 4)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(62, 42)
        Me.BtnHelp.TabIndex = 4
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Right
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(655, 4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(62, 42)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Save_xx_ToolStripMenuItem, Me.bh_Add_1_ToolStripMenuItem, Me.ToolStripMenuItem2, Me.获取商品新的编号ToolStripMenuItem, Me.自动生成新的商品编号ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(365, 98)
        '
        'Save_xx_ToolStripMenuItem
        '
        Me.Save_xx_ToolStripMenuItem.Name = "Save_xx_ToolStripMenuItem"
        Me.Save_xx_ToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.Save_xx_ToolStripMenuItem.Text = "商品保存后，保留界面内容"
        '
        'bh_Add_1_ToolStripMenuItem
        '
        Me.bh_Add_1_ToolStripMenuItem.Name = "bh_Add_1_ToolStripMenuItem"
        Me.bh_Add_1_ToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.bh_Add_1_ToolStripMenuItem.Text = "商品保存后，产品编号自动递加1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(361, 6)
        '
        '获取商品新的编号ToolStripMenuItem
        '
        Me.获取商品新的编号ToolStripMenuItem.Name = "获取商品新的编号ToolStripMenuItem"
        Me.获取商品新的编号ToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.获取商品新的编号ToolStripMenuItem.Text = "点击:获取商品新的编号"
        '
        '自动生成新的商品编号ToolStripMenuItem
        '
        Me.自动生成新的商品编号ToolStripMenuItem.Name = "自动生成新的商品编号ToolStripMenuItem"
        Me.自动生成新的商品编号ToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.自动生成新的商品编号ToolStripMenuItem.Text = "当商品名称为空时，选择类别，自动生成新的商品编号"
        '
        'Timelivdog
        '
        Me.Timelivdog.Enabled = True
        Me.Timelivdog.Interval = 300000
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
        'FrmDOC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(985, 697)
        Me.Controls.Add(Me.PanLeft)
        Me.Controls.Add(Me.Paninfo)
        Me.Controls.Add(Me.Panel5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmDOC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品资料"
        Me.Paninfo1.ResumeLayout(False)
        Me.Paninfo1.PerformLayout()
        Me.Paninfo2.ResumeLayout(False)
        Me.Paninfo2.PerformLayout()
        Me.Paninfo3.ResumeLayout(False)
        Me.Paninfo3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.PanLeft.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DGVfzb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSP.ResumeLayout(False)
        Me.TabPage_kc.ResumeLayout(False)
        Me.TabPage_kc.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGVkcsl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_ZZSP.ResumeLayout(False)
        CType(Me.Dgvzzqd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabPage_dw2.ResumeLayout(False)
        Me.TabPage_dw2.PerformLayout()
        Me.TabPage_pc.ResumeLayout(False)
        CType(Me.DgvPC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.TabPage_XLH.ResumeLayout(False)
        CType(Me.DGVXLH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.nudxlh_rec_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_khjg.ResumeLayout(False)
        CType(Me.DGVkhjg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.TabPage_gysjg.ResumeLayout(False)
        CType(Me.DGVgysjg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.TabPage_scgxlc.ResumeLayout(False)
        CType(Me.DgvScgxlc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.TabPage_gy.ResumeLayout(False)
        Me.TabPage_gy.PerformLayout()
        Me.TabPage_jjgz.ResumeLayout(False)
        CType(Me.DgvJJGZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.TabPage_pic.ResumeLayout(False)
        Me.TabPage_spjj.ResumeLayout(False)
        Me.TabPage_doc.ResumeLayout(False)
        Me.TabPage_doc.PerformLayout()
        Me.Paninfo.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanBtn.ResumeLayout(False)
        Me.PanBtn.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip_richtextbox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
