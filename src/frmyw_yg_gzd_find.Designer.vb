<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_yg_gzd_find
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_yg_gzd_find))
        Me.cmbdjbz = New System.Windows.Forms.ComboBox
        Me.Pandj = New System.Windows.Forms.Panel
        Me.Pan_yg = New System.Windows.Forms.Panel
        Me.txtgh = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbbm = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkHide0 = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Optdispmode_djmx = New System.Windows.Forms.RadioButton
        Me.Optdispmode_tjxm = New System.Windows.Forms.RadioButton
        Me.Optdispmode_tjyg = New System.Windows.Forms.RadioButton
        Me.Optdispmode_dj = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.BtnPrn = New System.Windows.Forms.Button
        Me.BtnDgvSet = New System.Windows.Forms.Button
        Me.Btnclose = New System.Windows.Forms.Button
        Me.btndel = New System.Windows.Forms.Button
        Me.LBmain = New System.Windows.Forms.Label
        Me.BtnFind = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnlook = New System.Windows.Forms.Button
        Me.btnadd = New System.Windows.Forms.Button
        Me.DGV = New System.Windows.Forms.DataGridView
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Pan_btn = New System.Windows.Forms.Panel
        Me.Pan_find = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnlookdj = New System.Windows.Forms.Button
        Me.Optdispmode_mx = New System.Windows.Forms.RadioButton
        Me.Pandj.SuspendLayout()
        Me.Pan_yg.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbdjbz
        '
        Me.cmbdjbz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbdjbz.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(151, 106)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(393, 23)
        Me.cmbdjbz.TabIndex = 3
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.Pan_yg)
        Me.Pandj.Controls.Add(Me.chkHide0)
        Me.Pandj.Controls.Add(Me.Panel5)
        Me.Pandj.Controls.Add(Me.Label4)
        Me.Pandj.Controls.Add(Me.Label2)
        Me.Pandj.Controls.Add(Me.cmbdjbz)
        Me.Pandj.Controls.Add(Me.DTPrq2)
        Me.Pandj.Controls.Add(Me.DTPrq1)
        Me.Pandj.Controls.Add(Me.Label1)
        Me.Pandj.Controls.Add(Me.Label29)
        Me.Pandj.Location = New System.Drawing.Point(0, 0)
        Me.Pandj.Margin = New System.Windows.Forms.Padding(4)
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(985, 143)
        Me.Pandj.TabIndex = 0
        '
        'Pan_yg
        '
        Me.Pan_yg.Controls.Add(Me.txtgh)
        Me.Pan_yg.Controls.Add(Me.Label5)
        Me.Pan_yg.Controls.Add(Me.cmbbm)
        Me.Pan_yg.Controls.Add(Me.Label3)
        Me.Pan_yg.Location = New System.Drawing.Point(602, 64)
        Me.Pan_yg.Name = "Pan_yg"
        Me.Pan_yg.Size = New System.Drawing.Size(265, 76)
        Me.Pan_yg.TabIndex = 768
        '
        'txtgh
        '
        Me.txtgh.Location = New System.Drawing.Point(86, 11)
        Me.txtgh.Name = "txtgh"
        Me.txtgh.Size = New System.Drawing.Size(158, 25)
        Me.txtgh.TabIndex = 767
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 21)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 766
        Me.Label5.Text = "工号:"
        '
        'cmbbm
        '
        Me.cmbbm.FormattingEnabled = True
        Me.cmbbm.Location = New System.Drawing.Point(86, 42)
        Me.cmbbm.Name = "cmbbm"
        Me.cmbbm.Size = New System.Drawing.Size(158, 23)
        Me.cmbbm.TabIndex = 739
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 50)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 15)
        Me.Label3.TabIndex = 740
        Me.Label3.Text = "部门:"
        '
        'chkHide0
        '
        Me.chkHide0.AutoSize = True
        Me.chkHide0.Location = New System.Drawing.Point(688, 45)
        Me.chkHide0.Name = "chkHide0"
        Me.chkHide0.Size = New System.Drawing.Size(142, 19)
        Me.chkHide0.TabIndex = 705
        Me.chkHide0.Text = "隐藏0金额的记录"
        Me.chkHide0.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Optdispmode_djmx)
        Me.Panel5.Controls.Add(Me.Optdispmode_tjxm)
        Me.Panel5.Controls.Add(Me.Optdispmode_tjyg)
        Me.Panel5.Controls.Add(Me.Optdispmode_dj)
        Me.Panel5.Location = New System.Drawing.Point(144, 11)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(508, 30)
        Me.Panel5.TabIndex = 0
        '
        'Optdispmode_djmx
        '
        Me.Optdispmode_djmx.AutoSize = True
        Me.Optdispmode_djmx.Location = New System.Drawing.Point(95, 8)
        Me.Optdispmode_djmx.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_djmx.Name = "Optdispmode_djmx"
        Me.Optdispmode_djmx.Size = New System.Drawing.Size(88, 19)
        Me.Optdispmode_djmx.TabIndex = 1
        Me.Optdispmode_djmx.Text = "单据明细"
        Me.Optdispmode_djmx.UseVisualStyleBackColor = True
        '
        'Optdispmode_tjxm
        '
        Me.Optdispmode_tjxm.AutoSize = True
        Me.Optdispmode_tjxm.Location = New System.Drawing.Point(346, 8)
        Me.Optdispmode_tjxm.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_tjxm.Name = "Optdispmode_tjxm"
        Me.Optdispmode_tjxm.Size = New System.Drawing.Size(133, 19)
        Me.Optdispmode_tjxm.TabIndex = 3
        Me.Optdispmode_tjxm.Text = "按工资项目统计"
        Me.Optdispmode_tjxm.UseVisualStyleBackColor = True
        '
        'Optdispmode_tjyg
        '
        Me.Optdispmode_tjyg.AutoSize = True
        Me.Optdispmode_tjyg.Location = New System.Drawing.Point(213, 8)
        Me.Optdispmode_tjyg.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_tjyg.Name = "Optdispmode_tjyg"
        Me.Optdispmode_tjyg.Size = New System.Drawing.Size(103, 19)
        Me.Optdispmode_tjyg.TabIndex = 2
        Me.Optdispmode_tjyg.Text = "按员工统计"
        Me.Optdispmode_tjyg.UseVisualStyleBackColor = True
        '
        'Optdispmode_dj
        '
        Me.Optdispmode_dj.AutoSize = True
        Me.Optdispmode_dj.Checked = True
        Me.Optdispmode_dj.Location = New System.Drawing.Point(7, 8)
        Me.Optdispmode_dj.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_dj.Name = "Optdispmode_dj"
        Me.Optdispmode_dj.Size = New System.Drawing.Size(58, 19)
        Me.Optdispmode_dj.TabIndex = 0
        Me.Optdispmode_dj.TabStop = True
        Me.Optdispmode_dj.Text = "单据"
        Me.Optdispmode_dj.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(67, 21)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 15)
        Me.Label4.TabIndex = 704
        Me.Label4.Text = "显示方式:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(67, 114)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 702
        Me.Label2.Text = "单据备注:"
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy年MM月"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(151, 75)
        Me.DTPrq2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq2.TabIndex = 2
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy年MM月"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(151, 45)
        Me.DTPrq1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(97, 85)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(21, 55)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(128, 15)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "月度工资  起始:"
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(429, 6)
        Me.BtnPrn.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(108, 38)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(537, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(100, 38)
        Me.BtnDgvSet.TabIndex = 5
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(637, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 38)
        Me.Btnclose.TabIndex = 6
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'btndel
        '
        Me.btndel.AutoSize = True
        Me.btndel.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndel.Location = New System.Drawing.Point(329, 6)
        Me.btndel.Margin = New System.Windows.Forms.Padding(4)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(100, 38)
        Me.btndel.TabIndex = 3
        Me.btndel.Text = "&D 删除"
        Me.btndel.UseVisualStyleBackColor = True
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
        Me.LBmain.Text = "查询工资单"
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
        Me.BtnFind.Tag = ""
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btndel)
        Me.Panel2.Controls.Add(Me.btnlook)
        Me.Panel2.Controls.Add(Me.btnadd)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(921, 50)
        Me.Panel2.TabIndex = 0
        '
        'btnlook
        '
        Me.btnlook.AutoSize = True
        Me.btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook.Location = New System.Drawing.Point(229, 6)
        Me.btnlook.Margin = New System.Windows.Forms.Padding(4)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(100, 38)
        Me.btnlook.TabIndex = 2
        Me.btnlook.Text = "&L 查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        '
        'btnadd
        '
        Me.btnadd.AutoSize = True
        Me.btnadd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnadd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnadd.Location = New System.Drawing.Point(106, 6)
        Me.btnadd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(123, 38)
        Me.btnadd.TabIndex = 1
        Me.btnadd.Text = "录入新工资单"
        Me.btnadd.UseVisualStyleBackColor = True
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
        Me.DGV.Location = New System.Drawing.Point(0, 0)
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1108, 473)
        Me.DGV.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 249)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1108, 473)
        Me.Panel4.TabIndex = 44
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
        Me.Pan_btn.Size = New System.Drawing.Size(1108, 54)
        Me.Pan_btn.TabIndex = 1
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 98)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1108, 151)
        Me.Pan_find.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1108, 44)
        Me.Panel1.TabIndex = 43
        '
        'btnlookdj
        '
        Me.btnlookdj.AutoSize = True
        Me.btnlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj.Location = New System.Drawing.Point(106, 6)
        Me.btnlookdj.Margin = New System.Windows.Forms.Padding(4)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(100, 38)
        Me.btnlookdj.TabIndex = 5
        Me.btnlookdj.Text = "&L 查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
        '
        'Optdispmode_mx
        '
        Me.Optdispmode_mx.AutoSize = True
        Me.Optdispmode_mx.Location = New System.Drawing.Point(113, 8)
        Me.Optdispmode_mx.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_mx.Name = "Optdispmode_mx"
        Me.Optdispmode_mx.Size = New System.Drawing.Size(103, 19)
        Me.Optdispmode_mx.TabIndex = 1
        Me.Optdispmode_mx.Text = "按员工统计"
        Me.Optdispmode_mx.UseVisualStyleBackColor = True
        '
        'frmyw_yg_gzd_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1108, 722)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmyw_yg_gzd_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "查询工资单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        Me.Pan_yg.ResumeLayout(False)
        Me.Pan_yg.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_find.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Optdispmode_tjxm As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_tjyg As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_dj As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents Optdispmode_mx As System.Windows.Forms.RadioButton
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents Optdispmode_djmx As System.Windows.Forms.RadioButton
    Friend WithEvents chkHide0 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbbm As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtgh As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Pan_yg As System.Windows.Forms.Panel
End Class
