Partial Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_scrwd))
        Me.panmenu = New System.Windows.Forms.Panel
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.相同产品的数量合并为一行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.按销售订单生产导入订单ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.计算材料库存最多可组装的成品数量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Btnclose = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.BtnHelp = New System.Windows.Forms.Button
        Me.BtnPrn = New System.Windows.Forms.Button
        Me.BtnDgvSet = New System.Windows.Forms.Button
        Me.btnzzyl = New System.Windows.Forms.Button
        Me.BtnLook_History = New System.Windows.Forms.Button
        Me.btnfind_dj = New System.Windows.Forms.Button
        Me.BtnDj_Down = New System.Windows.Forms.Button
        Me.BtnDj_Up = New System.Windows.Forms.Button
        Me.BtnEdit = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.Pan_btn = New System.Windows.Forms.Panel
        Me.LBmain = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Pantop = New System.Windows.Forms.Panel
        Me.lbdispic = New System.Windows.Forms.LinkLabel
        Me.Pansh = New System.Windows.Forms.Panel
        Me.lbshr = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lbshrq = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panzf = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.lbzfrq = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lbzfr = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lbalready_scrk = New System.Windows.Forms.Label
        Me.lbalready_llck = New System.Windows.Forms.Label
        Me.Uc_kh1 = New Uc_kh
        Me.BtnSelect_yggh = New System.Windows.Forms.Button
        Me.Lbgh = New System.Windows.Forms.Label
        Me.LBhjsl = New System.Windows.Forms.Label
        Me.cmbSc_State = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LBZF_state = New System.Windows.Forms.Label
        Me.TxtDjbh = New System.Windows.Forms.TextBox
        Me.LbSh_State = New System.Windows.Forms.Label
        Me.CmbJsr = New comboboxYG
        Me.Label2 = New System.Windows.Forms.Label
        Me.DTPJhrq = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbdjbz = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.DTPrq = New System.Windows.Forms.DateTimePicker
        Me.Label29 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Tabcpjd = New System.Windows.Forms.TabControl
        Me.TabPage_cg = New System.Windows.Forms.TabPage
        Me.dgvcg = New System.Windows.Forms.DataGridView
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnlookdj_cg = New System.Windows.Forms.Button
        Me.btnfinddgv_cg = New System.Windows.Forms.Button
        Me.BtnSelect_cpbh_cg = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtCpbh_cg = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage_wjg = New System.Windows.Forms.TabPage
        Me.dgvwjg = New System.Windows.Forms.DataGridView
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnlookdj_wjg = New System.Windows.Forms.Button
        Me.btnfinddgv_wjg = New System.Windows.Forms.Button
        Me.BtnSelect_cpbh_wjg = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtCpbh_wjg = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage_gxwl_mx = New System.Windows.Forms.TabPage
        Me.TabPage_gxwl_hz = New System.Windows.Forms.TabPage
        Me.Pancpjd = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.DGV = New DataGridViewYwDj
        Me.UC_ywdj_pic_list1 = New UC_ywdj_pic_list
        Me.Pansend = New System.Windows.Forms.Panel
        Me.Pansendstate = New System.Windows.Forms.Panel
        Me.lbDj_Staterq = New System.Windows.Forms.Label
        Me.lbrecrq = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Pansendywlx = New System.Windows.Forms.Panel
        Me.cmbsendbz = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.cmbsendywlx = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.BtnLook_xsdd = New System.Windows.Forms.Button
        Me.BtnSelect_djbh = New System.Windows.Forms.Button
        Me.txtxsdddh = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.查看产品图片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pantop.SuspendLayout()
        Me.Pansh.SuspendLayout()
        Me.Panzf.SuspendLayout()
        Me.Tabcpjd.SuspendLayout()
        Me.TabPage_cg.SuspendLayout()
        CType(Me.dgvcg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.TabPage_wjg.SuspendLayout()
        CType(Me.dgvwjg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Pancpjd.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pansend.SuspendLayout()
        Me.Pansendstate.SuspendLayout()
        Me.Pansendywlx.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 35)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 680)
        Me.panmenu.TabIndex = 773
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(301, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(301, 6)
        '
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        '上移ToolStripMenuItem
        '
        Me.上移ToolStripMenuItem.Name = "上移ToolStripMenuItem"
        Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.上移ToolStripMenuItem.Text = "上移"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(301, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(301, 6)
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.查看产品图片ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.相同产品的数量合并为一行ToolStripMenuItem, Me.ToolStripMenuItem2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入ToolStripMenuItem, Me.按销售订单生产导入订单ToolStripMenuItem, Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem, Me.ToolStripMenuItem3, Me.计算材料库存最多可组装的成品数量ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(305, 364)
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        '相同产品的数量合并为一行ToolStripMenuItem
        '
        Me.相同产品的数量合并为一行ToolStripMenuItem.Name = "相同产品的数量合并为一行ToolStripMenuItem"
        Me.相同产品的数量合并为一行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.相同产品的数量合并为一行ToolStripMenuItem.Text = "相同产品的数量合并为一行"
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        Me.导入ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.导入ToolStripMenuItem.Text = "导入"
        '
        '按销售订单生产导入订单ToolStripMenuItem
        '
        Me.按销售订单生产导入订单ToolStripMenuItem.Name = "按销售订单生产导入订单ToolStripMenuItem"
        Me.按销售订单生产导入订单ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.按销售订单生产导入订单ToolStripMenuItem.Text = "按销售订单生产（导入订单）"
        '
        '以对话框方式录入便于条形码扫描操作ToolStripMenuItem
        '
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Name = "以对话框方式录入便于条形码扫描操作ToolStripMenuItem"
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Text = "以对话框方式录入（便于条形码扫描操作）"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(301, 6)
        '
        '计算材料库存最多可组装的成品数量ToolStripMenuItem
        '
        Me.计算材料库存最多可组装的成品数量ToolStripMenuItem.Name = "计算材料库存最多可组装的成品数量ToolStripMenuItem"
        Me.计算材料库存最多可组装的成品数量ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.计算材料库存最多可组装的成品数量ToolStripMenuItem.Text = "计算材料库存最多可组装的成品数量"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(826, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 10
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.btnzzyl)
        Me.Panel2.Controls.Add(Me.BtnLook_History)
        Me.Panel2.Controls.Add(Me.btnfind_dj)
        Me.Panel2.Controls.Add(Me.BtnDj_Down)
        Me.Panel2.Controls.Add(Me.BtnDj_Up)
        Me.Panel2.Controls.Add(Me.BtnEdit)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(886, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(758, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(68, 30)
        Me.BtnHelp.TabIndex = 9
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(671, 5)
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
        Me.BtnDgvSet.Location = New System.Drawing.Point(603, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 7
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'btnzzyl
        '
        Me.btnzzyl.AutoSize = True
        Me.btnzzyl.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnzzyl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnzzyl.Location = New System.Drawing.Point(444, 5)
        Me.btnzzyl.Name = "btnzzyl"
        Me.btnzzyl.Size = New System.Drawing.Size(159, 30)
        Me.btnzzyl.TabIndex = 6
        Me.btnzzyl.Text = "查看成品的组装清单及库存"
        Me.btnzzyl.UseVisualStyleBackColor = True
        '
        'BtnLook_History
        '
        Me.BtnLook_History.AutoSize = True
        Me.BtnLook_History.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLook_History.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_History.Location = New System.Drawing.Point(357, 5)
        Me.BtnLook_History.Name = "BtnLook_History"
        Me.BtnLook_History.Size = New System.Drawing.Size(87, 30)
        Me.BtnLook_History.TabIndex = 5
        Me.BtnLook_History.Text = "查看单据历史"
        Me.BtnLook_History.UseVisualStyleBackColor = True
        '
        'btnfind_dj
        '
        Me.btnfind_dj.AutoSize = True
        Me.btnfind_dj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnfind_dj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfind_dj.Location = New System.Drawing.Point(276, 5)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(81, 30)
        Me.btnfind_dj.TabIndex = 4
        Me.btnfind_dj.Text = "F5 查找单据"
        Me.btnfind_dj.UseVisualStyleBackColor = True
        '
        'BtnDj_Down
        '
        Me.BtnDj_Down.AutoSize = True
        Me.BtnDj_Down.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Down.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Down.Location = New System.Drawing.Point(208, 5)
        Me.BtnDj_Down.Name = "BtnDj_Down"
        Me.BtnDj_Down.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Down.TabIndex = 3
        Me.BtnDj_Down.Text = "F4 下单"
        Me.BtnDj_Down.UseVisualStyleBackColor = True
        '
        'BtnDj_Up
        '
        Me.BtnDj_Up.AutoSize = True
        Me.BtnDj_Up.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Up.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Up.Location = New System.Drawing.Point(140, 5)
        Me.BtnDj_Up.Name = "BtnDj_Up"
        Me.BtnDj_Up.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Up.TabIndex = 2
        Me.BtnDj_Up.Text = "F3 上单"
        Me.BtnDj_Up.UseVisualStyleBackColor = True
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
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(8, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(890, 44)
        Me.Pan_btn.TabIndex = 2
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(114, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "生产任务单"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(898, 35)
        Me.Panel1.TabIndex = 55
        '
        'Pantop
        '
        Me.Pantop.Controls.Add(Me.lbdispic)
        Me.Pantop.Controls.Add(Me.Pansh)
        Me.Pantop.Controls.Add(Me.Panzf)
        Me.Pantop.Controls.Add(Me.lbalready_scrk)
        Me.Pantop.Controls.Add(Me.lbalready_llck)
        Me.Pantop.Controls.Add(Me.Uc_kh1)
        Me.Pantop.Controls.Add(Me.BtnSelect_yggh)
        Me.Pantop.Controls.Add(Me.Lbgh)
        Me.Pantop.Controls.Add(Me.LBhjsl)
        Me.Pantop.Controls.Add(Me.cmbSc_State)
        Me.Pantop.Controls.Add(Me.Label3)
        Me.Pantop.Controls.Add(Me.LBZF_state)
        Me.Pantop.Controls.Add(Me.TxtDjbh)
        Me.Pantop.Controls.Add(Me.LbSh_State)
        Me.Pantop.Controls.Add(Me.CmbJsr)
        Me.Pantop.Controls.Add(Me.Label2)
        Me.Pantop.Controls.Add(Me.DTPJhrq)
        Me.Pantop.Controls.Add(Me.Label1)
        Me.Pantop.Controls.Add(Me.cmbdjbz)
        Me.Pantop.Controls.Add(Me.Label12)
        Me.Pantop.Controls.Add(Me.Label10)
        Me.Pantop.Controls.Add(Me.Label13)
        Me.Pantop.Controls.Add(Me.Label11)
        Me.Pantop.Controls.Add(Me.DTPrq)
        Me.Pantop.Controls.Add(Me.Label29)
        Me.Pantop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pantop.Location = New System.Drawing.Point(8, 79)
        Me.Pantop.Margin = New System.Windows.Forms.Padding(2)
        Me.Pantop.Name = "Pantop"
        Me.Pantop.Size = New System.Drawing.Size(890, 142)
        Me.Pantop.TabIndex = 0
        '
        'lbdispic
        '
        Me.lbdispic.AutoSize = True
        Me.lbdispic.Location = New System.Drawing.Point(78, 124)
        Me.lbdispic.Name = "lbdispic"
        Me.lbdispic.Size = New System.Drawing.Size(119, 12)
        Me.lbdispic.TabIndex = 893
        Me.lbdispic.TabStop = True
        Me.lbdispic.Text = "点击添加单据图片 ▼"
        '
        'Pansh
        '
        Me.Pansh.Controls.Add(Me.lbshr)
        Me.Pansh.Controls.Add(Me.Label16)
        Me.Pansh.Controls.Add(Me.Panel7)
        Me.Pansh.Controls.Add(Me.lbshrq)
        Me.Pansh.Controls.Add(Me.Label18)
        Me.Pansh.Location = New System.Drawing.Point(637, 6)
        Me.Pansh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansh.Name = "Pansh"
        Me.Pansh.Size = New System.Drawing.Size(332, 22)
        Me.Pansh.TabIndex = 878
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
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(156, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 12)
        Me.Label16.TabIndex = 877
        Me.Label16.Text = "操作人:"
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
        Me.Panzf.Controls.Add(Me.Panel8)
        Me.Panzf.Controls.Add(Me.lbzfrq)
        Me.Panzf.Controls.Add(Me.Label17)
        Me.Panzf.Controls.Add(Me.lbzfr)
        Me.Panzf.Controls.Add(Me.Label19)
        Me.Panzf.Location = New System.Drawing.Point(637, 37)
        Me.Panzf.Margin = New System.Windows.Forms.Padding(2)
        Me.Panzf.Name = "Panzf"
        Me.Panzf.Size = New System.Drawing.Size(332, 22)
        Me.Panzf.TabIndex = 877
        Me.Panzf.Visible = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Location = New System.Drawing.Point(9, 19)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(304, 1)
        Me.Panel8.TabIndex = 876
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
        'lbalready_scrk
        '
        Me.lbalready_scrk.AutoSize = True
        Me.lbalready_scrk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbalready_scrk.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbalready_scrk.ForeColor = System.Drawing.Color.Blue
        Me.lbalready_scrk.Location = New System.Drawing.Point(707, 98)
        Me.lbalready_scrk.Name = "lbalready_scrk"
        Me.lbalready_scrk.Size = New System.Drawing.Size(112, 14)
        Me.lbalready_scrk.TabIndex = 869
        Me.lbalready_scrk.Text = "已入库,点击查看"
        '
        'lbalready_llck
        '
        Me.lbalready_llck.AutoSize = True
        Me.lbalready_llck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbalready_llck.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbalready_llck.ForeColor = System.Drawing.Color.Blue
        Me.lbalready_llck.Location = New System.Drawing.Point(707, 73)
        Me.lbalready_llck.Name = "lbalready_llck"
        Me.lbalready_llck.Size = New System.Drawing.Size(112, 14)
        Me.lbalready_llck.TabIndex = 868
        Me.lbalready_llck.Text = "已领料,点击查看"
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(32, 12)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(246, 24)
        Me.Uc_kh1.TabIndex = 864
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(500, 67)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(25, 19)
        Me.BtnSelect_yggh.TabIndex = 863
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(626, 74)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 747
        Me.Lbgh.Text = "0.00"
        '
        'LBhjsl
        '
        Me.LBhjsl.AutoSize = True
        Me.LBhjsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBhjsl.Location = New System.Drawing.Point(626, 99)
        Me.LBhjsl.Name = "LBhjsl"
        Me.LBhjsl.Size = New System.Drawing.Size(29, 12)
        Me.LBhjsl.TabIndex = 739
        Me.LBhjsl.Text = "0.00"
        '
        'cmbSc_State
        '
        Me.cmbSc_State.FormattingEnabled = True
        Me.cmbSc_State.Location = New System.Drawing.Point(366, 42)
        Me.cmbSc_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbSc_State.Name = "cmbSc_State"
        Me.cmbSc_State.Size = New System.Drawing.Size(131, 20)
        Me.cmbSc_State.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(297, 48)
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
        Me.LBZF_state.Location = New System.Drawing.Point(562, 39)
        Me.LBZF_state.Name = "LBZF_state"
        Me.LBZF_state.Size = New System.Drawing.Size(72, 20)
        Me.LBZF_state.TabIndex = 753
        Me.LBZF_state.Text = "已作废"
        '
        'TxtDjbh
        '
        Me.TxtDjbh.Location = New System.Drawing.Point(366, 14)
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
        Me.LbSh_State.Location = New System.Drawing.Point(562, 10)
        Me.LbSh_State.Name = "LbSh_State"
        Me.LbSh_State.Size = New System.Drawing.Size(72, 20)
        Me.LbSh_State.TabIndex = 750
        Me.LbSh_State.Text = "待审核"
        '
        'CmbJsr
        '
        Me.CmbJsr.FormattingEnabled = True
        Me.CmbJsr.Location = New System.Drawing.Point(366, 68)
        Me.CmbJsr.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbJsr.Name = "CmbJsr"
        Me.CmbJsr.Size = New System.Drawing.Size(131, 20)
        Me.CmbJsr.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(297, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 749
        Me.Label2.Text = "经手人:"
        '
        'DTPJhrq
        '
        Me.DTPJhrq.Location = New System.Drawing.Point(80, 69)
        Me.DTPJhrq.Name = "DTPJhrq"
        Me.DTPJhrq.Size = New System.Drawing.Size(144, 21)
        Me.DTPJhrq.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 745
        Me.Label1.Text = "交货日期:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(80, 96)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(417, 20)
        Me.cmbdjbz.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(563, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 742
        Me.Label12.Text = "制单工号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(297, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 732
        Me.Label10.Text = "单据编号:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.Location = New System.Drawing.Point(563, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 738
        Me.Label13.Text = "数量合计:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 736
        Me.Label11.Text = "单据备注:"
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(80, 42)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(144, 21)
        Me.DTPrq.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(16, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 734
        Me.Label29.Text = "制单日期:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(118, 55)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(213, 21)
        Me.DateTimePicker1.TabIndex = 744
        '
        'Tabcpjd
        '
        Me.Tabcpjd.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.Tabcpjd.Controls.Add(Me.TabPage_cg)
        Me.Tabcpjd.Controls.Add(Me.TabPage_wjg)
        Me.Tabcpjd.Controls.Add(Me.TabPage_gxwl_mx)
        Me.Tabcpjd.Controls.Add(Me.TabPage_gxwl_hz)
        Me.Tabcpjd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabcpjd.ItemSize = New System.Drawing.Size(150, 40)
        Me.Tabcpjd.Location = New System.Drawing.Point(4, 24)
        Me.Tabcpjd.Margin = New System.Windows.Forms.Padding(2)
        Me.Tabcpjd.Multiline = True
        Me.Tabcpjd.Name = "Tabcpjd"
        Me.Tabcpjd.Padding = New System.Drawing.Point(10, 5)
        Me.Tabcpjd.SelectedIndex = 0
        Me.Tabcpjd.Size = New System.Drawing.Size(882, 296)
        Me.Tabcpjd.TabIndex = 774
        '
        'TabPage_cg
        '
        Me.TabPage_cg.Controls.Add(Me.dgvcg)
        Me.TabPage_cg.Controls.Add(Me.Panel4)
        Me.TabPage_cg.Controls.Add(Me.Label4)
        Me.TabPage_cg.Location = New System.Drawing.Point(4, 44)
        Me.TabPage_cg.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_cg.Name = "TabPage_cg"
        Me.TabPage_cg.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_cg.Size = New System.Drawing.Size(874, 248)
        Me.TabPage_cg.TabIndex = 0
        Me.TabPage_cg.Text = "采购记录"
        Me.TabPage_cg.UseVisualStyleBackColor = True
        '
        'dgvcg
        '
        Me.dgvcg.AllowDrop = True
        Me.dgvcg.AllowUserToAddRows = False
        Me.dgvcg.AllowUserToDeleteRows = False
        Me.dgvcg.AllowUserToOrderColumns = True
        Me.dgvcg.AllowUserToResizeRows = False
        Me.dgvcg.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvcg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvcg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvcg.Location = New System.Drawing.Point(2, 35)
        Me.dgvcg.Name = "dgvcg"
        Me.dgvcg.ReadOnly = True
        Me.dgvcg.RowTemplate.Height = 23
        Me.dgvcg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvcg.Size = New System.Drawing.Size(870, 191)
        Me.dgvcg.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnlookdj_cg)
        Me.Panel4.Controls.Add(Me.btnfinddgv_cg)
        Me.Panel4.Controls.Add(Me.BtnSelect_cpbh_cg)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.TxtCpbh_cg)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(2, 2)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(870, 33)
        Me.Panel4.TabIndex = 2
        '
        'btnlookdj_cg
        '
        Me.btnlookdj_cg.AutoSize = True
        Me.btnlookdj_cg.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnlookdj_cg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj_cg.Location = New System.Drawing.Point(332, 6)
        Me.btnlookdj_cg.Name = "btnlookdj_cg"
        Me.btnlookdj_cg.Size = New System.Drawing.Size(55, 21)
        Me.btnlookdj_cg.TabIndex = 768
        Me.btnlookdj_cg.TabStop = False
        Me.btnlookdj_cg.Text = "查看单据"
        Me.btnlookdj_cg.UseVisualStyleBackColor = True
        '
        'btnfinddgv_cg
        '
        Me.btnfinddgv_cg.AutoSize = True
        Me.btnfinddgv_cg.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnfinddgv_cg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfinddgv_cg.Location = New System.Drawing.Point(284, 6)
        Me.btnfinddgv_cg.Name = "btnfinddgv_cg"
        Me.btnfinddgv_cg.Size = New System.Drawing.Size(41, 21)
        Me.btnfinddgv_cg.TabIndex = 767
        Me.btnfinddgv_cg.TabStop = False
        Me.btnfinddgv_cg.Text = "刷新"
        Me.btnfinddgv_cg.UseVisualStyleBackColor = True
        '
        'BtnSelect_cpbh_cg
        '
        Me.BtnSelect_cpbh_cg.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh_cg.Location = New System.Drawing.Point(254, 6)
        Me.BtnSelect_cpbh_cg.Name = "BtnSelect_cpbh_cg"
        Me.BtnSelect_cpbh_cg.Size = New System.Drawing.Size(24, 21)
        Me.BtnSelect_cpbh_cg.TabIndex = 4
        Me.BtnSelect_cpbh_cg.TabStop = False
        Me.BtnSelect_cpbh_cg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect_cpbh_cg.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "按产品编号筛选:"
        '
        'TxtCpbh_cg
        '
        Me.TxtCpbh_cg.Location = New System.Drawing.Point(105, 6)
        Me.TxtCpbh_cg.Name = "TxtCpbh_cg"
        Me.TxtCpbh_cg.Size = New System.Drawing.Size(144, 21)
        Me.TxtCpbh_cg.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(2, 226)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(4)
        Me.Label4.Size = New System.Drawing.Size(775, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "显示与此任务单关联的采购订单\入库的产品数量、日期  【需要在采购订单的任务单里填写此任务单号，已入库情况是由采购入库自动填写的】" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage_wjg
        '
        Me.TabPage_wjg.Controls.Add(Me.dgvwjg)
        Me.TabPage_wjg.Controls.Add(Me.Panel5)
        Me.TabPage_wjg.Controls.Add(Me.Label5)
        Me.TabPage_wjg.Location = New System.Drawing.Point(4, 44)
        Me.TabPage_wjg.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_wjg.Name = "TabPage_wjg"
        Me.TabPage_wjg.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_wjg.Size = New System.Drawing.Size(874, 248)
        Me.TabPage_wjg.TabIndex = 1
        Me.TabPage_wjg.Text = "外加工记录"
        Me.TabPage_wjg.UseVisualStyleBackColor = True
        '
        'dgvwjg
        '
        Me.dgvwjg.AllowDrop = True
        Me.dgvwjg.AllowUserToAddRows = False
        Me.dgvwjg.AllowUserToDeleteRows = False
        Me.dgvwjg.AllowUserToOrderColumns = True
        Me.dgvwjg.AllowUserToResizeRows = False
        Me.dgvwjg.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvwjg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvwjg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvwjg.Location = New System.Drawing.Point(2, 35)
        Me.dgvwjg.Name = "dgvwjg"
        Me.dgvwjg.ReadOnly = True
        Me.dgvwjg.RowTemplate.Height = 23
        Me.dgvwjg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvwjg.Size = New System.Drawing.Size(870, 191)
        Me.dgvwjg.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnlookdj_wjg)
        Me.Panel5.Controls.Add(Me.btnfinddgv_wjg)
        Me.Panel5.Controls.Add(Me.BtnSelect_cpbh_wjg)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.TxtCpbh_wjg)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(2, 2)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(870, 33)
        Me.Panel5.TabIndex = 4
        '
        'btnlookdj_wjg
        '
        Me.btnlookdj_wjg.AutoSize = True
        Me.btnlookdj_wjg.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnlookdj_wjg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj_wjg.Location = New System.Drawing.Point(332, 6)
        Me.btnlookdj_wjg.Name = "btnlookdj_wjg"
        Me.btnlookdj_wjg.Size = New System.Drawing.Size(55, 21)
        Me.btnlookdj_wjg.TabIndex = 769
        Me.btnlookdj_wjg.TabStop = False
        Me.btnlookdj_wjg.Text = "查看单据"
        Me.btnlookdj_wjg.UseVisualStyleBackColor = True
        '
        'btnfinddgv_wjg
        '
        Me.btnfinddgv_wjg.AutoSize = True
        Me.btnfinddgv_wjg.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnfinddgv_wjg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfinddgv_wjg.Location = New System.Drawing.Point(284, 6)
        Me.btnfinddgv_wjg.Name = "btnfinddgv_wjg"
        Me.btnfinddgv_wjg.Size = New System.Drawing.Size(41, 21)
        Me.btnfinddgv_wjg.TabIndex = 767
        Me.btnfinddgv_wjg.TabStop = False
        Me.btnfinddgv_wjg.Text = "刷新"
        Me.btnfinddgv_wjg.UseVisualStyleBackColor = True
        '
        'BtnSelect_cpbh_wjg
        '
        Me.BtnSelect_cpbh_wjg.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh_wjg.Location = New System.Drawing.Point(254, 6)
        Me.BtnSelect_cpbh_wjg.Name = "BtnSelect_cpbh_wjg"
        Me.BtnSelect_cpbh_wjg.Size = New System.Drawing.Size(24, 21)
        Me.BtnSelect_cpbh_wjg.TabIndex = 4
        Me.BtnSelect_cpbh_wjg.TabStop = False
        Me.BtnSelect_cpbh_wjg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect_cpbh_wjg.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "按产品编号筛选:"
        '
        'TxtCpbh_wjg
        '
        Me.TxtCpbh_wjg.Location = New System.Drawing.Point(105, 6)
        Me.TxtCpbh_wjg.Name = "TxtCpbh_wjg"
        Me.TxtCpbh_wjg.Size = New System.Drawing.Size(144, 21)
        Me.TxtCpbh_wjg.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(2, 226)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(4)
        Me.Label5.Size = New System.Drawing.Size(595, 20)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "显示与此任务单关联的外加工出入库的产品数量、日期 【需要在外加工出、入库的任务单里填写此任务单号】" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage_gxwl_mx
        '
        Me.TabPage_gxwl_mx.Location = New System.Drawing.Point(4, 44)
        Me.TabPage_gxwl_mx.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_gxwl_mx.Name = "TabPage_gxwl_mx"
        Me.TabPage_gxwl_mx.Size = New System.Drawing.Size(874, 248)
        Me.TabPage_gxwl_mx.TabIndex = 2
        Me.TabPage_gxwl_mx.Text = "车间物料进度_明细"
        Me.TabPage_gxwl_mx.UseVisualStyleBackColor = True
        '
        'TabPage_gxwl_hz
        '
        Me.TabPage_gxwl_hz.Location = New System.Drawing.Point(4, 44)
        Me.TabPage_gxwl_hz.Name = "TabPage_gxwl_hz"
        Me.TabPage_gxwl_hz.Size = New System.Drawing.Size(874, 248)
        Me.TabPage_gxwl_hz.TabIndex = 3
        Me.TabPage_gxwl_hz.Text = "车间物料进度_统计"
        Me.TabPage_gxwl_hz.UseVisualStyleBackColor = True
        '
        'Pancpjd
        '
        Me.Pancpjd.BackColor = System.Drawing.Color.White
        Me.Pancpjd.Controls.Add(Me.Tabcpjd)
        Me.Pancpjd.Controls.Add(Me.Label15)
        Me.Pancpjd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pancpjd.Location = New System.Drawing.Point(0, 170)
        Me.Pancpjd.Margin = New System.Windows.Forms.Padding(2)
        Me.Pancpjd.Name = "Pancpjd"
        Me.Pancpjd.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.Pancpjd.Size = New System.Drawing.Size(890, 324)
        Me.Pancpjd.TabIndex = 775
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New System.Windows.Forms.Padding(4, 4, 4, 8)
        Me.Label15.Size = New System.Drawing.Size(274, 24)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "下面页面显示与此任务单相关的产品进度 ▼ "
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.DGV)
        Me.Panel3.Controls.Add(Me.UC_ywdj_pic_list1)
        Me.Panel3.Controls.Add(Me.Pansend)
        Me.Panel3.Controls.Add(Me.Splitter1)
        Me.Panel3.Controls.Add(Me.Pancpjd)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(8, 221)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(890, 494)
        Me.Panel3.TabIndex = 777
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
        Me.DGV.Location = New System.Drawing.Point(0, 103)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(890, 57)
        Me.DGV.TabIndex = 0
        '
        'UC_ywdj_pic_list1
        '
        Me.UC_ywdj_pic_list1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UC_ywdj_pic_list1.Location = New System.Drawing.Point(0, 65)
        Me.UC_ywdj_pic_list1.Name = "UC_ywdj_pic_list1"
        Me.UC_ywdj_pic_list1.Size = New System.Drawing.Size(890, 38)
        Me.UC_ywdj_pic_list1.TabIndex = 883
        Me.UC_ywdj_pic_list1.Visible = False
        Me.UC_ywdj_pic_list1.Work_db_flag = False
        '
        'Pansend
        '
        Me.Pansend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pansend.Controls.Add(Me.Pansendstate)
        Me.Pansend.Controls.Add(Me.Pansendywlx)
        Me.Pansend.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pansend.Location = New System.Drawing.Point(0, 30)
        Me.Pansend.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansend.Name = "Pansend"
        Me.Pansend.Size = New System.Drawing.Size(890, 35)
        Me.Pansend.TabIndex = 874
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
        Me.Label20.Text = "生产状态最后更新日期:"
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
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 160)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(2)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(890, 10)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Label23)
        Me.Panel9.Controls.Add(Me.BtnLook_xsdd)
        Me.Panel9.Controls.Add(Me.BtnSelect_djbh)
        Me.Panel9.Controls.Add(Me.txtxsdddh)
        Me.Panel9.Controls.Add(Me.Label24)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(890, 30)
        Me.Panel9.TabIndex = 875
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(380, 10)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(347, 12)
        Me.Label23.TabIndex = 757
        Me.Label23.Text = "与指定的销售订单关联,在查看此订单时可以看到此任务单的信息"
        '
        'BtnLook_xsdd
        '
        Me.BtnLook_xsdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_xsdd.Location = New System.Drawing.Point(332, 3)
        Me.BtnLook_xsdd.Name = "BtnLook_xsdd"
        Me.BtnLook_xsdd.Size = New System.Drawing.Size(34, 21)
        Me.BtnLook_xsdd.TabIndex = 2
        Me.BtnLook_xsdd.Text = "查看"
        Me.BtnLook_xsdd.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(296, 3)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(30, 21)
        Me.BtnSelect_djbh.TabIndex = 1
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtxsdddh
        '
        Me.txtxsdddh.Location = New System.Drawing.Point(143, 4)
        Me.txtxsdddh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtxsdddh.Name = "txtxsdddh"
        Me.txtxsdddh.Size = New System.Drawing.Size(150, 21)
        Me.txtxsdddh.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(13, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(119, 12)
        Me.Label24.TabIndex = 753
        Me.Label24.Text = "关联的销售订单单号:"
        '
        '查看产品图片ToolStripMenuItem
        '
        Me.查看产品图片ToolStripMenuItem.Name = "查看产品图片ToolStripMenuItem"
        Me.查看产品图片ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品图片ToolStripMenuItem.Text = "查看产品图片"
        '
        'frmyw_scrwd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(898, 715)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Pantop)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_scrwd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生产任务单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pantop.ResumeLayout(False)
        Me.Pantop.PerformLayout()
        Me.Pansh.ResumeLayout(False)
        Me.Pansh.PerformLayout()
        Me.Panzf.ResumeLayout(False)
        Me.Panzf.PerformLayout()
        Me.Tabcpjd.ResumeLayout(False)
        Me.TabPage_cg.ResumeLayout(False)
        Me.TabPage_cg.PerformLayout()
        CType(Me.dgvcg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage_wjg.ResumeLayout(False)
        Me.TabPage_wjg.PerformLayout()
        CType(Me.dgvwjg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Pancpjd.ResumeLayout(False)
        Me.Pancpjd.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pansend.ResumeLayout(False)
        Me.Pansendstate.ResumeLayout(False)
        Me.Pansendstate.PerformLayout()
        Me.Pansendywlx.ResumeLayout(False)
        Me.Pansendywlx.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
