<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdoc_table_input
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdoc_table_input))
        Me.panmenu = New System.Windows.Forms.Panel
        Me.Pan_find = New System.Windows.Forms.Panel
        Me.BtnFind = New System.Windows.Forms.Button
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnclose = New System.Windows.Forms.Button
        Me.BtnHelp = New System.Windows.Forms.Button
        Me.btndgvset = New System.Windows.Forms.Button
        Me.btnprn = New System.Windows.Forms.Button
        Me.btnedit = New System.Windows.Forms.Button
        Me.btnsave = New System.Windows.Forms.Button
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.复制产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Pan_find.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 44)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(10, 514)
        Me.panmenu.TabIndex = 778
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.BtnFind)
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(10, 44)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1087, 182)
        Me.Pan_find.TabIndex = 776
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(8, 8)
        Me.BtnFind.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(135, 56)
        Me.BtnFind.TabIndex = 1
        Me.BtnFind.Text = "1、筛选产品"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(177, 4)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(4)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(714, 170)
        Me.UC_find_windows_sp1.TabIndex = 0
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
        Me.DGV.Location = New System.Drawing.Point(10, 226)
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1087, 263)
        Me.DGV.TabIndex = 779
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1097, 44)
        Me.Panel1.TabIndex = 780
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "产品资料-表格式录入"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.btndgvset)
        Me.Panel2.Controls.Add(Me.btnprn)
        Me.Panel2.Controls.Add(Me.btnedit)
        Me.Panel2.Controls.Add(Me.btnsave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(10, 489)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(1087, 69)
        Me.Panel2.TabIndex = 781
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.IndianRed
        Me.Label2.Location = New System.Drawing.Point(639, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(322, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "列名:【序号】背景是红色的说明是有编辑过的"
        '
        'btnclose
        '
        Me.btnclose.AutoSize = True
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnclose.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnclose.Location = New System.Drawing.Point(522, 6)
        Me.btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(100, 53)
        Me.btnclose.TabIndex = 11
        Me.btnclose.Text = "&X 关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(414, 6)
        Me.BtnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(108, 53)
        Me.BtnHelp.TabIndex = 13
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'btndgvset
        '
        Me.btndgvset.AutoSize = True
        Me.btndgvset.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndgvset.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndgvset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndgvset.Location = New System.Drawing.Point(314, 6)
        Me.btndgvset.Margin = New System.Windows.Forms.Padding(4)
        Me.btndgvset.Name = "btndgvset"
        Me.btndgvset.Size = New System.Drawing.Size(100, 53)
        Me.btndgvset.TabIndex = 10
        Me.btndgvset.Text = "表格设置"
        Me.btndgvset.UseVisualStyleBackColor = True
        '
        'btnprn
        '
        Me.btnprn.AutoSize = True
        Me.btnprn.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnprn.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnprn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnprn.Location = New System.Drawing.Point(206, 6)
        Me.btnprn.Margin = New System.Windows.Forms.Padding(4)
        Me.btnprn.Name = "btnprn"
        Me.btnprn.Size = New System.Drawing.Size(108, 53)
        Me.btnprn.TabIndex = 8
        Me.btnprn.Text = "&P 打印输出"
        Me.btnprn.UseVisualStyleBackColor = True
        '
        'btnedit
        '
        Me.btnedit.AutoSize = True
        Me.btnedit.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnedit.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnedit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnedit.Location = New System.Drawing.Point(106, 6)
        Me.btnedit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnedit.Name = "btnedit"
        Me.btnedit.Size = New System.Drawing.Size(100, 53)
        Me.btnedit.TabIndex = 14
        Me.btnedit.Text = "&F 功 能▼"
        Me.btnedit.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.AutoSize = True
        Me.btnsave.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnsave.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsave.Location = New System.Drawing.Point(6, 6)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(100, 53)
        Me.btnsave.TabIndex = 3
        Me.btnsave.Text = "2、保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripSeparator1, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.ToolStripSeparator2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem, Me.ToolStripMenuItem1, Me.复制产品ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(199, 244)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(195, 6)
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        '上移ToolStripMenuItem
        '
        Me.上移ToolStripMenuItem.Name = "上移ToolStripMenuItem"
        Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.上移ToolStripMenuItem.Text = "上移"
        '
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(195, 6)
        '
        '复制产品ToolStripMenuItem
        '
        Me.复制产品ToolStripMenuItem.Name = "复制产品ToolStripMenuItem"
        Me.复制产品ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.复制产品ToolStripMenuItem.Text = "复制产品"
        '
        'frmdoc_table_input
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 558)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmdoc_table_input"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品资料-表格式录入"
        Me.Pan_find.ResumeLayout(False)
        Me.Pan_find.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btndgvset As System.Windows.Forms.Button
    Friend WithEvents btnprn As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents btnedit As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 复制产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
