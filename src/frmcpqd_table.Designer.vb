<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcpqd_table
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmcpqd_table))
        Me.LbHjsl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.删除选中行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Txtcpmc = New System.Windows.Forms.TextBox()
        Me.删除产品间的空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.删除所有空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DGV = New lanrinia.DataGridViewYwDj()
        Me.清空表格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入空行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.查看产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnHelp = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnEdit = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'LbHjsl
        '
        Me.LbHjsl.AutoSize = True
        Me.LbHjsl.Location = New System.Drawing.Point(630, 28)
        Me.LbHjsl.Name = "LbHjsl"
        Me.LbHjsl.Size = New System.Drawing.Size(47, 15)
        Me.LbHjsl.TabIndex = 11
        Me.LbHjsl.Text = "12.53"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(542, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "合计数量:"
        '
        '删除选中行ToolStripMenuItem
        '
        Me.删除选中行ToolStripMenuItem.Name = "删除选中行ToolStripMenuItem"
        Me.删除选中行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除选中行ToolStripMenuItem.Text = "删除选中行"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(195, 6)
        '
        'Txtcpmc
        '
        Me.Txtcpmc.Location = New System.Drawing.Point(95, 18)
        Me.Txtcpmc.Margin = New System.Windows.Forms.Padding(4)
        Me.Txtcpmc.Name = "Txtcpmc"
        Me.Txtcpmc.ReadOnly = True
        Me.Txtcpmc.Size = New System.Drawing.Size(379, 25)
        Me.Txtcpmc.TabIndex = 2
        '
        '删除产品间的空行ToolStripMenuItem
        '
        Me.删除产品间的空行ToolStripMenuItem.Name = "删除产品间的空行ToolStripMenuItem"
        Me.删除产品间的空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除产品间的空行ToolStripMenuItem.Text = "删除产品间的空行"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "名称:"
        '
        '删除所有空行ToolStripMenuItem
        '
        Me.删除所有空行ToolStripMenuItem.Name = "删除所有空行ToolStripMenuItem"
        Me.删除所有空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.删除所有空行ToolStripMenuItem.Text = "删除所有空行"
        '
        'DGV
        '
        Me.DGV.AllowDrop = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV.Location = New System.Drawing.Point(0, 165)
        Me.DGV.Name = "DGV"
        Me.DGV.NoUseColName = Nothing
        Me.DGV.RowTemplate.Height = 27
        Me.DGV.Size = New System.Drawing.Size(1014, 496)
        Me.DGV.TabIndex = 53
        '
        '清空表格ToolStripMenuItem
        '
        Me.清空表格ToolStripMenuItem.Name = "清空表格ToolStripMenuItem"
        Me.清空表格ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.清空表格ToolStripMenuItem.Text = "清空表格"
        '
        '导入ToolStripMenuItem
        '
        Me.导入ToolStripMenuItem.Name = "导入ToolStripMenuItem"
        Me.导入ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.导入ToolStripMenuItem.Text = "导入"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1014, 44)
        Me.Panel1.TabIndex = 55
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(13, 9)
        Me.LBmain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(142, 25)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "产品清单表"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(195, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(195, 6)
        '
        '下移ToolStripMenuItem
        '
        Me.下移ToolStripMenuItem.Name = "下移ToolStripMenuItem"
        Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.下移ToolStripMenuItem.Text = "下移"
        '
        '插入空行ToolStripMenuItem
        '
        Me.插入空行ToolStripMenuItem.Name = "插入空行ToolStripMenuItem"
        Me.插入空行ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.插入空行ToolStripMenuItem.Text = "插入空行"
        '
        '上移ToolStripMenuItem
        '
        Me.上移ToolStripMenuItem.Name = "上移ToolStripMenuItem"
        Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.上移ToolStripMenuItem.Text = "上移"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(195, 6)
        '
        '查看产品ToolStripMenuItem
        '
        Me.查看产品ToolStripMenuItem.Name = "查看产品ToolStripMenuItem"
        Me.查看产品ToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        Me.查看产品ToolStripMenuItem.Text = "查看产品"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(522, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 38)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(414, 6)
        Me.BtnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(108, 38)
        Me.BtnHelp.TabIndex = 4
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnEdit)
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(1010, 50)
        Me.Panel2.TabIndex = 0
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(306, 6)
        Me.BtnPrn.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(108, 38)
        Me.BtnPrn.TabIndex = 3
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(206, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(100, 38)
        Me.BtnDgvSet.TabIndex = 2
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnEdit
        '
        Me.BtnEdit.AutoSize = True
        Me.BtnEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEdit.Location = New System.Drawing.Point(106, 6)
        Me.BtnEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(100, 38)
        Me.BtnEdit.TabIndex = 1
        Me.BtnEdit.Text = "&F 功 能▼"
        Me.BtnEdit.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(6, 6)
        Me.BtnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(100, 38)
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
        Me.Pan_btn.Location = New System.Drawing.Point(0, 44)
        Me.Pan_btn.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(1014, 54)
        Me.Pan_btn.TabIndex = 54
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看产品ToolStripMenuItem, Me.ToolStripMenuItem5, Me.插入空行ToolStripMenuItem, Me.ToolStripMenuItem4, Me.删除产品间的空行ToolStripMenuItem, Me.删除选中行ToolStripMenuItem, Me.删除所有空行ToolStripMenuItem, Me.清空表格ToolStripMenuItem, Me.ToolStripMenuItem2, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入ToolStripMenuItem})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip_Edit"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(199, 244)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LbHjsl)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Txtcpmc)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 98)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1014, 67)
        Me.Panel3.TabIndex = 52
        '
        'frmcpqd_table
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 661)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmcpqd_table"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品清单表"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LbHjsl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 删除选中行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Txtcpmc As System.Windows.Forms.TextBox
    Friend WithEvents 删除产品间的空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents 删除所有空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV As DataGridViewYwDj
    Friend WithEvents 清空表格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入空行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 查看产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnEdit As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
