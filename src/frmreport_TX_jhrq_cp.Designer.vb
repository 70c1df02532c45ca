<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_TX_jhrq_cp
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
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnchgdjzt = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbywlx = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkTX_jhrq_cp_software_start = New System.Windows.Forms.CheckBox()
        Me.nudTX_jhrq_cp_day = New System.Windows.Forms.NumericUpDown()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.nudTX_jhrq_cp_day, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 10)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(240, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "订单产品的到货日期提醒"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(421, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 30)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(346, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(75, 30)
        Me.BtnDgvSet.TabIndex = 4
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(259, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 3
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnchgdjzt
        '
        Me.btnchgdjzt.AutoSize = True
        Me.btnchgdjzt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnchgdjzt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnchgdjzt.Location = New System.Drawing.Point(160, 5)
        Me.btnchgdjzt.Name = "btnchgdjzt"
        Me.btnchgdjzt.Size = New System.Drawing.Size(99, 30)
        Me.btnchgdjzt.TabIndex = 2
        Me.btnchgdjzt.Text = "&Z 更改单据状态"
        Me.btnchgdjzt.UseVisualStyleBackColor = True
        '
        'btnlookdj
        '
        Me.btnlookdj.AutoSize = True
        Me.btnlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj.Location = New System.Drawing.Point(79, 5)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(81, 30)
        Me.btnlookdj.TabIndex = 1
        Me.btnlookdj.Text = "&L 查看单据"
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
        Me.BtnFind.Text = "&F 刷新"
        Me.BtnFind.UseVisualStyleBackColor = True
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
        Me.DGV.Location = New System.Drawing.Point(0, 130)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(773, 416)
        Me.DGV.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btnchgdjzt)
        Me.Panel2.Controls.Add(Me.btnlookdj)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(671, 40)
        Me.Panel2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cmbywlx)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.chkTX_jhrq_cp_software_start)
        Me.Panel1.Controls.Add(Me.nudTX_jhrq_cp_day)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 84)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(773, 46)
        Me.Panel1.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(272, 17)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(215, 12)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "离产品的要求到货日期提早提醒的天数:"
        '
        'cmbywlx
        '
        Me.cmbywlx.FormattingEnabled = True
        Me.cmbywlx.Location = New System.Drawing.Point(80, 11)
        Me.cmbywlx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbywlx.Name = "cmbywlx"
        Me.cmbywlx.Size = New System.Drawing.Size(150, 20)
        Me.cmbywlx.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "业务类型:"
        '
        'chkTX_jhrq_cp_software_start
        '
        Me.chkTX_jhrq_cp_software_start.AutoSize = True
        Me.chkTX_jhrq_cp_software_start.Checked = True
        Me.chkTX_jhrq_cp_software_start.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTX_jhrq_cp_software_start.Location = New System.Drawing.Point(557, 15)
        Me.chkTX_jhrq_cp_software_start.Margin = New System.Windows.Forms.Padding(2)
        Me.chkTX_jhrq_cp_software_start.Name = "chkTX_jhrq_cp_software_start"
        Me.chkTX_jhrq_cp_software_start.Size = New System.Drawing.Size(144, 16)
        Me.chkTX_jhrq_cp_software_start.TabIndex = 2
        Me.chkTX_jhrq_cp_software_start.Text = "每次软件开启自动提醒"
        Me.chkTX_jhrq_cp_software_start.UseVisualStyleBackColor = True
        '
        'nudTX_jhrq_cp_day
        '
        Me.nudTX_jhrq_cp_day.Location = New System.Drawing.Point(495, 10)
        Me.nudTX_jhrq_cp_day.Margin = New System.Windows.Forms.Padding(2)
        Me.nudTX_jhrq_cp_day.Name = "nudTX_jhrq_cp_day"
        Me.nudTX_jhrq_cp_day.Size = New System.Drawing.Size(48, 21)
        Me.nudTX_jhrq_cp_day.TabIndex = 4
        Me.nudTX_jhrq_cp_day.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudTX_jhrq_cp_day.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Pan_btn)
        Me.Panel4.Controls.Add(Me.Panmain)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(773, 546)
        Me.Panel4.TabIndex = 30
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 40)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(773, 44)
        Me.Pan_btn.TabIndex = 0
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.Label10)
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(773, 40)
        Me.Panmain.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(282, 18)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(455, 12)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "(针对： 已审核、状态不是已完成、产品的到货日期将要到达的销售订单、采购订单)"
        '
        'frmreport_TX_jhrq_cp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(773, 546)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmreport_TX_jhrq_cp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "订单产品的到货日期提醒"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudTX_jhrq_cp_day, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btnchgdjzt As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkTX_jhrq_cp_software_start As System.Windows.Forms.CheckBox
    Friend WithEvents nudTX_jhrq_cp_day As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
