<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_spxshzb
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmreport_spxshzb))
        Me.pandj = New System.Windows.Forms.Panel()
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.btnfind_sp = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btntool = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnlookddmx = New System.Windows.Forms.Button()
        Me.Btnlookckmx = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Pansp = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_hide = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.隐藏订单数量0的产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.隐藏出库数量0的产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.仅显示有订单无出库的产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.仅显示有出库无订单的产品ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.pandj.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pansp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.ContextMenuStrip_hide.SuspendLayout()
        Me.SuspendLayout()
        '
        'pandj
        '
        Me.pandj.Controls.Add(Me.cmbck)
        Me.pandj.Controls.Add(Me.DTPrq2)
        Me.pandj.Controls.Add(Me.DTPrq1)
        Me.pandj.Controls.Add(Me.Uc_kh1)
        Me.pandj.Controls.Add(Me.btnfind_sp)
        Me.pandj.Controls.Add(Me.Label15)
        Me.pandj.Controls.Add(Me.Label1)
        Me.pandj.Controls.Add(Me.Label29)
        Me.pandj.Location = New System.Drawing.Point(7, 5)
        Me.pandj.Name = "pandj"
        Me.pandj.Size = New System.Drawing.Size(1102, 113)
        Me.pandj.TabIndex = 0
        '
        'cmbck
        '
        Me.cmbck.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbck.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbck.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbck.FormattingEnabled = True
        Me.cmbck.Location = New System.Drawing.Point(87, 49)
        Me.cmbck.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbck.Name = "cmbck"
        Me.cmbck.Size = New System.Drawing.Size(217, 23)
        Me.cmbck.TabIndex = 1
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(505, 48)
        Me.DTPrq2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(217, 25)
        Me.DTPrq2.TabIndex = 3
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(505, 12)
        Me.DTPrq1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(217, 25)
        Me.DTPrq1.TabIndex = 2
        '
        'btnfind_sp
        '
        Me.btnfind_sp.Location = New System.Drawing.Point(11, 83)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(178, 28)
        Me.btnfind_sp.TabIndex = 4
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(33, 57)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 15)
        Me.Label15.TabIndex = 684
        Me.Label15.Text = "仓库:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(423, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 15)
        Me.Label1.TabIndex = 680
        Me.Label1.Text = "终止日期:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(423, 19)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(75, 15)
        Me.Label29.TabIndex = 679
        Me.Label29.Text = "起始日期:"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(660, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 38)
        Me.Btnclose.TabIndex = 6
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btntool)
        Me.Panel2.Controls.Add(Me.btnlookddmx)
        Me.Panel2.Controls.Add(Me.Btnlookckmx)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(1104, 50)
        Me.Panel2.TabIndex = 11
        '
        'btntool
        '
        Me.btntool.AutoSize = True
        Me.btntool.Dock = System.Windows.Forms.DockStyle.Left
        Me.btntool.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntool.Location = New System.Drawing.Point(352, 6)
        Me.btntool.Margin = New System.Windows.Forms.Padding(4)
        Me.btntool.Name = "btntool"
        Me.btntool.Size = New System.Drawing.Size(100, 38)
        Me.btntool.TabIndex = 3
        Me.btntool.Text = "&H 隐藏▼"
        Me.btntool.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(560, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(100, 38)
        Me.BtnDgvSet.TabIndex = 5
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(452, 6)
        Me.BtnPrn.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(108, 38)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnlookddmx
        '
        Me.btnlookddmx.AutoSize = True
        Me.btnlookddmx.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookddmx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookddmx.Location = New System.Drawing.Point(229, 6)
        Me.btnlookddmx.Margin = New System.Windows.Forms.Padding(4)
        Me.btnlookddmx.Name = "btnlookddmx"
        Me.btnlookddmx.Size = New System.Drawing.Size(123, 38)
        Me.btnlookddmx.TabIndex = 2
        Me.btnlookddmx.Text = "&L 查看订单明细"
        Me.btnlookddmx.UseVisualStyleBackColor = True
        '
        'Btnlookckmx
        '
        Me.Btnlookckmx.AutoSize = True
        Me.Btnlookckmx.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnlookckmx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnlookckmx.Location = New System.Drawing.Point(106, 6)
        Me.Btnlookckmx.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnlookckmx.Name = "Btnlookckmx"
        Me.Btnlookckmx.Size = New System.Drawing.Size(123, 38)
        Me.Btnlookckmx.TabIndex = 1
        Me.Btnlookckmx.Text = "&L 查看出库明细"
        Me.Btnlookckmx.UseVisualStyleBackColor = True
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
        Me.BtnFind.Text = "&F 统计"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 50)
        Me.Pan_btn.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(1164, 54)
        Me.Pan_btn.TabIndex = 0
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(13, 12)
        Me.LBmain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(480, 25)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "产品销售汇总表（销售订单、销售出库）"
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
        Me.DGV.Location = New System.Drawing.Point(0, 399)
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1164, 253)
        Me.DGV.TabIndex = 2
        '
        'Pansp
        '
        Me.Pansp.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pansp.Location = New System.Drawing.Point(7, 120)
        Me.Pansp.Name = "Pansp"
        Me.Pansp.Size = New System.Drawing.Size(1103, 174)
        Me.Pansp.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1164, 50)
        Me.Panel1.TabIndex = 28
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.Pansp)
        Me.Pan_find.Controls.Add(Me.pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 104)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1164, 295)
        Me.Pan_find.TabIndex = 1
        '
        'ContextMenuStrip_hide
        '
        Me.ContextMenuStrip_hide.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.隐藏订单数量0的产品ToolStripMenuItem, Me.隐藏出库数量0的产品ToolStripMenuItem, Me.仅显示有订单无出库的产品ToolStripMenuItem, Me.仅显示有出库无订单的产品ToolStripMenuItem})
        Me.ContextMenuStrip_hide.Name = "ContextMenuStrip_hide"
        Me.ContextMenuStrip_hide.Size = New System.Drawing.Size(259, 100)
        '
        '隐藏订单数量0的产品ToolStripMenuItem
        '
        Me.隐藏订单数量0的产品ToolStripMenuItem.Name = "隐藏订单数量0的产品ToolStripMenuItem"
        Me.隐藏订单数量0的产品ToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.隐藏订单数量0的产品ToolStripMenuItem.Text = "隐藏订单数量=0的产品"
        '
        '隐藏出库数量0的产品ToolStripMenuItem
        '
        Me.隐藏出库数量0的产品ToolStripMenuItem.Name = "隐藏出库数量0的产品ToolStripMenuItem"
        Me.隐藏出库数量0的产品ToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.隐藏出库数量0的产品ToolStripMenuItem.Text = "隐藏出库数量=0的产品"
        '
        '仅显示有订单无出库的产品ToolStripMenuItem
        '
        Me.仅显示有订单无出库的产品ToolStripMenuItem.Name = "仅显示有订单无出库的产品ToolStripMenuItem"
        Me.仅显示有订单无出库的产品ToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.仅显示有订单无出库的产品ToolStripMenuItem.Text = "仅显示有订单无出库的产品"
        '
        '仅显示有出库无订单的产品ToolStripMenuItem
        '
        Me.仅显示有出库无订单的产品ToolStripMenuItem.Name = "仅显示有出库无订单的产品ToolStripMenuItem"
        Me.仅显示有出库无订单的产品ToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.仅显示有出库无订单的产品ToolStripMenuItem.Text = "仅显示有出库无订单的产品"
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(13, 2)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(5)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(733, 171)
        Me.UC_find_windows_sp1.TabIndex = 0
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(25, 9)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(354, 29)
        Me.Uc_kh1.TabIndex = 0
        '
        'frmreport_spxshzb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1164, 652)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmreport_spxshzb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品销售汇总表"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pansp.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.ContextMenuStrip_hide.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnlookckmx As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Pansp As System.Windows.Forms.Panel
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Uc_kh1 As lanrinia.Uc_kh
    Friend WithEvents btnlookddmx As System.Windows.Forms.Button
    Friend WithEvents btntool As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_hide As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 隐藏订单数量0的产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 隐藏出库数量0的产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 仅显示有订单无出库的产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 仅显示有出库无订单的产品ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
