Partial Class frmzzyl
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmzzyl))
        Me.panmenu = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TVkcyl = New System.Windows.Forms.TreeView()
        Me.DGVkcyl = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_dgv = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvKcylSet = New System.Windows.Forms.Button()
        Me.btnhide_no_ql_cp = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btncreat_scrwd = New System.Windows.Forms.Button()
        Me.lbhj = New System.Windows.Forms.Label()
        Me.btncxcp = New System.Windows.Forms.Button()
        Me.btnZzANDXs = New System.Windows.Forms.Button()
        Me.Btnzzcp = New System.Windows.Forms.Button()
        Me.btncreat_cgdd = New System.Windows.Forms.Button()
        Me.btncreat_wjgckd = New System.Windows.Forms.Button()
        Me.btnset_jc_ckname = New System.Windows.Forms.Button()
        Me.Tab_tree = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btntvkcyl_prn = New System.Windows.Forms.Button()
        Me.btntvkcyl_dispitem = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnhelp = New System.Windows.Forms.Button()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DGVCP = New lanrinia.DataGridViewYwDj()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.btncmp_zzcp_kzzs = New System.Windows.Forms.Button()
        Me.Btnsetzzqd = New System.Windows.Forms.Button()
        Me.btnin = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txtck = New System.Windows.Forms.TextBox()
        Me.btnselectck = New System.Windows.Forms.Button()
        Me.BtnEdit = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.chknokcs = New System.Windows.Forms.CheckBox()
        Me.chkCp_Nokcs = New System.Windows.Forms.CheckBox()
        Me.chknoxql = New System.Windows.Forms.CheckBox()
        Me.chkDispCPQD = New System.Windows.Forms.CheckBox()
        Me.chkOnlyDispQQCP = New System.Windows.Forms.CheckBox()
        Me.chkyl_level = New System.Windows.Forms.CheckBox()
        Me.Btnyl = New System.Windows.Forms.Button()
        Me.ContextMenuStrip_tvkcyl_dispitem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.产品名称ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.规格型号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.单位ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.类别ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.供应商ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.单品重量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.货架号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.产地ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.品牌ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.材质ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.其它属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.辅助编号1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.辅助编号2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.组装率ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.库存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.需求ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.欠缺ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_sp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看商品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制产品编号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制产品名称ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.选中当前选中行置为选取状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消当前选中行的选取状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.选取所有行ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.反向选取所有行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消所有行的选取ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DGVkcyl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Tab_dgv.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Tab_tree.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGVCP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.ContextMenuStrip_tvkcyl_dispitem.SuspendLayout()
        Me.ContextMenuStrip_sp.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 35)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 727)
        Me.panmenu.TabIndex = 773
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "(02,29).png")
        Me.ImageList1.Images.SetKeyName(1, "(05,14).png")
        '
        'TVkcyl
        '
        Me.TVkcyl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVkcyl.Indent = 20
        Me.TVkcyl.ItemHeight = 22
        Me.TVkcyl.Location = New System.Drawing.Point(2, 29)
        Me.TVkcyl.Margin = New System.Windows.Forms.Padding(2)
        Me.TVkcyl.Name = "TVkcyl"
        Me.TVkcyl.Size = New System.Drawing.Size(988, 430)
        Me.TVkcyl.TabIndex = 3
        '
        'DGVkcyl
        '
        Me.DGVkcyl.AllowUserToAddRows = False
        Me.DGVkcyl.AllowUserToDeleteRows = False
        Me.DGVkcyl.AllowUserToOrderColumns = True
        Me.DGVkcyl.AllowUserToResizeRows = False
        Me.DGVkcyl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVkcyl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVkcyl.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGVkcyl.Location = New System.Drawing.Point(2, 2)
        Me.DGVkcyl.Name = "DGVkcyl"
        Me.DGVkcyl.ReadOnly = True
        Me.DGVkcyl.RowHeadersVisible = False
        Me.DGVkcyl.RowTemplate.Height = 23
        Me.DGVkcyl.Size = New System.Drawing.Size(812, 457)
        Me.DGVkcyl.TabIndex = 6
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_dgv)
        Me.TabControl1.Controls.Add(Me.Tab_tree)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(125, 30)
        Me.TabControl1.Location = New System.Drawing.Point(8, 263)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1000, 499)
        Me.TabControl1.TabIndex = 10
        '
        'Tab_dgv
        '
        Me.Tab_dgv.Controls.Add(Me.DGVkcyl)
        Me.Tab_dgv.Controls.Add(Me.Panel5)
        Me.Tab_dgv.Location = New System.Drawing.Point(4, 34)
        Me.Tab_dgv.Margin = New System.Windows.Forms.Padding(2)
        Me.Tab_dgv.Name = "Tab_dgv"
        Me.Tab_dgv.Padding = New System.Windows.Forms.Padding(2)
        Me.Tab_dgv.Size = New System.Drawing.Size(992, 461)
        Me.Tab_dgv.TabIndex = 0
        Me.Tab_dgv.Text = "预览结果:表格式"
        Me.Tab_dgv.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.BtnPrn)
        Me.Panel5.Controls.Add(Me.BtnDgvKcylSet)
        Me.Panel5.Controls.Add(Me.btnhide_no_ql_cp)
        Me.Panel5.Controls.Add(Me.Panel4)
        Me.Panel5.Controls.Add(Me.btncreat_scrwd)
        Me.Panel5.Controls.Add(Me.lbhj)
        Me.Panel5.Controls.Add(Me.btncxcp)
        Me.Panel5.Controls.Add(Me.btnZzANDXs)
        Me.Panel5.Controls.Add(Me.Btnzzcp)
        Me.Panel5.Controls.Add(Me.btncreat_cgdd)
        Me.Panel5.Controls.Add(Me.btncreat_wjgckd)
        Me.Panel5.Controls.Add(Me.btnset_jc_ckname)
        Me.Panel5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(814, 2)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel5.Size = New System.Drawing.Size(176, 457)
        Me.Panel5.TabIndex = 7
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(4, 289)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(168, 31)
        Me.BtnPrn.TabIndex = 8
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnDgvKcylSet
        '
        Me.BtnDgvKcylSet.AutoSize = True
        Me.BtnDgvKcylSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDgvKcylSet.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnDgvKcylSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvKcylSet.Location = New System.Drawing.Point(4, 258)
        Me.BtnDgvKcylSet.Name = "BtnDgvKcylSet"
        Me.BtnDgvKcylSet.Size = New System.Drawing.Size(168, 31)
        Me.BtnDgvKcylSet.TabIndex = 7
        Me.BtnDgvKcylSet.Text = "表格设置"
        Me.BtnDgvKcylSet.UseVisualStyleBackColor = True
        '
        'btnhide_no_ql_cp
        '
        Me.btnhide_no_ql_cp.AutoSize = True
        Me.btnhide_no_ql_cp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnhide_no_ql_cp.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnhide_no_ql_cp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnhide_no_ql_cp.Location = New System.Drawing.Point(4, 227)
        Me.btnhide_no_ql_cp.Name = "btnhide_no_ql_cp"
        Me.btnhide_no_ql_cp.Size = New System.Drawing.Size(168, 31)
        Me.btnhide_no_ql_cp.TabIndex = 6
        Me.btnhide_no_ql_cp.Text = "仅显示有欠缺的产品"
        Me.btnhide_no_ql_cp.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(4, 221)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(168, 6)
        Me.Panel4.TabIndex = 6
        '
        'btncreat_scrwd
        '
        Me.btncreat_scrwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btncreat_scrwd.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncreat_scrwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncreat_scrwd.Location = New System.Drawing.Point(4, 190)
        Me.btncreat_scrwd.Margin = New System.Windows.Forms.Padding(2)
        Me.btncreat_scrwd.Name = "btncreat_scrwd"
        Me.btncreat_scrwd.Size = New System.Drawing.Size(168, 31)
        Me.btncreat_scrwd.TabIndex = 10
        Me.btncreat_scrwd.Text = "生成生产任务单"
        Me.btncreat_scrwd.UseVisualStyleBackColor = True
        '
        'lbhj
        '
        Me.lbhj.AutoSize = True
        Me.lbhj.Location = New System.Drawing.Point(12, 336)
        Me.lbhj.Name = "lbhj"
        Me.lbhj.Size = New System.Drawing.Size(41, 12)
        Me.lbhj.TabIndex = 9
        Me.lbhj.Text = "Label1"
        '
        'btncxcp
        '
        Me.btncxcp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btncxcp.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncxcp.Image = CType(resources.GetObject("btncxcp.Image"), System.Drawing.Image)
        Me.btncxcp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncxcp.Location = New System.Drawing.Point(4, 159)
        Me.btncxcp.Margin = New System.Windows.Forms.Padding(2)
        Me.btncxcp.Name = "btncxcp"
        Me.btncxcp.Size = New System.Drawing.Size(168, 31)
        Me.btncxcp.TabIndex = 5
        Me.btncxcp.Text = "拆卸产品"
        Me.btncxcp.UseVisualStyleBackColor = True
        '
        'btnZzANDXs
        '
        Me.btnZzANDXs.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnZzANDXs.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnZzANDXs.Image = CType(resources.GetObject("btnZzANDXs.Image"), System.Drawing.Image)
        Me.btnZzANDXs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZzANDXs.Location = New System.Drawing.Point(4, 128)
        Me.btnZzANDXs.Margin = New System.Windows.Forms.Padding(2)
        Me.btnZzANDXs.Name = "btnZzANDXs"
        Me.btnZzANDXs.Size = New System.Drawing.Size(168, 31)
        Me.btnZzANDXs.TabIndex = 4
        Me.btnZzANDXs.Text = "组装并销售"
        Me.btnZzANDXs.UseVisualStyleBackColor = True
        '
        'Btnzzcp
        '
        Me.Btnzzcp.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btnzzcp.Dock = System.Windows.Forms.DockStyle.Top
        Me.Btnzzcp.Image = CType(resources.GetObject("Btnzzcp.Image"), System.Drawing.Image)
        Me.Btnzzcp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnzzcp.Location = New System.Drawing.Point(4, 97)
        Me.Btnzzcp.Margin = New System.Windows.Forms.Padding(2)
        Me.Btnzzcp.Name = "Btnzzcp"
        Me.Btnzzcp.Size = New System.Drawing.Size(168, 31)
        Me.Btnzzcp.TabIndex = 3
        Me.Btnzzcp.Text = "组装产品"
        Me.Btnzzcp.UseVisualStyleBackColor = True
        '
        'btncreat_cgdd
        '
        Me.btncreat_cgdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btncreat_cgdd.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncreat_cgdd.Image = CType(resources.GetObject("btncreat_cgdd.Image"), System.Drawing.Image)
        Me.btncreat_cgdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncreat_cgdd.Location = New System.Drawing.Point(4, 66)
        Me.btncreat_cgdd.Margin = New System.Windows.Forms.Padding(2)
        Me.btncreat_cgdd.Name = "btncreat_cgdd"
        Me.btncreat_cgdd.Size = New System.Drawing.Size(168, 31)
        Me.btncreat_cgdd.TabIndex = 2
        Me.btncreat_cgdd.Text = "生成采购订单"
        Me.btncreat_cgdd.UseVisualStyleBackColor = True
        '
        'btncreat_wjgckd
        '
        Me.btncreat_wjgckd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btncreat_wjgckd.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncreat_wjgckd.Image = CType(resources.GetObject("btncreat_wjgckd.Image"), System.Drawing.Image)
        Me.btncreat_wjgckd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncreat_wjgckd.Location = New System.Drawing.Point(4, 35)
        Me.btncreat_wjgckd.Margin = New System.Windows.Forms.Padding(2)
        Me.btncreat_wjgckd.Name = "btncreat_wjgckd"
        Me.btncreat_wjgckd.Size = New System.Drawing.Size(168, 31)
        Me.btncreat_wjgckd.TabIndex = 1
        Me.btncreat_wjgckd.Text = "  生成外加工出库单"
        Me.btncreat_wjgckd.UseVisualStyleBackColor = True
        '
        'btnset_jc_ckname
        '
        Me.btnset_jc_ckname.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnset_jc_ckname.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnset_jc_ckname.Image = CType(resources.GetObject("btnset_jc_ckname.Image"), System.Drawing.Image)
        Me.btnset_jc_ckname.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnset_jc_ckname.Location = New System.Drawing.Point(4, 4)
        Me.btnset_jc_ckname.Margin = New System.Windows.Forms.Padding(2)
        Me.btnset_jc_ckname.Name = "btnset_jc_ckname"
        Me.btnset_jc_ckname.Size = New System.Drawing.Size(168, 31)
        Me.btnset_jc_ckname.TabIndex = 0
        Me.btnset_jc_ckname.Text = "设置进出仓库"
        Me.btnset_jc_ckname.UseVisualStyleBackColor = True
        '
        'Tab_tree
        '
        Me.Tab_tree.Controls.Add(Me.TVkcyl)
        Me.Tab_tree.Controls.Add(Me.Panel6)
        Me.Tab_tree.Location = New System.Drawing.Point(4, 34)
        Me.Tab_tree.Margin = New System.Windows.Forms.Padding(2)
        Me.Tab_tree.Name = "Tab_tree"
        Me.Tab_tree.Padding = New System.Windows.Forms.Padding(2)
        Me.Tab_tree.Size = New System.Drawing.Size(992, 461)
        Me.Tab_tree.TabIndex = 1
        Me.Tab_tree.Text = "预览结果:树状结构"
        Me.Tab_tree.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btntvkcyl_prn)
        Me.Panel6.Controls.Add(Me.btntvkcyl_dispitem)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(2, 2)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(988, 27)
        Me.Panel6.TabIndex = 5
        '
        'btntvkcyl_prn
        '
        Me.btntvkcyl_prn.AutoSize = True
        Me.btntvkcyl_prn.Cursor = System.Windows.Forms.Cursors.Default
        Me.btntvkcyl_prn.Dock = System.Windows.Forms.DockStyle.Left
        Me.btntvkcyl_prn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntvkcyl_prn.Location = New System.Drawing.Point(99, 0)
        Me.btntvkcyl_prn.Name = "btntvkcyl_prn"
        Me.btntvkcyl_prn.Size = New System.Drawing.Size(75, 27)
        Me.btntvkcyl_prn.TabIndex = 8
        Me.btntvkcyl_prn.Text = "打印、导出"
        Me.btntvkcyl_prn.UseVisualStyleBackColor = True
        '
        'btntvkcyl_dispitem
        '
        Me.btntvkcyl_dispitem.AutoSize = True
        Me.btntvkcyl_dispitem.Cursor = System.Windows.Forms.Cursors.Default
        Me.btntvkcyl_dispitem.Dock = System.Windows.Forms.DockStyle.Left
        Me.btntvkcyl_dispitem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntvkcyl_dispitem.Location = New System.Drawing.Point(0, 0)
        Me.btntvkcyl_dispitem.Name = "btntvkcyl_dispitem"
        Me.btntvkcyl_dispitem.Size = New System.Drawing.Size(99, 27)
        Me.btntvkcyl_dispitem.TabIndex = 5
        Me.btntvkcyl_dispitem.Text = "设置显示项目▼"
        Me.btntvkcyl_dispitem.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(749, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(239, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "红色字体:产品库存不足以组装产品，有欠缺"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnhelp)
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1008, 35)
        Me.Panel1.TabIndex = 24
        '
        'btnhelp
        '
        Me.btnhelp.AutoSize = True
        Me.btnhelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnhelp.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnhelp.Location = New System.Drawing.Point(955, 0)
        Me.btnhelp.Margin = New System.Windows.Forms.Padding(2)
        Me.btnhelp.Name = "btnhelp"
        Me.btnhelp.Size = New System.Drawing.Size(53, 35)
        Me.btnhelp.TabIndex = 4
        Me.btnhelp.Text = "? 帮助"
        Me.btnhelp.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(198, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "产品组装预览、核算"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DGVCP)
        Me.Panel2.Controls.Add(Me.Panel8)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(8, 35)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 154)
        Me.Panel2.TabIndex = 25
        '
        'DGVCP
        '
        Me.DGVCP.AllowDrop = True
        Me.DGVCP.AllowUserToAddRows = False
        Me.DGVCP.AllowUserToDeleteRows = False
        Me.DGVCP.AllowUserToOrderColumns = True
        Me.DGVCP.AllowUserToResizeRows = False
        Me.DGVCP.Alow_Select_cpbh_Flag = True
        Me.DGVCP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVCP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGVCP.Location = New System.Drawing.Point(0, 26)
        Me.DGVCP.Margin = New System.Windows.Forms.Padding(2)
        Me.DGVCP.Name = "DGVCP"
        Me.DGVCP.NoUseColName = Nothing
        Me.DGVCP.RowTemplate.Height = 27
        Me.DGVCP.Size = New System.Drawing.Size(733, 128)
        Me.DGVCP.TabIndex = 7
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.Panel10)
        Me.Panel8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(733, 26)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel8.Size = New System.Drawing.Size(267, 128)
        Me.Panel8.TabIndex = 9
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.btncmp_zzcp_kzzs)
        Me.Panel9.Controls.Add(Me.Btnsetzzqd)
        Me.Panel9.Controls.Add(Me.btnin)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(4, 4)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.Panel9.Size = New System.Drawing.Size(131, 120)
        Me.Panel9.TabIndex = 20
        '
        'btncmp_zzcp_kzzs
        '
        Me.btncmp_zzcp_kzzs.AutoSize = True
        Me.btncmp_zzcp_kzzs.Cursor = System.Windows.Forms.Cursors.Default
        Me.btncmp_zzcp_kzzs.Dock = System.Windows.Forms.DockStyle.Top
        Me.btncmp_zzcp_kzzs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncmp_zzcp_kzzs.Location = New System.Drawing.Point(0, 66)
        Me.btncmp_zzcp_kzzs.Name = "btncmp_zzcp_kzzs"
        Me.btncmp_zzcp_kzzs.Size = New System.Drawing.Size(131, 42)
        Me.btncmp_zzcp_kzzs.TabIndex = 3
        Me.btncmp_zzcp_kzzs.Text = "计算材料库存最多可组装数"
        Me.btncmp_zzcp_kzzs.UseVisualStyleBackColor = True
        '
        'Btnsetzzqd
        '
        Me.Btnsetzzqd.AutoSize = True
        Me.Btnsetzzqd.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btnsetzzqd.Dock = System.Windows.Forms.DockStyle.Top
        Me.Btnsetzzqd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnsetzzqd.Location = New System.Drawing.Point(0, 35)
        Me.Btnsetzzqd.Name = "Btnsetzzqd"
        Me.Btnsetzzqd.Size = New System.Drawing.Size(131, 31)
        Me.Btnsetzzqd.TabIndex = 2
        Me.Btnsetzzqd.Text = "设置产品组装清单"
        Me.Btnsetzzqd.UseVisualStyleBackColor = True
        '
        'btnin
        '
        Me.btnin.AutoSize = True
        Me.btnin.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnin.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnin.Location = New System.Drawing.Point(0, 4)
        Me.btnin.Margin = New System.Windows.Forms.Padding(2)
        Me.btnin.Name = "btnin"
        Me.btnin.Size = New System.Drawing.Size(131, 31)
        Me.btnin.TabIndex = 1
        Me.btnin.Text = "&I 导入成品"
        Me.btnin.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtck)
        Me.Panel10.Controls.Add(Me.btnselectck)
        Me.Panel10.Controls.Add(Me.BtnEdit)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(135, 4)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.Panel10.Size = New System.Drawing.Size(128, 120)
        Me.Panel10.TabIndex = 21
        '
        'txtck
        '
        Me.txtck.BackColor = System.Drawing.Color.White
        Me.txtck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtck.Location = New System.Drawing.Point(0, 61)
        Me.txtck.Margin = New System.Windows.Forms.Padding(2)
        Me.txtck.Multiline = True
        Me.txtck.Name = "txtck"
        Me.txtck.ReadOnly = True
        Me.txtck.Size = New System.Drawing.Size(128, 55)
        Me.txtck.TabIndex = 19
        '
        'btnselectck
        '
        Me.btnselectck.AutoSize = True
        Me.btnselectck.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnselectck.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnselectck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnselectck.Location = New System.Drawing.Point(0, 35)
        Me.btnselectck.Name = "btnselectck"
        Me.btnselectck.Size = New System.Drawing.Size(128, 26)
        Me.btnselectck.TabIndex = 0
        Me.btnselectck.Text = "选择配件所在仓库"
        Me.btnselectck.UseVisualStyleBackColor = True
        '
        'BtnEdit
        '
        Me.BtnEdit.AutoSize = True
        Me.BtnEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEdit.Location = New System.Drawing.Point(0, 4)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(128, 31)
        Me.BtnEdit.TabIndex = 0
        Me.BtnEdit.Text = "表格设置"
        Me.BtnEdit.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1000, 26)
        Me.Panel7.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "成品清单:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Teal
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.Btnyl)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(8, 189)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel3.Size = New System.Drawing.Size(1000, 74)
        Me.Panel3.TabIndex = 26
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.chknokcs)
        Me.Panel11.Controls.Add(Me.chkCp_Nokcs)
        Me.Panel11.Controls.Add(Me.chknoxql)
        Me.Panel11.Controls.Add(Me.chkDispCPQD)
        Me.Panel11.Controls.Add(Me.chkOnlyDispQQCP)
        Me.Panel11.Controls.Add(Me.chkyl_level)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(184, 2)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(810, 66)
        Me.Panel11.TabIndex = 12
        '
        'chknokcs
        '
        Me.chknokcs.AutoSize = True
        Me.chknokcs.ForeColor = System.Drawing.Color.White
        Me.chknokcs.Location = New System.Drawing.Point(313, 24)
        Me.chknokcs.Margin = New System.Windows.Forms.Padding(2)
        Me.chknokcs.Name = "chknokcs"
        Me.chknokcs.Size = New System.Drawing.Size(366, 16)
        Me.chknokcs.TabIndex = 4
        Me.chknokcs.Text = "预览核算--原材料与半成品:不用当前的库存数，按组装需求核算" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chknokcs.UseVisualStyleBackColor = True
        '
        'chkCp_Nokcs
        '
        Me.chkCp_Nokcs.AutoSize = True
        Me.chkCp_Nokcs.ForeColor = System.Drawing.Color.White
        Me.chkCp_Nokcs.Location = New System.Drawing.Point(313, 6)
        Me.chkCp_Nokcs.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCp_Nokcs.Name = "chkCp_Nokcs"
        Me.chkCp_Nokcs.Size = New System.Drawing.Size(372, 16)
        Me.chkCp_Nokcs.TabIndex = 3
        Me.chkCp_Nokcs.Text = "预览核算--成品:不用当前的库存数,按表格中录入的数量进行核算"
        Me.chkCp_Nokcs.UseVisualStyleBackColor = True
        '
        'chknoxql
        '
        Me.chknoxql.AutoSize = True
        Me.chknoxql.ForeColor = System.Drawing.Color.White
        Me.chknoxql.Location = New System.Drawing.Point(313, 42)
        Me.chknoxql.Margin = New System.Windows.Forms.Padding(2)
        Me.chknoxql.Name = "chknoxql"
        Me.chknoxql.Size = New System.Drawing.Size(174, 16)
        Me.chknoxql.TabIndex = 5
        Me.chknoxql.Text = "预览核算:不考虑上期需求量"
        Me.chknoxql.UseVisualStyleBackColor = True
        '
        'chkDispCPQD
        '
        Me.chkDispCPQD.AutoSize = True
        Me.chkDispCPQD.Checked = True
        Me.chkDispCPQD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispCPQD.ForeColor = System.Drawing.Color.White
        Me.chkDispCPQD.Location = New System.Drawing.Point(20, 6)
        Me.chkDispCPQD.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDispCPQD.Name = "chkDispCPQD"
        Me.chkDispCPQD.Size = New System.Drawing.Size(126, 16)
        Me.chkDispCPQD.TabIndex = 0
        Me.chkDispCPQD.Text = "预览结果:显示成品"
        Me.chkDispCPQD.UseVisualStyleBackColor = True
        '
        'chkOnlyDispQQCP
        '
        Me.chkOnlyDispQQCP.AutoSize = True
        Me.chkOnlyDispQQCP.ForeColor = System.Drawing.Color.White
        Me.chkOnlyDispQQCP.Location = New System.Drawing.Point(20, 42)
        Me.chkOnlyDispQQCP.Margin = New System.Windows.Forms.Padding(2)
        Me.chkOnlyDispQQCP.Name = "chkOnlyDispQQCP"
        Me.chkOnlyDispQQCP.Size = New System.Drawing.Size(234, 16)
        Me.chkOnlyDispQQCP.TabIndex = 2
        Me.chkOnlyDispQQCP.Text = "预览结果:仅显示库存组装有欠缺的产品"
        Me.chkOnlyDispQQCP.UseVisualStyleBackColor = True
        '
        'chkyl_level
        '
        Me.chkyl_level.AutoSize = True
        Me.chkyl_level.ForeColor = System.Drawing.Color.White
        Me.chkyl_level.Location = New System.Drawing.Point(20, 24)
        Me.chkyl_level.Margin = New System.Windows.Forms.Padding(2)
        Me.chkyl_level.Name = "chkyl_level"
        Me.chkyl_level.Size = New System.Drawing.Size(282, 16)
        Me.chkyl_level.TabIndex = 1
        Me.chkyl_level.Text = "预览结果:只计算到第一级，不对半成品展开核算"
        Me.chkyl_level.UseVisualStyleBackColor = True
        '
        'Btnyl
        '
        Me.Btnyl.AutoSize = True
        Me.Btnyl.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnyl.Font = New System.Drawing.Font("宋体", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Btnyl.Image = CType(resources.GetObject("Btnyl.Image"), System.Drawing.Image)
        Me.Btnyl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnyl.Location = New System.Drawing.Point(2, 2)
        Me.Btnyl.Margin = New System.Windows.Forms.Padding(2)
        Me.Btnyl.Name = "Btnyl"
        Me.Btnyl.Size = New System.Drawing.Size(182, 66)
        Me.Btnyl.TabIndex = 5
        Me.Btnyl.Text = "开始组装预览 "
        Me.Btnyl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btnyl.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip_tvkcyl_dispitem
        '
        Me.ContextMenuStrip_tvkcyl_dispitem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.产品名称ToolStripMenuItem, Me.规格型号ToolStripMenuItem, Me.单位ToolStripMenuItem, Me.类别ToolStripMenuItem, Me.供应商ToolStripMenuItem, Me.单品重量ToolStripMenuItem, Me.货架号ToolStripMenuItem, Me.产地ToolStripMenuItem, Me.品牌ToolStripMenuItem, Me.材质ToolStripMenuItem, Me.其它属性ToolStripMenuItem, Me.辅助编号1ToolStripMenuItem, Me.辅助编号2ToolStripMenuItem, Me.组装率ToolStripMenuItem, Me.库存ToolStripMenuItem, Me.需求ToolStripMenuItem, Me.欠缺ToolStripMenuItem})
        Me.ContextMenuStrip_tvkcyl_dispitem.Name = "ContextMenuStrip_tvkcyl_dispitem"
        Me.ContextMenuStrip_tvkcyl_dispitem.Size = New System.Drawing.Size(132, 378)
        '
        '产品名称ToolStripMenuItem
        '
        Me.产品名称ToolStripMenuItem.Checked = True
        Me.产品名称ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.产品名称ToolStripMenuItem.Name = "产品名称ToolStripMenuItem"
        Me.产品名称ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.产品名称ToolStripMenuItem.Text = "产品名称"
        '
        '规格型号ToolStripMenuItem
        '
        Me.规格型号ToolStripMenuItem.Name = "规格型号ToolStripMenuItem"
        Me.规格型号ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.规格型号ToolStripMenuItem.Text = "规格型号"
        '
        '单位ToolStripMenuItem
        '
        Me.单位ToolStripMenuItem.Name = "单位ToolStripMenuItem"
        Me.单位ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.单位ToolStripMenuItem.Text = "单位"
        '
        '类别ToolStripMenuItem
        '
        Me.类别ToolStripMenuItem.Name = "类别ToolStripMenuItem"
        Me.类别ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.类别ToolStripMenuItem.Text = "类别"
        '
        '供应商ToolStripMenuItem
        '
        Me.供应商ToolStripMenuItem.Name = "供应商ToolStripMenuItem"
        Me.供应商ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.供应商ToolStripMenuItem.Text = "供应商"
        '
        '单品重量ToolStripMenuItem
        '
        Me.单品重量ToolStripMenuItem.Name = "单品重量ToolStripMenuItem"
        Me.单品重量ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.单品重量ToolStripMenuItem.Text = "单品重量"
        '
        '货架号ToolStripMenuItem
        '
        Me.货架号ToolStripMenuItem.Name = "货架号ToolStripMenuItem"
        Me.货架号ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.货架号ToolStripMenuItem.Text = "货架号"
        '
        '产地ToolStripMenuItem
        '
        Me.产地ToolStripMenuItem.Name = "产地ToolStripMenuItem"
        Me.产地ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.产地ToolStripMenuItem.Text = "产地"
        '
        '品牌ToolStripMenuItem
        '
        Me.品牌ToolStripMenuItem.Name = "品牌ToolStripMenuItem"
        Me.品牌ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.品牌ToolStripMenuItem.Text = "品牌"
        '
        '材质ToolStripMenuItem
        '
        Me.材质ToolStripMenuItem.Name = "材质ToolStripMenuItem"
        Me.材质ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.材质ToolStripMenuItem.Text = "材质"
        '
        '其它属性ToolStripMenuItem
        '
        Me.其它属性ToolStripMenuItem.Name = "其它属性ToolStripMenuItem"
        Me.其它属性ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.其它属性ToolStripMenuItem.Text = "其它属性"
        '
        '辅助编号1ToolStripMenuItem
        '
        Me.辅助编号1ToolStripMenuItem.Name = "辅助编号1ToolStripMenuItem"
        Me.辅助编号1ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.辅助编号1ToolStripMenuItem.Text = "辅助编号1"
        '
        '辅助编号2ToolStripMenuItem
        '
        Me.辅助编号2ToolStripMenuItem.Name = "辅助编号2ToolStripMenuItem"
        Me.辅助编号2ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.辅助编号2ToolStripMenuItem.Text = "辅助编号2"
        '
        '组装率ToolStripMenuItem
        '
        Me.组装率ToolStripMenuItem.Checked = True
        Me.组装率ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.组装率ToolStripMenuItem.Name = "组装率ToolStripMenuItem"
        Me.组装率ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.组装率ToolStripMenuItem.Text = "组装率"
        '
        '库存ToolStripMenuItem
        '
        Me.库存ToolStripMenuItem.Checked = True
        Me.库存ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.库存ToolStripMenuItem.Name = "库存ToolStripMenuItem"
        Me.库存ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.库存ToolStripMenuItem.Text = "库存"
        '
        '需求ToolStripMenuItem
        '
        Me.需求ToolStripMenuItem.Checked = True
        Me.需求ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.需求ToolStripMenuItem.Name = "需求ToolStripMenuItem"
        Me.需求ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.需求ToolStripMenuItem.Text = "需求"
        '
        '欠缺ToolStripMenuItem
        '
        Me.欠缺ToolStripMenuItem.Checked = True
        Me.欠缺ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.欠缺ToolStripMenuItem.Name = "欠缺ToolStripMenuItem"
        Me.欠缺ToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.欠缺ToolStripMenuItem.Text = "欠缺"
        '
        'ContextMenuStrip_sp
        '
        Me.ContextMenuStrip_sp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看商品ToolStripMenuItem, Me.复制产品编号ToolStripMenuItem, Me.复制产品名称ToolStripMenuItem, Me.ToolStripMenuItem3, Me.选中当前选中行置为选取状态ToolStripMenuItem, Me.取消当前选中行的选取状态ToolStripMenuItem, Me.ToolStripMenuItem5, Me.选取所有行ToolStripMenuItem1, Me.反向选取所有行ToolStripMenuItem, Me.取消所有行的选取ToolStripMenuItem})
        Me.ContextMenuStrip_sp.Name = "ContextMenuStrip_xsjr"
        Me.ContextMenuStrip_sp.Size = New System.Drawing.Size(245, 192)
        '
        '查看商品ToolStripMenuItem
        '
        Me.查看商品ToolStripMenuItem.Name = "查看商品ToolStripMenuItem"
        Me.查看商品ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.查看商品ToolStripMenuItem.Text = "查看商品"
        '
        '复制产品编号ToolStripMenuItem
        '
        Me.复制产品编号ToolStripMenuItem.Name = "复制产品编号ToolStripMenuItem"
        Me.复制产品编号ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.复制产品编号ToolStripMenuItem.Text = "复制产品编号"
        '
        '复制产品名称ToolStripMenuItem
        '
        Me.复制产品名称ToolStripMenuItem.Name = "复制产品名称ToolStripMenuItem"
        Me.复制产品名称ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.复制产品名称ToolStripMenuItem.Text = "复制产品名称"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(241, 6)
        '
        '选中当前选中行置为选取状态ToolStripMenuItem
        '
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Name = "选中当前选中行置为选取状态ToolStripMenuItem"
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.选中当前选中行置为选取状态ToolStripMenuItem.Text = "将当前选中行置为【选取】状态"
        '
        '取消当前选中行的选取状态ToolStripMenuItem
        '
        Me.取消当前选中行的选取状态ToolStripMenuItem.Name = "取消当前选中行的选取状态ToolStripMenuItem"
        Me.取消当前选中行的选取状态ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.取消当前选中行的选取状态ToolStripMenuItem.Text = "取消当前选中行的【选取】状态"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(241, 6)
        '
        '选取所有行ToolStripMenuItem1
        '
        Me.选取所有行ToolStripMenuItem1.Name = "选取所有行ToolStripMenuItem1"
        Me.选取所有行ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.选取所有行ToolStripMenuItem1.Text = "选取所有行"
        '
        '反向选取所有行ToolStripMenuItem
        '
        Me.反向选取所有行ToolStripMenuItem.Name = "反向选取所有行ToolStripMenuItem"
        Me.反向选取所有行ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.反向选取所有行ToolStripMenuItem.Text = "反向选取所有行"
        '
        '取消所有行的选取ToolStripMenuItem
        '
        Me.取消所有行的选取ToolStripMenuItem.Name = "取消所有行的选取ToolStripMenuItem"
        Me.取消所有行的选取ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.取消所有行的选取ToolStripMenuItem.Text = "取消所有行的选取"
        '
        'frmzzyl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 762)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmzzyl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品组装预览、核算"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DGVkcyl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_dgv.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Tab_tree.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DGVCP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.ContextMenuStrip_tvkcyl_dispitem.ResumeLayout(False)
        Me.ContextMenuStrip_sp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
