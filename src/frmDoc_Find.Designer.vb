<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoc_Find
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.BtnSelect_sp_1 = New System.Windows.Forms.Button()
        Me.BtnSelect_sp_2 = New System.Windows.Forms.Button()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnLook = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnPrnbq = New System.Windows.Forms.Button()
        Me.btntool = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanTv = New System.Windows.Forms.Panel()
        Me.TVLB = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip_tool = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.表格式录入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.批量更改类别ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.从excel文件导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.从mdb文件导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.从excel文件导入组装关系ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.导出为mdb文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出为excel文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pan_find.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanTv.SuspendLayout()
        Me.ContextMenuStrip_tool.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pan_find
        '
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Controls.Add(Me.BtnFind)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(190, 0)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(794, 90)
        Me.Pan_find.TabIndex = 0
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(3, 3)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(680, 84)
        Me.UC_find_windows_sp1.TabIndex = 0
        '
        'BtnFind
        '
        Me.BtnFind.Location = New System.Drawing.Point(692, 8)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(90, 28)
        Me.BtnFind.TabIndex = 1
        Me.BtnFind.Text = "&F 查找"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.Controls.Add(Me.BtnSelect_sp_1)
        Me.Pan_btn.Controls.Add(Me.BtnSelect_sp_2)
        Me.Pan_btn.Controls.Add(Me.BtnAdd)
        Me.Pan_btn.Controls.Add(Me.BtnLook)
        Me.Pan_btn.Controls.Add(Me.BtnDel)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.BtnPrnbq)
        Me.Pan_btn.Controls.Add(Me.btntool)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Location = New System.Drawing.Point(190, 521)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(794, 40)
        Me.Pan_btn.TabIndex = 2
        '
        'BtnSelect_sp_1
        '
        Me.BtnSelect_sp_1.Location = New System.Drawing.Point(6, 7)
        Me.BtnSelect_sp_1.Name = "BtnSelect_sp_1"
        Me.BtnSelect_sp_1.Size = New System.Drawing.Size(76, 26)
        Me.BtnSelect_sp_1.TabIndex = 0
        Me.BtnSelect_sp_1.Text = "&S 选取"
        Me.BtnSelect_sp_1.UseVisualStyleBackColor = True
        '
        'BtnSelect_sp_2
        '
        Me.BtnSelect_sp_2.Location = New System.Drawing.Point(84, 7)
        Me.BtnSelect_sp_2.Name = "BtnSelect_sp_2"
        Me.BtnSelect_sp_2.Size = New System.Drawing.Size(76, 26)
        Me.BtnSelect_sp_2.TabIndex = 1
        Me.BtnSelect_sp_2.Text = "&S 选取打勾的"
        Me.BtnSelect_sp_2.UseVisualStyleBackColor = True
        '
        'BtnAdd
        '
        Me.BtnAdd.Location = New System.Drawing.Point(162, 7)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(76, 26)
        Me.BtnAdd.TabIndex = 2
        Me.BtnAdd.Text = "&A 增加"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnLook
        '
        Me.BtnLook.Location = New System.Drawing.Point(240, 7)
        Me.BtnLook.Name = "BtnLook"
        Me.BtnLook.Size = New System.Drawing.Size(76, 26)
        Me.BtnLook.TabIndex = 3
        Me.BtnLook.Text = "&O 查看"
        Me.BtnLook.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(318, 7)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(76, 26)
        Me.BtnDel.TabIndex = 4
        Me.BtnDel.Text = "&D 删除"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.Location = New System.Drawing.Point(396, 7)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(76, 26)
        Me.BtnPrn.TabIndex = 5
        Me.BtnPrn.Text = "&P 打印"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnPrnbq
        '
        Me.BtnPrnbq.Location = New System.Drawing.Point(474, 7)
        Me.BtnPrnbq.Name = "BtnPrnbq"
        Me.BtnPrnbq.Size = New System.Drawing.Size(76, 26)
        Me.BtnPrnbq.TabIndex = 6
        Me.BtnPrnbq.Text = "打印标签"
        Me.BtnPrnbq.UseVisualStyleBackColor = True
        '
        'btntool
        '
        Me.btntool.Location = New System.Drawing.Point(552, 7)
        Me.btntool.Name = "btntool"
        Me.btntool.Size = New System.Drawing.Size(76, 26)
        Me.btntool.TabIndex = 7
        Me.btntool.Text = "&T 工具"
        Me.btntool.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.Location = New System.Drawing.Point(630, 7)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(76, 26)
        Me.BtnDgvSet.TabIndex = 8
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(708, 7)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(76, 26)
        Me.Btnclose.TabIndex = 9
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Location = New System.Drawing.Point(190, 90)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(794, 431)
        Me.DGV.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(187, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 561)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'PanTv
        '
        Me.PanTv.Controls.Add(Me.TVLB)
        Me.PanTv.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanTv.Location = New System.Drawing.Point(0, 0)
        Me.PanTv.Name = "PanTv"
        Me.PanTv.Size = New System.Drawing.Size(187, 561)
        Me.PanTv.TabIndex = 4
        '
        'TVLB
        '
        Me.TVLB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVLB.HideSelection = False
        Me.TVLB.Location = New System.Drawing.Point(0, 0)
        Me.TVLB.Name = "TVLB"
        Me.TVLB.Size = New System.Drawing.Size(187, 561)
        Me.TVLB.TabIndex = 0
        '
        'ContextMenuStrip_tool
        '
        Me.ContextMenuStrip_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.表格式录入ToolStripMenuItem, Me.批量更改类别ToolStripMenuItem, Me.ToolStripSeparator1, Me.从excel文件导入ToolStripMenuItem, Me.从mdb文件导入ToolStripMenuItem, Me.从excel文件导入组装关系ToolStripMenuItem, Me.ToolStripSeparator2, Me.导出为mdb文件ToolStripMenuItem, Me.导出为excel文件ToolStripMenuItem})
        Me.ContextMenuStrip_tool.Name = "ContextMenuStrip_tool"
        Me.ContextMenuStrip_tool.Size = New System.Drawing.Size(221, 170)
        '
        '表格式录入ToolStripMenuItem
        '
        Me.表格式录入ToolStripMenuItem.Name = "表格式录入ToolStripMenuItem"
        Me.表格式录入ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.表格式录入ToolStripMenuItem.Text = "表格式录入与修改产品"
        '
        '批量更改类别ToolStripMenuItem
        '
        Me.批量更改类别ToolStripMenuItem.Name = "批量更改类别ToolStripMenuItem"
        Me.批量更改类别ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.批量更改类别ToolStripMenuItem.Text = "批量更改类别"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(217, 6)
        '
        '从excel文件导入ToolStripMenuItem
        '
        Me.从excel文件导入ToolStripMenuItem.Name = "从excel文件导入ToolStripMenuItem"
        Me.从excel文件导入ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.从excel文件导入ToolStripMenuItem.Text = "从excel文件导入产品"
        '
        '从mdb文件导入ToolStripMenuItem
        '
        Me.从mdb文件导入ToolStripMenuItem.Name = "从mdb文件导入ToolStripMenuItem"
        Me.从mdb文件导入ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.从mdb文件导入ToolStripMenuItem.Text = "从mdb文件导入产品"
        '
        '从excel文件导入组装关系ToolStripMenuItem
        '
        Me.从excel文件导入组装关系ToolStripMenuItem.Name = "从excel文件导入组装关系ToolStripMenuItem"
        Me.从excel文件导入组装关系ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.从excel文件导入组装关系ToolStripMenuItem.Text = "从excel文件导入产品组装关系"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(217, 6)
        '
        '导出为mdb文件ToolStripMenuItem
        '
        Me.导出为mdb文件ToolStripMenuItem.Name = "导出为mdb文件ToolStripMenuItem"
        Me.导出为mdb文件ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.导出为mdb文件ToolStripMenuItem.Text = "导出为mdb文件"
        '
        '导出为excel文件ToolStripMenuItem
        '
        Me.导出为excel文件ToolStripMenuItem.Name = "导出为excel文件ToolStripMenuItem"
        Me.导出为excel文件ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.导出为excel文件ToolStripMenuItem.Text = "导出为excel文件"
        '
        'frmDoc_Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PanTv)
        Me.KeyPreview = True
        Me.Name = "frmDoc_Find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品资料"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pan_find.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanTv.ResumeLayout(False)
        Me.ContextMenuStrip_tool.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents UC_find_windows_sp1 As UC_find_windows_sp
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnSelect_sp_1 As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_sp_2 As System.Windows.Forms.Button
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents BtnLook As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnPrnbq As System.Windows.Forms.Button
    Friend WithEvents btntool As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanTv As System.Windows.Forms.Panel
    Friend WithEvents TVLB As System.Windows.Forms.TreeView
    Friend WithEvents ContextMenuStrip_tool As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 表格式录入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 批量更改类别ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 从excel文件导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从mdb文件导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从excel文件导入组装关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导出为mdb文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出为excel文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
