Partial Class frmyw_chtjd
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanMenu = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Lbgh = New System.Windows.Forms.Label()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.BtnLook_scrwd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbhjzl = New System.Windows.Forms.Label()
        Me.LBhjsl = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Pansh = New System.Windows.Forms.Panel()
        Me.lbshr = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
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
        Me.lbhjcb = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbDj_State = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBZF_state = New System.Windows.Forms.Label()
        Me.TxtDjbh = New System.Windows.Forms.TextBox()
        Me.LbSh_State = New System.Windows.Forms.Label()
        Me.CmbJsr = New lanrinia.comboboxYG()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.相同产品的数量合并为一行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnLook_History = New System.Windows.Forms.Button()
        Me.BtnDj_Down = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.btnfind_dj = New System.Windows.Forms.Button()
        Me.BtnDj_Up = New System.Windows.Forms.Button()
        Me.BtnEdit = New System.Windows.Forms.Button()
        Me.btnchg = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.DGV = New lanrinia.DataGridViewYwDj()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Pansend = New System.Windows.Forms.Panel()
        Me.Pansendstate = New System.Windows.Forms.Panel()
        Me.lbDj_Staterq = New System.Windows.Forms.Label()
        Me.lbrecrq = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Pansendywlx = New System.Windows.Forms.Panel()
        Me.cmbsendbz = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbsendywlx = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip_chg = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查看产品图片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Pansh.SuspendLayout()
        Me.Panzf.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_btn.SuspendLayout()
        Me.Pansend.SuspendLayout()
        Me.Pansendstate.SuspendLayout()
        Me.Pansendywlx.SuspendLayout()
        Me.ContextMenuStrip_chg.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanMenu
        '
        Me.PanMenu.BackColor = System.Drawing.Color.Gray
        Me.PanMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanMenu.Location = New System.Drawing.Point(0, 35)
        Me.PanMenu.Margin = New System.Windows.Forms.Padding(2)
        Me.PanMenu.Name = "PanMenu"
        Me.PanMenu.Size = New System.Drawing.Size(8, 608)
        Me.PanMenu.TabIndex = 773
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(331, 10)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(449, 12)
        Me.Label8.TabIndex = 757
        Me.Label8.Text = "在报表中按生产任务单号统计出所有相关此单的产品进出情况(生产任务单分析报表)"
        '
        'Lbgh
        '
        Me.Lbgh.AutoSize = True
        Me.Lbgh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lbgh.Location = New System.Drawing.Point(541, 19)
        Me.Lbgh.Name = "Lbgh"
        Me.Lbgh.Size = New System.Drawing.Size(29, 12)
        Me.Lbgh.TabIndex = 780
        Me.Lbgh.Text = "0.00"
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(248, 3)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(30, 21)
        Me.BtnSelect_djbh.TabIndex = 1
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtscrwdh
        '
        Me.txtscrwdh.Location = New System.Drawing.Point(100, 4)
        Me.txtscrwdh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.txtscrwdh.Size = New System.Drawing.Size(143, 21)
        Me.txtscrwdh.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 12)
        Me.Label7.TabIndex = 753
        Me.Label7.Text = "生产任务单号:"
        '
        'cmbck
        '
        Me.cmbck.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbck.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbck.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbck.FormattingEnabled = True
        Me.cmbck.Location = New System.Drawing.Point(79, 15)
        Me.cmbck.Name = "cmbck"
        Me.cmbck.Size = New System.Drawing.Size(143, 20)
        Me.cmbck.Sorted = True
        Me.cmbck.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.BtnLook_scrwd)
        Me.Panel4.Controls.Add(Me.BtnSelect_djbh)
        Me.Panel4.Controls.Add(Me.txtscrwdh)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(8, 206)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1012, 30)
        Me.Panel4.TabIndex = 1
        '
        'BtnLook_scrwd
        '
        Me.BtnLook_scrwd.AutoSize = True
        Me.BtnLook_scrwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_scrwd.Location = New System.Drawing.Point(284, 3)
        Me.BtnLook_scrwd.Name = "BtnLook_scrwd"
        Me.BtnLook_scrwd.Size = New System.Drawing.Size(39, 22)
        Me.BtnLook_scrwd.TabIndex = 2
        Me.BtnLook_scrwd.Text = "查看"
        Me.BtnLook_scrwd.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 767
        Me.Label1.Text = "仓库:"
        '
        'lbhjzl
        '
        Me.lbhjzl.AutoSize = True
        Me.lbhjzl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhjzl.Location = New System.Drawing.Point(541, 62)
        Me.lbhjzl.Name = "lbhjzl"
        Me.lbhjzl.Size = New System.Drawing.Size(29, 12)
        Me.lbhjzl.TabIndex = 784
        Me.lbhjzl.Text = "0.00"
        '
        'LBhjsl
        '
        Me.LBhjsl.AutoSize = True
        Me.LBhjsl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBhjsl.Location = New System.Drawing.Point(541, 41)
        Me.LBhjsl.Name = "LBhjsl"
        Me.LBhjsl.Size = New System.Drawing.Size(29, 12)
        Me.LBhjsl.TabIndex = 778
        Me.LBhjsl.Text = "0.00"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.Location = New System.Drawing.Point(477, 62)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 783
        Me.Label14.Text = "重量合计:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(477, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 779
        Me.Label12.Text = "制单工号:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(8, 79)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1012, 127)
        Me.Panel3.TabIndex = 768
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Pansh)
        Me.Panel5.Controls.Add(Me.Panzf)
        Me.Panel5.Controls.Add(Me.BtnSelect_yggh)
        Me.Panel5.Controls.Add(Me.lbhjcb)
        Me.Panel5.Controls.Add(Me.lbhjzl)
        Me.Panel5.Controls.Add(Me.Lbgh)
        Me.Panel5.Controls.Add(Me.LBhjsl)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.cmbck)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.cmbDj_State)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.LBZF_state)
        Me.Panel5.Controls.Add(Me.TxtDjbh)
        Me.Panel5.Controls.Add(Me.LbSh_State)
        Me.Panel5.Controls.Add(Me.CmbJsr)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.cmbdjbz)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.DTPrq)
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1012, 122)
        Me.Panel5.TabIndex = 0
        '
        'Pansh
        '
        Me.Pansh.Controls.Add(Me.lbshr)
        Me.Pansh.Controls.Add(Me.Label15)
        Me.Pansh.Controls.Add(Me.Panel6)
        Me.Pansh.Controls.Add(Me.lbshrq)
        Me.Pansh.Controls.Add(Me.Label18)
        Me.Pansh.Location = New System.Drawing.Point(686, 17)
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
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(156, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 877
        Me.Label15.Text = "操作人:"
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
        Me.Panzf.Location = New System.Drawing.Point(686, 51)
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
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(194, 41)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(26, 19)
        Me.BtnSelect_yggh.TabIndex = 787
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'lbhjcb
        '
        Me.lbhjcb.AutoSize = True
        Me.lbhjcb.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbhjcb.Location = New System.Drawing.Point(541, 84)
        Me.lbhjcb.Name = "lbhjcb"
        Me.lbhjcb.Size = New System.Drawing.Size(29, 12)
        Me.lbhjcb.TabIndex = 786
        Me.lbhjcb.Text = "0.00"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(477, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 785
        Me.Label6.Text = "调价差额合计:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.Location = New System.Drawing.Point(477, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 777
        Me.Label13.Text = "库存数量合计:"
        '
        'cmbDj_State
        '
        Me.cmbDj_State.FormattingEnabled = True
        Me.cmbDj_State.Location = New System.Drawing.Point(321, 69)
        Me.cmbDj_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbDj_State.Name = "cmbDj_State"
        Me.cmbDj_State.Size = New System.Drawing.Size(131, 20)
        Me.cmbDj_State.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(256, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 765
        Me.Label3.Text = "单据状态:"
        '
        'LBZF_state
        '
        Me.LBZF_state.AutoSize = True
        Me.LBZF_state.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBZF_state.ForeColor = System.Drawing.Color.Red
        Me.LBZF_state.Location = New System.Drawing.Point(611, 52)
        Me.LBZF_state.Name = "LBZF_state"
        Me.LBZF_state.Size = New System.Drawing.Size(72, 20)
        Me.LBZF_state.TabIndex = 753
        Me.LBZF_state.Text = "已作废"
        '
        'TxtDjbh
        '
        Me.TxtDjbh.Location = New System.Drawing.Point(321, 14)
        Me.TxtDjbh.Margin = New System.Windows.Forms.Padding(2)
        Me.TxtDjbh.Name = "TxtDjbh"
        Me.TxtDjbh.Size = New System.Drawing.Size(131, 21)
        Me.TxtDjbh.TabIndex = 3
        '
        'LbSh_State
        '
        Me.LbSh_State.AutoSize = True
        Me.LbSh_State.Font = New System.Drawing.Font("楷体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbSh_State.ForeColor = System.Drawing.Color.Red
        Me.LbSh_State.Location = New System.Drawing.Point(611, 19)
        Me.LbSh_State.Name = "LbSh_State"
        Me.LbSh_State.Size = New System.Drawing.Size(72, 20)
        Me.LbSh_State.TabIndex = 750
        Me.LbSh_State.Text = "待审核"
        '
        'CmbJsr
        '
        Me.CmbJsr.FormattingEnabled = True
        Me.CmbJsr.Location = New System.Drawing.Point(79, 42)
        Me.CmbJsr.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbJsr.Name = "CmbJsr"
        Me.CmbJsr.Size = New System.Drawing.Size(111, 20)
        Me.CmbJsr.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 749
        Me.Label2.Text = "经手人:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(79, 95)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(373, 20)
        Me.cmbdjbz.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(256, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 732
        Me.Label10.Text = "单据编号:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 736
        Me.Label11.Text = "单据备注:"
        '
        'DTPrq
        '
        Me.DTPrq.Location = New System.Drawing.Point(321, 41)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(131, 21)
        Me.DTPrq.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(256, 49)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 734
        Me.Label29.Text = "制单日期:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1020, 35)
        Me.Panel1.TabIndex = 771
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(72, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "存货调价单"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(741, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 10
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(580, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 8
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.查看产品图片ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.相同产品的数量合并为一行ToolStripMenuItem, Me.ToolStripMenuItem2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入ToolStripMenuItem, Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(305, 314)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(301, 6)
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(301, 6)
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        '相同产品的数量合并为一行ToolStripMenuItem
        '
        Me.相同产品的数量合并为一行ToolStripMenuItem.Name = "相同产品的数量合并为一行ToolStripMenuItem"
        Me.相同产品的数量合并为一行ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.相同产品的数量合并为一行ToolStripMenuItem.Text = "相同产品的数量合并为一行"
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
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(301, 6)
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        Me.导入ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.导入ToolStripMenuItem.Text = "导入"
        '
        '以对话框方式录入便于条形码扫描操作ToolStripMenuItem
        '
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Name = "以对话框方式录入便于条形码扫描操作ToolStripMenuItem"
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Text = "以对话框方式录入（便于条形码扫描操作）"
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(512, 5)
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
        Me.BtnLook_History.Location = New System.Drawing.Point(425, 5)
        Me.BtnLook_History.Name = "BtnLook_History"
        Me.BtnLook_History.Size = New System.Drawing.Size(87, 30)
        Me.BtnLook_History.TabIndex = 6
        Me.BtnLook_History.Text = "查看单据历史"
        Me.BtnLook_History.UseVisualStyleBackColor = True
        '
        'BtnDj_Down
        '
        Me.BtnDj_Down.AutoSize = True
        Me.BtnDj_Down.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Down.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Down.Location = New System.Drawing.Point(276, 5)
        Me.BtnDj_Down.Name = "BtnDj_Down"
        Me.BtnDj_Down.Size = New System.Drawing.Size(68, 30)
        Me.BtnDj_Down.TabIndex = 4
        Me.BtnDj_Down.Text = "F4 下单"
        Me.BtnDj_Down.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnLook_History)
        Me.Panel2.Controls.Add(Me.btnfind_dj)
        Me.Panel2.Controls.Add(Me.BtnDj_Down)
        Me.Panel2.Controls.Add(Me.BtnDj_Up)
        Me.Panel2.Controls.Add(Me.BtnEdit)
        Me.Panel2.Controls.Add(Me.btnchg)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(870, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(667, 5)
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
        Me.btnfind_dj.Location = New System.Drawing.Point(344, 5)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(81, 30)
        Me.btnfind_dj.TabIndex = 5
        Me.btnfind_dj.Text = "F5 查找单据"
        Me.btnfind_dj.UseVisualStyleBackColor = True
        '
        'BtnDj_Up
        '
        Me.BtnDj_Up.AutoSize = True
        Me.BtnDj_Up.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDj_Up.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDj_Up.Location = New System.Drawing.Point(208, 5)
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
        Me.BtnEdit.Location = New System.Drawing.Point(140, 5)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(68, 30)
        Me.BtnEdit.TabIndex = 2
        Me.BtnEdit.Text = "&F 功能▼"
        Me.BtnEdit.UseVisualStyleBackColor = True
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
        Me.DGV.Location = New System.Drawing.Point(8, 271)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(1012, 372)
        Me.DGV.TabIndex = 770
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(8, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(1012, 44)
        Me.Pan_btn.TabIndex = 769
        '
        'Pansend
        '
        Me.Pansend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pansend.Controls.Add(Me.Pansendstate)
        Me.Pansend.Controls.Add(Me.Pansendywlx)
        Me.Pansend.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pansend.Location = New System.Drawing.Point(8, 236)
        Me.Pansend.Margin = New System.Windows.Forms.Padding(2)
        Me.Pansend.Name = "Pansend"
        Me.Pansend.Size = New System.Drawing.Size(1012, 35)
        Me.Pansend.TabIndex = 875
        '
        'Pansendstate
        '
        Me.Pansendstate.Controls.Add(Me.lbDj_Staterq)
        Me.Pansendstate.Controls.Add(Me.lbrecrq)
        Me.Pansendstate.Controls.Add(Me.Label4)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(187, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 12)
        Me.Label4.TabIndex = 874
        Me.Label4.Text = "单据状态最后更新日期:"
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
        Me.Pansendywlx.Controls.Add(Me.Label9)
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 12)
        Me.Label9.TabIndex = 871
        Me.Label9.Text = "单据审核后推送消息给:"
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
        '查看产品图片ToolStripMenuItem
        '
        Me.查看产品图片ToolStripMenuItem.Name = "查看产品图片ToolStripMenuItem"
        Me.查看产品图片ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.查看产品图片ToolStripMenuItem.Text = "查看产品图片"
        '
        'frmyw_bfd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 643)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pansend)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.PanMenu)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_chtjd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "存货调价单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Pansh.ResumeLayout(False)
        Me.Pansh.PerformLayout()
        Me.Panzf.ResumeLayout(False)
        Me.Panzf.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pansend.ResumeLayout(False)
        Me.Pansendstate.ResumeLayout(False)
        Me.Pansendstate.PerformLayout()
        Me.Pansendywlx.ResumeLayout(False)
        Me.Pansendywlx.PerformLayout()
        Me.ContextMenuStrip_chg.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents 相同产品的数量合并为一行ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 以对话框方式录入便于条形码扫描操作ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnHelp As Button
    Friend WithEvents PanMenu As Panel
    Friend WithEvents BtnSelect_yggh As Button
    Friend WithEvents btnfind_dj As Button
    Friend WithEvents Pansh As Panel
    Friend WithEvents lbshr As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents lbshrq As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Panzf As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents lbzfrq As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lbzfr As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Pansend As Panel
    Friend WithEvents Pansendstate As Panel
    Friend WithEvents lbDj_Staterq As Label
    Friend WithEvents lbrecrq As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Pansendywlx As Panel
    Friend WithEvents cmbsendbz As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents cmbsendywlx As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnchg As Button
    Friend WithEvents ContextMenuStrip_chg As ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 更改单据备注ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 查看产品图片ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Lbgh As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbhjzl As System.Windows.Forms.Label
    Friend WithEvents LBhjsl As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lbhjcb As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LBZF_state As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents LbSh_State As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As comboboxYG
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnLook_History As System.Windows.Forms.Button
    Friend WithEvents BtnDj_Down As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnDj_Up As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents DGV As DataGridViewYwDj
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
End Class
