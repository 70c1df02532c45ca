<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_TX_jhrq_ywdj
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.btnchgdjzt = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.pandj = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbywlx = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudTX_jhrq_ywdj_day = New System.Windows.Forms.NumericUpDown()
        Me.chkTX_jhrq_ywdj_software_start = New System.Windows.Forms.CheckBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.pandj.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTX_jhrq_ywdj_day, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 40)
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold)
        Me.LBmain.Location = New System.Drawing.Point(12, 9)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Text = "交货日期提醒"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btnchgdjzt)
        Me.Pan_btn.Controls.Add(Me.btnlookdj)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Size = New System.Drawing.Size(1000, 40)
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(90, 32)
        Me.BtnFind.Text = "&F 刷新"
        Me.btnlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(100, 32)
        Me.btnlookdj.Text = "&L 查看单据"
        Me.btnchgdjzt.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnchgdjzt.Name = "btnchgdjzt"
        Me.btnchgdjzt.Size = New System.Drawing.Size(120, 32)
        Me.btnchgdjzt.Text = "&Z 更改单据状态"
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(110, 32)
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(90, 32)
        Me.BtnDgvSet.Text = "表格设置"
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 32)
        Me.Btnclose.Text = "&X 关闭"
        '
        'pandj
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "业务类型:"
        Me.cmbywlx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbywlx.Location = New System.Drawing.Point(80, 8)
        Me.cmbywlx.Name = "cmbywlx"
        Me.cmbywlx.Size = New System.Drawing.Size(120, 21)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(220, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "离交货日期提早提醒的天数:"
        Me.nudTX_jhrq_ywdj_day.Location = New System.Drawing.Point(400, 9)
        Me.nudTX_jhrq_ywdj_day.Name = "nudTX_jhrq_ywdj_day"
        Me.nudTX_jhrq_ywdj_day.Size = New System.Drawing.Size(60, 21)
        Me.nudTX_jhrq_ywdj_day.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudTX_jhrq_ywdj_day.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.chkTX_jhrq_ywdj_software_start.AutoSize = True
        Me.chkTX_jhrq_ywdj_software_start.Location = New System.Drawing.Point(480, 12)
        Me.chkTX_jhrq_ywdj_software_start.Name = "chkTX_jhrq_ywdj_software_start"
        Me.chkTX_jhrq_ywdj_software_start.Text = "每次软件开启自动提醒"
        Me.pandj.Controls.Add(Me.Label2)
        Me.pandj.Controls.Add(Me.cmbywlx)
        Me.pandj.Controls.Add(Me.Label9)
        Me.pandj.Controls.Add(Me.nudTX_jhrq_ywdj_day)
        Me.pandj.Controls.Add(Me.chkTX_jhrq_ywdj_software_start)
        Me.pandj.Location = New System.Drawing.Point(0, 0)
        Me.pandj.Name = "pandj"
        Me.pandj.Size = New System.Drawing.Size(1000, 40)
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1000, 40)
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'frmreport_TX_jhrq_ywdj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmreport_TX_jhrq_ywdj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "交货日期提醒"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_find.ResumeLayout(False)
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        CType(Me.nudTX_jhrq_ywdj_day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents btnchgdjzt As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudTX_jhrq_ywdj_day As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTX_jhrq_ywdj_software_start As System.Windows.Forms.CheckBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
