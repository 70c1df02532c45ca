<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_wjgdhd_admin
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
        Me.btnsendmessage = New System.Windows.Forms.Button()
        Me.llb3wc = New System.Windows.Forms.LinkLabel()
        Me.btnreload = New System.Windows.Forms.Button()
        Me.TabPage_find = New System.Windows.Forms.TabPage()
        Me.ContextMenuStrip更改 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改生产状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.llb7wc = New System.Windows.Forms.LinkLabel()
        Me.TabPage_close = New System.Windows.Forms.TabPage()
        Me.ContextMenuStrip_hiderow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.隐藏包含指定工序的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.隐藏不包含指定工序的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.llb1wc = New System.Windows.Forms.LinkLabel()
        Me.btnupywlookdj = New System.Windows.Forms.Button()
        Me.btnrec = New System.Windows.Forms.Button()
        Me.dgvupyw = New System.Windows.Forms.DataGridView()
        Me.llb7sh = New System.Windows.Forms.LinkLabel()
        Me.llb1sh = New System.Windows.Forms.LinkLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btndisprechistory = New System.Windows.Forms.Button()
        Me.llb3sh = New System.Windows.Forms.LinkLabel()
        Me.TabPage_state = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.llb7new = New System.Windows.Forms.LinkLabel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.llb1new = New System.Windows.Forms.LinkLabel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.llb3new = New System.Windows.Forms.LinkLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnaddnew = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.llbdshdj = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.llbwwcdj = New System.Windows.Forms.LinkLabel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ContextMenuStrip更改.SuspendLayout()
        Me.ContextMenuStrip_hiderow.SuspendLayout()
        CType(Me.dgvupyw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabPage_state.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnsendmessage
        '
        Me.btnsendmessage.AutoSize = True
        Me.btnsendmessage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsendmessage.Location = New System.Drawing.Point(289, 30)
        Me.btnsendmessage.Name = "btnsendmessage"
        Me.btnsendmessage.Size = New System.Drawing.Size(132, 42)
        Me.btnsendmessage.TabIndex = 14
        Me.btnsendmessage.Text = "给其它业务推送消息"
        Me.btnsendmessage.UseVisualStyleBackColor = True
        '
        'llb3wc
        '
        Me.llb3wc.AutoSize = True
        Me.llb3wc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb3wc.Location = New System.Drawing.Point(340, 63)
        Me.llb3wc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb3wc.Name = "llb3wc"
        Me.llb3wc.Size = New System.Drawing.Size(16, 15)
        Me.llb3wc.TabIndex = 20
        Me.llb3wc.TabStop = True
        Me.llb3wc.Text = "5"
        '
        'btnreload
        '
        Me.btnreload.AutoSize = True
        Me.btnreload.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnreload.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnreload.Location = New System.Drawing.Point(948, 0)
        Me.btnreload.Margin = New System.Windows.Forms.Padding(2)
        Me.btnreload.Name = "btnreload"
        Me.btnreload.Size = New System.Drawing.Size(58, 28)
        Me.btnreload.TabIndex = 14
        Me.btnreload.Text = "F2 刷新"
        Me.btnreload.UseVisualStyleBackColor = True
        '
        'TabPage_find
        '
        Me.TabPage_find.Location = New System.Drawing.Point(4, 39)
        Me.TabPage_find.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_find.Name = "TabPage_find"
        Me.TabPage_find.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_find.Size = New System.Drawing.Size(1010, 660)
        Me.TabPage_find.TabIndex = 1
        Me.TabPage_find.Text = "查询、操作"
        Me.TabPage_find.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip更改
        '
        Me.ContextMenuStrip更改.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据备注ToolStripMenuItem, Me.更改生产状态ToolStripMenuItem})
        Me.ContextMenuStrip更改.Name = "ContextMenuStrip更改"
        Me.ContextMenuStrip更改.Size = New System.Drawing.Size(149, 48)
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        '更改生产状态ToolStripMenuItem
        '
        Me.更改生产状态ToolStripMenuItem.Name = "更改生产状态ToolStripMenuItem"
        Me.更改生产状态ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改生产状态ToolStripMenuItem.Text = "更改生产状态"
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(177, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "外加工到货单管理"
        '
        'llb7wc
        '
        Me.llb7wc.AutoSize = True
        Me.llb7wc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb7wc.Location = New System.Drawing.Point(340, 87)
        Me.llb7wc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb7wc.Name = "llb7wc"
        Me.llb7wc.Size = New System.Drawing.Size(16, 15)
        Me.llb7wc.TabIndex = 21
        Me.llb7wc.TabStop = True
        Me.llb7wc.Text = "5"
        '
        'TabPage_close
        '
        Me.TabPage_close.Location = New System.Drawing.Point(4, 39)
        Me.TabPage_close.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_close.Name = "TabPage_close"
        Me.TabPage_close.Size = New System.Drawing.Size(1010, 660)
        Me.TabPage_close.TabIndex = 2
        Me.TabPage_close.Text = "关闭"
        Me.TabPage_close.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip_hiderow
        '
        Me.ContextMenuStrip_hiderow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.隐藏包含指定工序的行ToolStripMenuItem, Me.隐藏不包含指定工序的行ToolStripMenuItem})
        Me.ContextMenuStrip_hiderow.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_hiderow.Size = New System.Drawing.Size(209, 48)
        '
        '隐藏包含指定工序的行ToolStripMenuItem
        '
        Me.隐藏包含指定工序的行ToolStripMenuItem.Name = "隐藏包含指定工序的行ToolStripMenuItem"
        Me.隐藏包含指定工序的行ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.隐藏包含指定工序的行ToolStripMenuItem.Text = "隐藏包含指定工序的行"
        '
        '隐藏不包含指定工序的行ToolStripMenuItem
        '
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Name = "隐藏不包含指定工序的行ToolStripMenuItem"
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Text = "隐藏不包含指定工序的行"
        '
        'llb1wc
        '
        Me.llb1wc.AutoSize = True
        Me.llb1wc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb1wc.Location = New System.Drawing.Point(340, 40)
        Me.llb1wc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb1wc.Name = "llb1wc"
        Me.llb1wc.Size = New System.Drawing.Size(16, 15)
        Me.llb1wc.TabIndex = 19
        Me.llb1wc.TabStop = True
        Me.llb1wc.Text = "5"
        '
        'btnupywlookdj
        '
        Me.btnupywlookdj.AutoSize = True
        Me.btnupywlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnupywlookdj.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnupywlookdj.Location = New System.Drawing.Point(0, 0)
        Me.btnupywlookdj.Margin = New System.Windows.Forms.Padding(2)
        Me.btnupywlookdj.Name = "btnupywlookdj"
        Me.btnupywlookdj.Size = New System.Drawing.Size(71, 44)
        Me.btnupywlookdj.TabIndex = 12
        Me.btnupywlookdj.Text = "查看单据"
        Me.btnupywlookdj.UseVisualStyleBackColor = True
        '
        'btnrec
        '
        Me.btnrec.AutoSize = True
        Me.btnrec.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnrec.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnrec.Location = New System.Drawing.Point(71, 0)
        Me.btnrec.Margin = New System.Windows.Forms.Padding(2)
        Me.btnrec.Name = "btnrec"
        Me.btnrec.Size = New System.Drawing.Size(123, 44)
        Me.btnrec.TabIndex = 14
        Me.btnrec.Text = "置消息为已处理状态"
        Me.btnrec.UseVisualStyleBackColor = True
        '
        'dgvupyw
        '
        Me.dgvupyw.AllowDrop = True
        Me.dgvupyw.AllowUserToAddRows = False
        Me.dgvupyw.AllowUserToDeleteRows = False
        Me.dgvupyw.AllowUserToOrderColumns = True
        Me.dgvupyw.AllowUserToResizeRows = False
        Me.dgvupyw.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvupyw.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvupyw.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvupyw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvupyw.Location = New System.Drawing.Point(8, 22)
        Me.dgvupyw.Name = "dgvupyw"
        Me.dgvupyw.ReadOnly = True
        Me.dgvupyw.RowTemplate.Height = 23
        Me.dgvupyw.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvupyw.Size = New System.Drawing.Size(990, 298)
        Me.dgvupyw.TabIndex = 11
        '
        'llb7sh
        '
        Me.llb7sh.AutoSize = True
        Me.llb7sh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb7sh.Location = New System.Drawing.Point(234, 87)
        Me.llb7sh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb7sh.Name = "llb7sh"
        Me.llb7sh.Size = New System.Drawing.Size(16, 15)
        Me.llb7sh.TabIndex = 18
        Me.llb7sh.TabStop = True
        Me.llb7sh.Text = "5"
        '
        'llb1sh
        '
        Me.llb1sh.AutoSize = True
        Me.llb1sh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb1sh.Location = New System.Drawing.Point(234, 40)
        Me.llb1sh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb1sh.Name = "llb1sh"
        Me.llb1sh.Size = New System.Drawing.Size(16, 15)
        Me.llb1sh.TabIndex = 16
        Me.llb1sh.TabStop = True
        Me.llb1sh.Text = "5"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btndisprechistory)
        Me.Panel2.Controls.Add(Me.btnrec)
        Me.Panel2.Controls.Add(Me.btnupywlookdj)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(8, 320)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(990, 44)
        Me.Panel2.TabIndex = 12
        '
        'btndisprechistory
        '
        Me.btndisprechistory.AutoSize = True
        Me.btndisprechistory.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndisprechistory.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndisprechistory.Location = New System.Drawing.Point(194, 0)
        Me.btndisprechistory.Margin = New System.Windows.Forms.Padding(2)
        Me.btndisprechistory.Name = "btndisprechistory"
        Me.btndisprechistory.Size = New System.Drawing.Size(87, 44)
        Me.btndisprechistory.TabIndex = 15
        Me.btndisprechistory.Text = "显示接收历史"
        Me.btndisprechistory.UseVisualStyleBackColor = True
        '
        'llb3sh
        '
        Me.llb3sh.AutoSize = True
        Me.llb3sh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb3sh.Location = New System.Drawing.Point(234, 63)
        Me.llb3sh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb3sh.Name = "llb3sh"
        Me.llb3sh.Size = New System.Drawing.Size(16, 15)
        Me.llb3sh.TabIndex = 17
        Me.llb3sh.TabStop = True
        Me.llb3sh.Text = "5"
        '
        'TabPage_state
        '
        Me.TabPage_state.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage_state.Controls.Add(Me.GroupBox2)
        Me.TabPage_state.Controls.Add(Me.Panel7)
        Me.TabPage_state.Controls.Add(Me.GroupBox3)
        Me.TabPage_state.Controls.Add(Me.Panel3)
        Me.TabPage_state.Controls.Add(Me.GroupBox1)
        Me.TabPage_state.Controls.Add(Me.Panel6)
        Me.TabPage_state.Location = New System.Drawing.Point(4, 39)
        Me.TabPage_state.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage_state.Name = "TabPage_state"
        Me.TabPage_state.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage_state.Size = New System.Drawing.Size(1010, 660)
        Me.TabPage_state.TabIndex = 0
        Me.TabPage_state.Text = "运行状态"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvupyw)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(2, 286)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(8)
        Me.GroupBox2.Size = New System.Drawing.Size(1006, 372)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "上级业务推送的待处理单据:"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(2, 268)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1006, 18)
        Me.Panel7.TabIndex = 19
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.llb7wc)
        Me.GroupBox3.Controls.Add(Me.llb1wc)
        Me.GroupBox3.Controls.Add(Me.llb3wc)
        Me.GroupBox3.Controls.Add(Me.llb7sh)
        Me.GroupBox3.Controls.Add(Me.llb1sh)
        Me.GroupBox3.Controls.Add(Me.llb3sh)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.llb7new)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.llb1new)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.llb3new)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(2, 158)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Size = New System.Drawing.Size(1006, 110)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "近期操作统计"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label18.Location = New System.Drawing.Point(320, 17)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 12)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "完成单据数"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.Location = New System.Drawing.Point(214, 17)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "审核单据数"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.Location = New System.Drawing.Point(108, 17)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "新增单据数"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(36, 90)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 12)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "最近7天"
        '
        'llb7new
        '
        Me.llb7new.AutoSize = True
        Me.llb7new.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb7new.Location = New System.Drawing.Point(126, 87)
        Me.llb7new.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb7new.Name = "llb7new"
        Me.llb7new.Size = New System.Drawing.Size(16, 15)
        Me.llb7new.TabIndex = 12
        Me.llb7new.TabStop = True
        Me.llb7new.Text = "5"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.Location = New System.Drawing.Point(36, 43)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "今日"
        '
        'llb1new
        '
        Me.llb1new.AutoSize = True
        Me.llb1new.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb1new.Location = New System.Drawing.Point(126, 40)
        Me.llb1new.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb1new.Name = "llb1new"
        Me.llb1new.Size = New System.Drawing.Size(16, 15)
        Me.llb1new.TabIndex = 8
        Me.llb1new.TabStop = True
        Me.llb1new.Text = "5"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.Location = New System.Drawing.Point(36, 66)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 12)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "最近3天"
        '
        'llb3new
        '
        Me.llb3new.AutoSize = True
        Me.llb3new.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llb3new.Location = New System.Drawing.Point(126, 63)
        Me.llb3new.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llb3new.Name = "llb3new"
        Me.llb3new.Size = New System.Drawing.Size(16, 15)
        Me.llb3new.TabIndex = 10
        Me.llb3new.TabStop = True
        Me.llb3new.Text = "5"
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(2, 140)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1006, 18)
        Me.Panel3.TabIndex = 17
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnsendmessage)
        Me.GroupBox1.Controls.Add(Me.btnaddnew)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.llbdshdj)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.llbwwcdj)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(2, 30)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(1006, 110)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "当前运行状态"
        '
        'btnaddnew
        '
        Me.btnaddnew.AutoSize = True
        Me.btnaddnew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnaddnew.Location = New System.Drawing.Point(184, 30)
        Me.btnaddnew.Name = "btnaddnew"
        Me.btnaddnew.Size = New System.Drawing.Size(98, 42)
        Me.btnaddnew.TabIndex = 11
        Me.btnaddnew.Text = "&A 新增到货单"
        Me.btnaddnew.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 34)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "待审核单据数:"
        '
        'llbdshdj
        '
        Me.llbdshdj.AutoSize = True
        Me.llbdshdj.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbdshdj.Location = New System.Drawing.Point(107, 31)
        Me.llbdshdj.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbdshdj.Name = "llbdshdj"
        Me.llbdshdj.Size = New System.Drawing.Size(16, 15)
        Me.llbdshdj.TabIndex = 8
        Me.llbdshdj.TabStop = True
        Me.llbdshdj.Text = "5"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.Location = New System.Drawing.Point(20, 61)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "未完成单据数:"
        '
        'llbwwcdj
        '
        Me.llbwwcdj.AutoSize = True
        Me.llbwwcdj.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwwcdj.Location = New System.Drawing.Point(107, 58)
        Me.llbwwcdj.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwwcdj.Name = "llbwwcdj"
        Me.llbwwcdj.Size = New System.Drawing.Size(16, 15)
        Me.llbwwcdj.TabIndex = 10
        Me.llbwwcdj.TabStop = True
        Me.llbwwcdj.Text = "5"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnreload)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(2, 2)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1006, 28)
        Me.Panel6.TabIndex = 18
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1018, 35)
        Me.Panel1.TabIndex = 28
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage_state)
        Me.TabControl1.Controls.Add(Me.TabPage_find)
        Me.TabControl1.Controls.Add(Me.TabPage_close)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(140, 35)
        Me.TabControl1.Location = New System.Drawing.Point(0, 35)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1018, 703)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 29
        '
        'frmyw_wjgdhd_admin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 738)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmyw_wjgdhd_admin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "外加工到货单管理"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip更改.ResumeLayout(False)
        Me.ContextMenuStrip_hiderow.ResumeLayout(False)
        CType(Me.dgvupyw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage_state.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnsendmessage As System.Windows.Forms.Button
    Friend WithEvents llb3wc As System.Windows.Forms.LinkLabel
    Friend WithEvents btnreload As System.Windows.Forms.Button
    Friend WithEvents TabPage_find As System.Windows.Forms.TabPage
    Friend WithEvents ContextMenuStrip更改 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改生产状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents llb7wc As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPage_close As System.Windows.Forms.TabPage
    Friend WithEvents ContextMenuStrip_hiderow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 隐藏包含指定工序的行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 隐藏不包含指定工序的行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents llb1wc As System.Windows.Forms.LinkLabel
    Friend WithEvents btnupywlookdj As System.Windows.Forms.Button
    Friend WithEvents btnrec As System.Windows.Forms.Button
    Friend WithEvents dgvupyw As System.Windows.Forms.DataGridView
    Friend WithEvents llb7sh As System.Windows.Forms.LinkLabel
    Friend WithEvents llb1sh As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btndisprechistory As System.Windows.Forms.Button
    Friend WithEvents llb3sh As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPage_state As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents llb7new As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents llb1new As System.Windows.Forms.LinkLabel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents llb3new As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnaddnew As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents llbdshdj As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents llbwwcdj As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
End Class
