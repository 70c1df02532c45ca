<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmgys_Find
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmgys_Find))
        Me.panmenu = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbselect_readme = New System.Windows.Forms.Label()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TVLB = New System.Windows.Forms.TreeView()
        Me.PanTv = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btntool = New System.Windows.Forms.Button()
        Me.BtnSelect_gys_2 = New System.Windows.Forms.Button()
        Me.BtnSelect_gys_1 = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnLook = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.cmbqk = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.UC_find_windows_gys1 = New lanrinia.UC_find_windows_gys()
        Me.ContextMenuStripChgLB = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.批量更改类别ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.导入导出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.从excel文件导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.从mdb文件导入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.导出为mdb文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出为excel文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.PanTv.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.ContextMenuStripChgLB.SuspendLayout()
        Me.SuspendLayout()
        '
        'panmenu
        '
        Me.panmenu.BackColor = System.Drawing.Color.Gray
        Me.panmenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panmenu.Location = New System.Drawing.Point(0, 50)
        Me.panmenu.Name = "panmenu"
        Me.panmenu.Size = New System.Drawing.Size(10, 479)
        Me.panmenu.TabIndex = 773
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lbselect_readme)
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1117, 50)
        Me.Panel1.TabIndex = 5
        '
        'lbselect_readme
        '
        Me.lbselect_readme.AutoSize = True
        Me.lbselect_readme.ForeColor = System.Drawing.Color.White
        Me.lbselect_readme.Location = New System.Drawing.Point(238, 22)
        Me.lbselect_readme.Name = "lbselect_readme"
        Me.lbselect_readme.Size = New System.Drawing.Size(309, 15)
        Me.lbselect_readme.TabIndex = 3
        Me.lbselect_readme.Text = "可以按数字键 1-9，选取表格中对应的供应商"
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(13, 12)
        Me.LBmain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(142, 25)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "查询供应商"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "(02,29).png")
        Me.ImageList1.Images.SetKeyName(1, "(05,14).png")
        '
        'TVLB
        '
        Me.TVLB.AllowDrop = True
        Me.TVLB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVLB.Font = New System.Drawing.Font("宋体", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TVLB.ImageIndex = 0
        Me.TVLB.ImageList = Me.ImageList1
        Me.TVLB.Indent = 25
        Me.TVLB.ItemHeight = 22
        Me.TVLB.Location = New System.Drawing.Point(0, 0)
        Me.TVLB.Margin = New System.Windows.Forms.Padding(4)
        Me.TVLB.Name = "TVLB"
        Me.TVLB.SelectedImageIndex = 0
        Me.TVLB.Size = New System.Drawing.Size(251, 255)
        Me.TVLB.TabIndex = 0
        '
        'PanTv
        '
        Me.PanTv.Controls.Add(Me.TVLB)
        Me.PanTv.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanTv.Location = New System.Drawing.Point(0, 0)
        Me.PanTv.Margin = New System.Windows.Forms.Padding(4)
        Me.PanTv.Name = "PanTv"
        Me.PanTv.Size = New System.Drawing.Size(251, 255)
        Me.PanTv.TabIndex = 3
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(251, 0)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(4)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(13, 255)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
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
        Me.DGV.Location = New System.Drawing.Point(264, 0)
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.Size = New System.Drawing.Size(843, 255)
        Me.DGV.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Controls.Add(Me.Splitter1)
        Me.Panel4.Controls.Add(Me.PanTv)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(10, 274)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1107, 255)
        Me.Panel4.TabIndex = 0
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 0)
        Me.Pan_btn.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(1107, 54)
        Me.Pan_btn.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btntool)
        Me.Panel2.Controls.Add(Me.BtnSelect_gys_2)
        Me.Panel2.Controls.Add(Me.BtnSelect_gys_1)
        Me.Panel2.Controls.Add(Me.BtnDel)
        Me.Panel2.Controls.Add(Me.BtnAdd)
        Me.Panel2.Controls.Add(Me.BtnLook)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(1103, 50)
        Me.Panel2.TabIndex = 11
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(977, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 38)
        Me.Btnclose.TabIndex = 9
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(877, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(100, 38)
        Me.BtnDgvSet.TabIndex = 8
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(769, 6)
        Me.BtnPrn.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(108, 38)
        Me.BtnPrn.TabIndex = 7
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btntool
        '
        Me.btntool.AutoSize = True
        Me.btntool.Dock = System.Windows.Forms.DockStyle.Left
        Me.btntool.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntool.Location = New System.Drawing.Point(646, 6)
        Me.btntool.Margin = New System.Windows.Forms.Padding(4)
        Me.btntool.Name = "btntool"
        Me.btntool.Size = New System.Drawing.Size(123, 38)
        Me.btntool.TabIndex = 6
        Me.btntool.Text = "&T 工具、导入▼"
        Me.btntool.UseVisualStyleBackColor = True
        '
        'BtnSelect_gys_2
        '
        Me.BtnSelect_gys_2.AutoSize = True
        Me.BtnSelect_gys_2.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_gys_2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_gys_2.Location = New System.Drawing.Point(538, 6)
        Me.BtnSelect_gys_2.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSelect_gys_2.Name = "BtnSelect_gys_2"
        Me.BtnSelect_gys_2.Size = New System.Drawing.Size(108, 38)
        Me.BtnSelect_gys_2.TabIndex = 5
        Me.BtnSelect_gys_2.Text = "&M 选择供应商"
        Me.BtnSelect_gys_2.UseVisualStyleBackColor = True
        '
        'BtnSelect_gys_1
        '
        Me.BtnSelect_gys_1.AutoSize = True
        Me.BtnSelect_gys_1.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_gys_1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_gys_1.Location = New System.Drawing.Point(430, 6)
        Me.BtnSelect_gys_1.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSelect_gys_1.Name = "BtnSelect_gys_1"
        Me.BtnSelect_gys_1.Size = New System.Drawing.Size(108, 38)
        Me.BtnSelect_gys_1.TabIndex = 4
        Me.BtnSelect_gys_1.Text = "&S 选择供应商"
        Me.BtnSelect_gys_1.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.AutoSize = True
        Me.BtnDel.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDel.Location = New System.Drawing.Point(322, 6)
        Me.BtnDel.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(108, 38)
        Me.BtnDel.TabIndex = 3
        Me.BtnDel.Text = "&D 删除供应商"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnAdd
        '
        Me.BtnAdd.AutoSize = True
        Me.BtnAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAdd.Location = New System.Drawing.Point(214, 6)
        Me.BtnAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(108, 38)
        Me.BtnAdd.TabIndex = 2
        Me.BtnAdd.Text = "&A 增加供应商"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnLook
        '
        Me.BtnLook.AutoSize = True
        Me.BtnLook.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnLook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook.Location = New System.Drawing.Point(106, 6)
        Me.BtnLook.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnLook.Name = "BtnLook"
        Me.BtnLook.Size = New System.Drawing.Size(108, 38)
        Me.BtnLook.TabIndex = 1
        Me.BtnLook.Text = "&L 查看供应商"
        Me.BtnLook.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(6, 6)
        Me.BtnFind.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(100, 38)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.cmbqk)
        Me.Pan_find.Controls.Add(Me.Label8)
        Me.Pan_find.Controls.Add(Me.UC_find_windows_gys1)
        Me.Pan_find.Controls.Add(Me.Pan_btn)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(10, 50)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1107, 224)
        Me.Pan_find.TabIndex = 1
        '
        'cmbqk
        '
        Me.cmbqk.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbqk.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbqk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbqk.FormattingEnabled = True
        Me.cmbqk.Location = New System.Drawing.Point(740, 78)
        Me.cmbqk.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbqk.Name = "cmbqk"
        Me.cmbqk.Size = New System.Drawing.Size(232, 23)
        Me.cmbqk.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(656, 84)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 15)
        Me.Label8.TabIndex = 701
        Me.Label8.Text = "欠款情况:"
        '
        'UC_find_windows_gys1
        '
        Me.UC_find_windows_gys1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_gys1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UC_find_windows_gys1.Location = New System.Drawing.Point(0, 54)
        Me.UC_find_windows_gys1.Margin = New System.Windows.Forms.Padding(5)
        Me.UC_find_windows_gys1.Name = "UC_find_windows_gys1"
        Me.UC_find_windows_gys1.Size = New System.Drawing.Size(677, 170)
        Me.UC_find_windows_gys1.TabIndex = 1
        '
        'ContextMenuStripChgLB
        '
        Me.ContextMenuStripChgLB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.批量更改类别ToolStripMenuItem, Me.ToolStripMenuItem1, Me.导入导出ToolStripMenuItem})
        Me.ContextMenuStripChgLB.Name = "ContextMenuStripChgLB"
        Me.ContextMenuStripChgLB.Size = New System.Drawing.Size(169, 58)
        '
        '批量更改类别ToolStripMenuItem
        '
        Me.批量更改类别ToolStripMenuItem.Name = "批量更改类别ToolStripMenuItem"
        Me.批量更改类别ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.批量更改类别ToolStripMenuItem.Text = "批量更改类别"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(165, 6)
        '
        '导入导出ToolStripMenuItem
        '
        Me.导入导出ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.从excel文件导入ToolStripMenuItem, Me.从mdb文件导入ToolStripMenuItem, Me.ToolStripMenuItem3, Me.导出为mdb文件ToolStripMenuItem, Me.导出为excel文件ToolStripMenuItem})
        Me.导入导出ToolStripMenuItem.Name = "导入导出ToolStripMenuItem"
        Me.导入导出ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.导入导出ToolStripMenuItem.Text = "导入、导出"
        '
        '从excel文件导入ToolStripMenuItem
        '
        Me.从excel文件导入ToolStripMenuItem.Name = "从excel文件导入ToolStripMenuItem"
        Me.从excel文件导入ToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.从excel文件导入ToolStripMenuItem.Text = "从excel文件导入"
        '
        '从mdb文件导入ToolStripMenuItem
        '
        Me.从mdb文件导入ToolStripMenuItem.Name = "从mdb文件导入ToolStripMenuItem"
        Me.从mdb文件导入ToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.从mdb文件导入ToolStripMenuItem.Text = "从mdb文件导入"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(188, 6)
        '
        '导出为mdb文件ToolStripMenuItem
        '
        Me.导出为mdb文件ToolStripMenuItem.Name = "导出为mdb文件ToolStripMenuItem"
        Me.导出为mdb文件ToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.导出为mdb文件ToolStripMenuItem.Text = "导出为mdb文件"
        '
        '导出为excel文件ToolStripMenuItem
        '
        Me.导出为excel文件ToolStripMenuItem.Name = "导出为excel文件ToolStripMenuItem"
        Me.导出为excel文件ToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.导出为excel文件ToolStripMenuItem.Text = "导出为excel文件"
        '
        'frmgys_Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1117, 529)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.panmenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmgys_Find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "查询供应商"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanTv.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.Pan_find.PerformLayout()
        Me.ContextMenuStripChgLB.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TVLB As System.Windows.Forms.TreeView
    Friend WithEvents PanTv As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_gys_2 As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_gys_1 As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents BtnLook As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents UC_find_windows_gys1 As lanrinia.UC_find_windows_gys
    Friend WithEvents btntool As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStripChgLB As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 批量更改类别ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入导出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从excel文件导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 从mdb文件导入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导出为mdb文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出为excel文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbqk As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents panmenu As System.Windows.Forms.Panel
    Friend WithEvents lbselect_readme As System.Windows.Forms.Label
End Class
