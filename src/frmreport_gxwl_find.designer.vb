<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_gxwl_find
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmreport_gxwl_find))
        Me.panmenu = New System.Windows.Forms.Panel
        Me.LBmain = New System.Windows.Forms.Label
        Me.Btnclose = New System.Windows.Forms.Button
        Me.BtnDgvSet = New System.Windows.Forms.Button
        Me.Pan_btn = New System.Windows.Forms.Panel
        Me.BtnHelp = New System.Windows.Forms.Button
        Me.BtnPrn = New System.Windows.Forms.Button
        Me.Btnreport = New System.Windows.Forms.Button
        Me.Btncp = New System.Windows.Forms.Button
        Me.Btngxwl = New System.Windows.Forms.Button
        Me.BtnFind = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Pan_find = New System.Windows.Forms.Panel
        Me.chkhidegx0 = New System.Windows.Forms.CheckBox
        Me.optcp = New System.Windows.Forms.RadioButton
        Me.optgx = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtCpbh = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Txtcpmc = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.UC_Select_gx1 = New lanrinia.UC_Select_gx
        Me.ContextMenuStrip_sp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.增加产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip_gx = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.从仓库领料到工序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.从工序退回仓库ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.工序物料流转ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工序物料形态转换ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工序物料数量增加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工序物料损耗ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.从工序入库到仓库ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.从仓库退回工序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip_report = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.工序物流进出明细ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工序物流进出汇总ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DGV = New lanrinia.RowMergeView
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.ContextMenuStrip_sp.SuspendLayout()
        Me.ContextMenuStrip_gx.SuspendLayout()
        Me.ContextMenuStrip_report.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 79)
        Me.panmenu.Margin = New System.Windows.Forms.Padding(2)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(8, 415)
        Me.panmenu.TabIndex = 778
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(219, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "车间工序在线物料管理"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(519, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(64, 30)
        Me.Btnclose.TabIndex = 7
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(381, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(64, 30)
        Me.BtnDgvSet.TabIndex = 5
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnHelp)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.Btnreport)
        Me.Pan_btn.Controls.Add(Me.Btncp)
        Me.Pan_btn.Controls.Add(Me.Btngxwl)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Pan_btn.Size = New System.Drawing.Size(970, 44)
        Me.Pan_btn.TabIndex = 776
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(445, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(74, 30)
        Me.BtnHelp.TabIndex = 6
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(306, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(75, 30)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "&P 打印输出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'Btnreport
        '
        Me.Btnreport.AutoSize = True
        Me.Btnreport.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnreport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnreport.Location = New System.Drawing.Point(242, 5)
        Me.Btnreport.Name = "Btnreport"
        Me.Btnreport.Size = New System.Drawing.Size(64, 30)
        Me.Btnreport.TabIndex = 3
        Me.Btnreport.Text = "报表▼"
        Me.Btnreport.UseVisualStyleBackColor = True
        '
        'Btncp
        '
        Me.Btncp.AutoSize = True
        Me.Btncp.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btncp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btncp.Location = New System.Drawing.Point(167, 5)
        Me.Btncp.Name = "Btncp"
        Me.Btncp.Size = New System.Drawing.Size(75, 30)
        Me.Btncp.TabIndex = 2
        Me.Btncp.Text = "操作产品▼"
        Me.Btncp.UseVisualStyleBackColor = True
        '
        'Btngxwl
        '
        Me.Btngxwl.AutoSize = True
        Me.Btngxwl.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btngxwl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btngxwl.Location = New System.Drawing.Point(68, 5)
        Me.Btngxwl.Name = "Btngxwl"
        Me.Btngxwl.Size = New System.Drawing.Size(99, 30)
        Me.Btngxwl.TabIndex = 1
        Me.Btngxwl.Text = "工序物料变化▼"
        Me.Btngxwl.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(4, 5)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(64, 30)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(970, 35)
        Me.Panel1.TabIndex = 777
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.chkhidegx0)
        Me.Pan_find.Controls.Add(Me.optcp)
        Me.Pan_find.Controls.Add(Me.optgx)
        Me.Pan_find.Controls.Add(Me.Label1)
        Me.Pan_find.Controls.Add(Me.TxtCpbh)
        Me.Pan_find.Controls.Add(Me.Label4)
        Me.Pan_find.Controls.Add(Me.Txtcpmc)
        Me.Pan_find.Controls.Add(Me.Label10)
        Me.Pan_find.Controls.Add(Me.UC_Select_gx1)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(8, 79)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(962, 154)
        Me.Pan_find.TabIndex = 0
        '
        'chkhidegx0
        '
        Me.chkhidegx0.AutoSize = True
        Me.chkhidegx0.Location = New System.Drawing.Point(94, 116)
        Me.chkhidegx0.Margin = New System.Windows.Forms.Padding(2)
        Me.chkhidegx0.Name = "chkhidegx0"
        Me.chkhidegx0.Size = New System.Drawing.Size(120, 16)
        Me.chkhidegx0.TabIndex = 867
        Me.chkhidegx0.Text = "隐藏数量=0的工序"
        Me.chkhidegx0.UseVisualStyleBackColor = True
        '
        'optcp
        '
        Me.optcp.AutoSize = True
        Me.optcp.Location = New System.Drawing.Point(889, 47)
        Me.optcp.Margin = New System.Windows.Forms.Padding(2)
        Me.optcp.Name = "optcp"
        Me.optcp.Size = New System.Drawing.Size(83, 16)
        Me.optcp.TabIndex = 1
        Me.optcp.Text = "按产品统计"
        Me.optcp.UseVisualStyleBackColor = True
        Me.optcp.Visible = False
        '
        'optgx
        '
        Me.optgx.AutoSize = True
        Me.optgx.Checked = True
        Me.optgx.Location = New System.Drawing.Point(94, 21)
        Me.optgx.Margin = New System.Windows.Forms.Padding(2)
        Me.optgx.Name = "optgx"
        Me.optgx.Size = New System.Drawing.Size(83, 16)
        Me.optgx.TabIndex = 0
        Me.optgx.TabStop = True
        Me.optgx.Text = "按工序统计"
        Me.optgx.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "产品编号:"
        '
        'TxtCpbh
        '
        Me.TxtCpbh.Location = New System.Drawing.Point(94, 50)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.TxtCpbh.Size = New System.Drawing.Size(188, 21)
        Me.TxtCpbh.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 663
        Me.Label4.Text = "产品名称:"
        '
        'Txtcpmc
        '
        Me.Txtcpmc.Location = New System.Drawing.Point(94, 80)
        Me.Txtcpmc.Name = "Txtcpmc"
        Me.Txtcpmc.Size = New System.Drawing.Size(188, 21)
        Me.Txtcpmc.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 662
        Me.Label10.Text = "统计方式:"
        '
        'UC_Select_gx1
        '
        Me.UC_Select_gx1.Location = New System.Drawing.Point(316, 6)
        Me.UC_Select_gx1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.UC_Select_gx1.Name = "UC_Select_gx1"
        Me.UC_Select_gx1.Size = New System.Drawing.Size(312, 143)
        Me.UC_Select_gx1.TabIndex = 7
        '
        'ContextMenuStrip_sp
        '
        Me.ContextMenuStrip_sp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.增加产品ToolStripMenuItem, Me.删除产品ToolStripMenuItem})
        Me.ContextMenuStrip_sp.Name = "ContextMenuStrip_sp"
        Me.ContextMenuStrip_sp.Size = New System.Drawing.Size(125, 70)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        '增加产品ToolStripMenuItem
        '
        Me.增加产品ToolStripMenuItem.Name = "增加产品ToolStripMenuItem"
        Me.增加产品ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.增加产品ToolStripMenuItem.Text = "增加产品"
        '
        '删除产品ToolStripMenuItem
        '
        Me.删除产品ToolStripMenuItem.Name = "删除产品ToolStripMenuItem"
        Me.删除产品ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.删除产品ToolStripMenuItem.Text = "删除产品"
        '
        'ContextMenuStrip_gx
        '
        Me.ContextMenuStrip_gx.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.从仓库领料到工序ToolStripMenuItem, Me.从工序退回仓库ToolStripMenuItem, Me.ToolStripMenuItem1, Me.工序物料流转ToolStripMenuItem, Me.工序物料形态转换ToolStripMenuItem, Me.工序物料数量增加ToolStripMenuItem, Me.工序物料损耗ToolStripMenuItem, Me.ToolStripMenuItem2, Me.从工序入库到仓库ToolStripMenuItem, Me.从仓库退回工序ToolStripMenuItem})
        Me.ContextMenuStrip_gx.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_gx.Size = New System.Drawing.Size(226, 192)
        '
        '从仓库领料到工序ToolStripMenuItem
        '
        Me.从仓库领料到工序ToolStripMenuItem.Name = "从仓库领料到工序ToolStripMenuItem"
        Me.从仓库领料到工序ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.从仓库领料到工序ToolStripMenuItem.Text = "从仓库领料到工序"
        '
        '从工序退回仓库ToolStripMenuItem
        '
        Me.从工序退回仓库ToolStripMenuItem.Name = "从工序退回仓库ToolStripMenuItem"
        Me.从工序退回仓库ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.从工序退回仓库ToolStripMenuItem.Text = "从工序退回仓库"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(222, 6)
        '
        '工序物料流转ToolStripMenuItem
        '
        Me.工序物料流转ToolStripMenuItem.Name = "工序物料流转ToolStripMenuItem"
        Me.工序物料流转ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.工序物料流转ToolStripMenuItem.Text = "工序物料流转_相同形态物料"
        '
        '工序物料形态转换ToolStripMenuItem
        '
        Me.工序物料形态转换ToolStripMenuItem.Name = "工序物料形态转换ToolStripMenuItem"
        Me.工序物料形态转换ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.工序物料形态转换ToolStripMenuItem.Text = "工序物料流转_物料形态转换"
        '
        '工序物料数量增加ToolStripMenuItem
        '
        Me.工序物料数量增加ToolStripMenuItem.Name = "工序物料数量增加ToolStripMenuItem"
        Me.工序物料数量增加ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.工序物料数量增加ToolStripMenuItem.Text = "工序物料数量增加"
        '
        '工序物料损耗ToolStripMenuItem
        '
        Me.工序物料损耗ToolStripMenuItem.Name = "工序物料损耗ToolStripMenuItem"
        Me.工序物料损耗ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.工序物料损耗ToolStripMenuItem.Text = "工序物料损耗"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(222, 6)
        '
        '从工序入库到仓库ToolStripMenuItem
        '
        Me.从工序入库到仓库ToolStripMenuItem.Name = "从工序入库到仓库ToolStripMenuItem"
        Me.从工序入库到仓库ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.从工序入库到仓库ToolStripMenuItem.Text = "从工序入库到仓库"
        '
        '从仓库退回工序ToolStripMenuItem
        '
        Me.从仓库退回工序ToolStripMenuItem.Name = "从仓库退回工序ToolStripMenuItem"
        Me.从仓库退回工序ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.从仓库退回工序ToolStripMenuItem.Text = "从仓库退回工序"
        '
        'ContextMenuStrip_report
        '
        Me.ContextMenuStrip_report.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.工序物流进出明细ToolStripMenuItem, Me.工序物流进出汇总ToolStripMenuItem})
        Me.ContextMenuStrip_report.Name = "ContextMenuStrip_report"
        Me.ContextMenuStrip_report.Size = New System.Drawing.Size(173, 48)
        '
        '工序物流进出明细ToolStripMenuItem
        '
        Me.工序物流进出明细ToolStripMenuItem.Name = "工序物流进出明细ToolStripMenuItem"
        Me.工序物流进出明细ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.工序物流进出明细ToolStripMenuItem.Text = "工序物流进出明细"
        '
        '工序物流进出汇总ToolStripMenuItem
        '
        Me.工序物流进出汇总ToolStripMenuItem.Name = "工序物流进出汇总ToolStripMenuItem"
        Me.工序物流进出汇总ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.工序物流进出汇总ToolStripMenuItem.Text = "工序物流进出汇总"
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
        Me.DGV.Location = New System.Drawing.Point(8, 233)
        Me.DGV.MergeColumnHeaderBackColor = System.Drawing.SystemColors.Control
        Me.DGV.MergeColumnNames = CType(resources.GetObject("DGV.MergeColumnNames"), System.Collections.Generic.List(Of String))
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(962, 261)
        Me.DGV.TabIndex = 1
        '
        'frmreport_gxwl_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 494)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmreport_gxwl_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "车间工序在线物料管理"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.Pan_find.PerformLayout()
        Me.ContextMenuStrip_sp.ResumeLayout(False)
        Me.ContextMenuStrip_gx.ResumeLayout(False)
        Me.ContextMenuStrip_report.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents DGV As RowMergeView
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnreport As System.Windows.Forms.Button
    Friend WithEvents Btngxwl As System.Windows.Forms.Button
    Friend WithEvents Btncp As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents UC_Select_gx1 As lanrinia.UC_Select_gx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txtcpmc As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents optcp As System.Windows.Forms.RadioButton
    Friend WithEvents optgx As System.Windows.Forms.RadioButton
    Friend WithEvents ContextMenuStrip_sp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 增加产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_gx As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 从仓库领料到工序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从工序退回仓库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 工序物料流转ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 从工序入库到仓库ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从仓库退回工序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_report As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 工序物流进出明细ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工序物流进出汇总ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工序物料损耗ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工序物料数量增加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工序物料形态转换ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents chkhidegx0 As System.Windows.Forms.CheckBox
End Class
