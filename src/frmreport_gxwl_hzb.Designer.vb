<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_gxwl_hzb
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
        Me.Btnclose = New System.Windows.Forms.Button
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.BtnDgvSet = New System.Windows.Forms.Button
        Me.BtnPrn = New System.Windows.Forms.Button
        Me.btnlookdj = New System.Windows.Forms.Button
        Me.BtnFind = New System.Windows.Forms.Button
        Me.Pan_find = New System.Windows.Forms.Panel
        Me.pandj = New System.Windows.Forms.Panel
        Me.BtnLook_scrwd = New System.Windows.Forms.Button
        Me.BtnSelect_djbh = New System.Windows.Forms.Button
        Me.txtscrwdh = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbywlx = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbdispsort = New System.Windows.Forms.ComboBox
        Me.chkhide_no_sl = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnfind_sp = New System.Windows.Forms.Button
        Me.cmbgx = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp
        Me.Pan_btn = New System.Windows.Forms.Panel
        Me.Panmain = New System.Windows.Forms.Panel
        Me.LBmain = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.BtnHelp = New System.Windows.Forms.Button
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.pandj.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(390, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 30)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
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
        Me.DGV.Location = New System.Drawing.Point(0, 315)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(809, 198)
        Me.DGV.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnHelp)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btnlookdj)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(758, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(241, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(75, 30)
        Me.BtnDgvSet.TabIndex = 3
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(154, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 2
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnlookdj
        '
        Me.btnlookdj.AutoSize = True
        Me.btnlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj.Location = New System.Drawing.Point(79, 5)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(75, 30)
        Me.btnlookdj.TabIndex = 1
        Me.btnlookdj.Text = "&L 查看明细"
        Me.btnlookdj.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(4, 5)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(75, 30)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 统计"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.pandj)
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 84)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(809, 231)
        Me.Pan_find.TabIndex = 1
        '
        'pandj
        '
        Me.pandj.Controls.Add(Me.BtnLook_scrwd)
        Me.pandj.Controls.Add(Me.BtnSelect_djbh)
        Me.pandj.Controls.Add(Me.txtscrwdh)
        Me.pandj.Controls.Add(Me.Label14)
        Me.pandj.Controls.Add(Me.cmbywlx)
        Me.pandj.Controls.Add(Me.Label3)
        Me.pandj.Controls.Add(Me.cmbdispsort)
        Me.pandj.Controls.Add(Me.chkhide_no_sl)
        Me.pandj.Controls.Add(Me.Label2)
        Me.pandj.Controls.Add(Me.btnfind_sp)
        Me.pandj.Controls.Add(Me.cmbgx)
        Me.pandj.Controls.Add(Me.Label15)
        Me.pandj.Controls.Add(Me.DTPrq1)
        Me.pandj.Controls.Add(Me.DTPrq2)
        Me.pandj.Controls.Add(Me.Label1)
        Me.pandj.Controls.Add(Me.Label29)
        Me.pandj.Location = New System.Drawing.Point(3, 0)
        Me.pandj.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.pandj.Name = "pandj"
        Me.pandj.Size = New System.Drawing.Size(812, 87)
        Me.pandj.TabIndex = 0
        '
        'BtnLook_scrwd
        '
        Me.BtnLook_scrwd.AutoSize = True
        Me.BtnLook_scrwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLook_scrwd.Location = New System.Drawing.Point(474, 62)
        Me.BtnLook_scrwd.Name = "BtnLook_scrwd"
        Me.BtnLook_scrwd.Size = New System.Drawing.Size(39, 22)
        Me.BtnLook_scrwd.TabIndex = 5
        Me.BtnLook_scrwd.Text = "查看"
        Me.BtnLook_scrwd.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(440, 62)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_djbh.TabIndex = 4
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtscrwdh
        '
        Me.txtscrwdh.Location = New System.Drawing.Point(322, 62)
        Me.txtscrwdh.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.txtscrwdh.Size = New System.Drawing.Size(114, 21)
        Me.txtscrwdh.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(236, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 12)
        Me.Label14.TabIndex = 874
        Me.Label14.Text = "生产任务单号:"
        '
        'cmbywlx
        '
        Me.cmbywlx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbywlx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbywlx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbywlx.FormattingEnabled = True
        Me.cmbywlx.Location = New System.Drawing.Point(656, 10)
        Me.cmbywlx.Name = "cmbywlx"
        Me.cmbywlx.Size = New System.Drawing.Size(132, 20)
        Me.cmbywlx.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(589, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 669
        Me.Label3.Text = "操作类型:"
        '
        'chkhide_no_sl
        '
        Me.chkhide_no_sl.AutoSize = True
        Me.chkhide_no_sl.Location = New System.Drawing.Point(800, 37)
        Me.chkhide_no_sl.Name = "chkhide_no_sl"
        Me.chkhide_no_sl.Size = New System.Drawing.Size(120, 16)
        Me.chkhide_no_sl.Text = "隐藏数量为0的行"
        Me.chkhide_no_sl.UseVisualStyleBackColor = True
        'cmbdispsort
        '
        Me.cmbdispsort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbdispsort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbdispsort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdispsort.FormattingEnabled = True
        Me.cmbdispsort.Location = New System.Drawing.Point(656, 35)
        Me.cmbdispsort.Name = "cmbdispsort"
        Me.cmbdispsort.Size = New System.Drawing.Size(132, 20)
        Me.cmbdispsort.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(532, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 12)
        Me.Label2.TabIndex = 667
        Me.Label2.Text = "同一产品的显示顺序:"
        '
        'btnfind_sp
        '
        Me.btnfind_sp.AutoSize = True
        Me.btnfind_sp.Location = New System.Drawing.Point(26, 61)
        Me.btnfind_sp.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(134, 24)
        Me.btnfind_sp.TabIndex = 8
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'cmbgx
        '
        Me.cmbgx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbgx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbgx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgx.FormattingEnabled = True
        Me.cmbgx.Location = New System.Drawing.Point(62, 10)
        Me.cmbgx.Name = "cmbgx"
        Me.cmbgx.Size = New System.Drawing.Size(156, 20)
        Me.cmbgx.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 12)
        Me.Label15.TabIndex = 663
        Me.Label15.Text = "工序:"
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(322, 9)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(188, 21)
        Me.DTPrq1.TabIndex = 1
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(322, 35)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(188, 21)
        Me.DTPrq2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(258, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止日期:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(258, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 12)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "起始日期:"
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(13, 90)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(546, 134)
        Me.UC_find_windows_sp1.TabIndex = 1
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 40)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(809, 44)
        Me.Pan_btn.TabIndex = 0
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(809, 40)
        Me.Panmain.TabIndex = 2
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 10)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "工序物料汇总表"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Controls.Add(Me.Pan_find)
        Me.Panel4.Controls.Add(Me.Pan_btn)
        Me.Panel4.Controls.Add(Me.Panmain)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(809, 513)
        Me.Panel4.TabIndex = 24
        '
        'BtnHelp
        '
        Me.BtnHelp.AutoSize = True
        Me.BtnHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHelp.Location = New System.Drawing.Point(316, 5)
        Me.BtnHelp.Name = "BtnHelp"
        Me.BtnHelp.Size = New System.Drawing.Size(74, 30)
        Me.BtnHelp.TabIndex = 4
        Me.BtnHelp.Text = "&H 帮助"
        Me.BtnHelp.UseVisualStyleBackColor = True
        '
        'frmreport_gxwl_mxb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 513)
        Me.Controls.Add(Me.Panel4)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmreport_gxwl_hzb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "工序物料汇总表"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmbdispsort As System.Windows.Forms.ComboBox
    Friend WithEvents chkhide_no_sl As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnLook_scrwd As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtnHelp As System.Windows.Forms.Button
End Class
