<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_spkcmxb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmreport_spkcmxb))
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.pandj = New System.Windows.Forms.Panel()
        Me.cmbbm = New System.Windows.Forms.ComboBox()
        Me.cmbdispsort = New System.Windows.Forms.ComboBox()
        Me.cmbjsr = New comboboxYG()
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.UC_find_windows_sp1 = New UC_find_windows_sp()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnlooksp = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.btnfind_sp = New System.Windows.Forms.Button()
        Me.Pan_find.SuspendLayout()
        Me.pandj.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_btn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.pandj)
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 104)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1117, 289)
        Me.Pan_find.TabIndex = 1
        '
        'pandj
        '
        Me.pandj.Controls.Add(Me.cmbbm)
        Me.pandj.Controls.Add(Me.cmbdispsort)
        Me.pandj.Controls.Add(Me.cmbjsr)
        Me.pandj.Controls.Add(Me.cmbck)
        Me.pandj.Controls.Add(Me.DTPrq1)
        Me.pandj.Controls.Add(Me.DTPrq2)
        Me.pandj.Controls.Add(Me.BtnSelect_yggh)
        Me.pandj.Controls.Add(Me.Label4)
        Me.pandj.Controls.Add(Me.Label2)
        Me.pandj.Controls.Add(Me.Label3)
        Me.pandj.Controls.Add(Me.btnfind_sp)
        Me.pandj.Controls.Add(Me.Label15)
        Me.pandj.Controls.Add(Me.Label1)
        Me.pandj.Controls.Add(Me.Label29)
        Me.pandj.Location = New System.Drawing.Point(4, 0)
        Me.pandj.Name = "pandj"
        Me.pandj.Size = New System.Drawing.Size(1083, 109)
        Me.pandj.TabIndex = 0
        '
        'cmbbm
        '
        Me.cmbbm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbbm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbbm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbm.FormattingEnabled = True
        Me.cmbbm.Location = New System.Drawing.Point(848, 44)
        Me.cmbbm.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbbm.Name = "cmbbm"
        Me.cmbbm.Size = New System.Drawing.Size(157, 23)
        Me.cmbbm.TabIndex = 4
        '
        'cmbdispsort
        '
        Me.cmbdispsort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbdispsort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbdispsort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdispsort.FormattingEnabled = True
        Me.cmbdispsort.Location = New System.Drawing.Point(848, 76)
        Me.cmbdispsort.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbdispsort.Name = "cmbdispsort"
        Me.cmbdispsort.Size = New System.Drawing.Size(157, 23)
        Me.cmbdispsort.TabIndex = 5
        '
        'cmbjsr
        '
        Me.cmbjsr.FormattingEnabled = True
        Me.cmbjsr.Location = New System.Drawing.Point(848, 12)
        Me.cmbjsr.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbjsr.Name = "cmbjsr"
        Me.cmbjsr.Size = New System.Drawing.Size(157, 23)
        Me.cmbjsr.TabIndex = 3
        '
        'cmbck
        '
        Me.cmbck.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbck.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbck.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbck.FormattingEnabled = True
        Me.cmbck.Location = New System.Drawing.Point(86, 13)
        Me.cmbck.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbck.Name = "cmbck"
        Me.cmbck.Size = New System.Drawing.Size(207, 23)
        Me.cmbck.TabIndex = 0
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(434, 14)
        Me.DTPrq1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq1.TabIndex = 1
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(434, 44)
        Me.DTPrq2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq2.TabIndex = 2
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = Global.lanrinia.My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(1012, 12)
        Me.BtnSelect_yggh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(33, 24)
        Me.BtnSelect_yggh.TabIndex = 6
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(788, 53)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 15)
        Me.Label4.TabIndex = 669
        Me.Label4.Text = "部门:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(683, 84)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 15)
        Me.Label2.TabIndex = 665
        Me.Label2.Text = "同一产品的显示顺序:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(773, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 15)
        Me.Label3.TabIndex = 667
        Me.Label3.Text = "制单人:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(31, 21)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 15)
        Me.Label15.TabIndex = 663
        Me.Label15.Text = "仓库:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(347, 52)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 15)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止日期:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(347, 23)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(75, 15)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "起始日期:"
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(17, 113)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(4)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(728, 166)
        Me.UC_find_windows_sp1.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Controls.Add(Me.Pan_find)
        Me.Panel4.Controls.Add(Me.Pan_btn)
        Me.Panel4.Controls.Add(Me.Panmain)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1117, 682)
        Me.Panel4.TabIndex = 23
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
        Me.DGV.Location = New System.Drawing.Point(0, 393)
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1117, 289)
        Me.DGV.TabIndex = 2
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
        Me.Pan_btn.Size = New System.Drawing.Size(1117, 54)
        Me.Pan_btn.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btnlooksp)
        Me.Panel2.Controls.Add(Me.btnlookdj)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(1011, 50)
        Me.Panel2.TabIndex = 0
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(514, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 38)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(414, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(100, 38)
        Me.BtnDgvSet.TabIndex = 4
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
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
        'btnlooksp
        '
        Me.btnlooksp.AutoSize = True
        Me.btnlooksp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlooksp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlooksp.Location = New System.Drawing.Point(206, 6)
        Me.btnlooksp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnlooksp.Name = "btnlooksp"
        Me.btnlooksp.Size = New System.Drawing.Size(100, 38)
        Me.btnlooksp.TabIndex = 2
        Me.btnlooksp.Text = "查看产品"
        Me.btnlooksp.UseVisualStyleBackColor = True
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
        Me.btnlookdj.TabIndex = 1
        Me.btnlookdj.Text = "&L 查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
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
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Margin = New System.Windows.Forms.Padding(4)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(1117, 50)
        Me.Panmain.TabIndex = 2
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(13, 12)
        Me.LBmain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(194, 25)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "商品库存明细表"
        '
        'btnfind_sp
        '
        Me.btnfind_sp.AutoSize = True
        Me.btnfind_sp.Location = New System.Drawing.Point(34, 77)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(178, 28)
        Me.btnfind_sp.TabIndex = 7
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'frmreport_spkcmxb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1117, 682)
        Me.Controls.Add(Me.Panel4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmreport_spkcmxb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品库存明细表"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pan_find.ResumeLayout(False)
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UC_find_windows_sp1 As UC_find_windows_sp
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents cmbdispsort As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbbm As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbjsr As comboboxYG
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents btnlooksp As System.Windows.Forms.Button
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
End Class
