<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_dsh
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.pandj = New System.Windows.Forms.Panel()
        Me.chkTX_Dsh_software_start = New System.Windows.Forms.CheckBox()
        Me.chkTX_Dsh_disp_Noshqx_ywdj = New System.Windows.Forms.CheckBox()
        Me.chkTX_Dsh_auto_refert = New System.Windows.Forms.CheckBox()
        Me.nudTX_Dsh_auto_refert_minute = New System.Windows.Forms.NumericUpDown()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Timer_dsh = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.pandj.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTX_Dsh_auto_refert_minute, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.LBmain.Text = "待审核业务提醒"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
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
        Me.chkTX_Dsh_software_start.AutoSize = True
        Me.chkTX_Dsh_software_start.Location = New System.Drawing.Point(10, 12)
        Me.chkTX_Dsh_software_start.Name = "chkTX_Dsh_software_start"
        Me.chkTX_Dsh_software_start.Text = "每次软件开启自动提醒"
        Me.chkTX_Dsh_disp_Noshqx_ywdj.AutoSize = True
        Me.chkTX_Dsh_disp_Noshqx_ywdj.Location = New System.Drawing.Point(200, 12)
        Me.chkTX_Dsh_disp_Noshqx_ywdj.Name = "chkTX_Dsh_disp_Noshqx_ywdj"
        Me.chkTX_Dsh_disp_Noshqx_ywdj.Text = "显示没有审核权限的单据"
        Me.chkTX_Dsh_auto_refert.AutoSize = True
        Me.chkTX_Dsh_auto_refert.Location = New System.Drawing.Point(400, 12)
        Me.chkTX_Dsh_auto_refert.Name = "chkTX_Dsh_auto_refert"
        Me.chkTX_Dsh_auto_refert.Text = "自动刷新，间隔（分钟）:"
        Me.nudTX_Dsh_auto_refert_minute.Location = New System.Drawing.Point(590, 9)
        Me.nudTX_Dsh_auto_refert_minute.Name = "nudTX_Dsh_auto_refert_minute"
        Me.nudTX_Dsh_auto_refert_minute.Size = New System.Drawing.Size(60, 21)
        Me.nudTX_Dsh_auto_refert_minute.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTX_Dsh_auto_refert_minute.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.pandj.Controls.Add(Me.chkTX_Dsh_software_start)
        Me.pandj.Controls.Add(Me.chkTX_Dsh_disp_Noshqx_ywdj)
        Me.pandj.Controls.Add(Me.chkTX_Dsh_auto_refert)
        Me.pandj.Controls.Add(Me.nudTX_Dsh_auto_refert_minute)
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
        'frmreport_dsh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmreport_dsh"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "待审核业务提醒"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_find.ResumeLayout(False)
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        CType(Me.nudTX_Dsh_auto_refert_minute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents chkTX_Dsh_software_start As System.Windows.Forms.CheckBox
    Friend WithEvents chkTX_Dsh_disp_Noshqx_ywdj As System.Windows.Forms.CheckBox
    Friend WithEvents chkTX_Dsh_auto_refert As System.Windows.Forms.CheckBox
    Friend WithEvents nudTX_Dsh_auto_refert_minute As System.Windows.Forms.NumericUpDown
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Timer_dsh As System.Windows.Forms.Timer
End Class
