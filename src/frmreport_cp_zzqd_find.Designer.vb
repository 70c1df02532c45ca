<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_cp_zzqd_find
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
        Me.btnlooksp = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.pandj = New System.Windows.Forms.Panel()
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.chksubtotal = New System.Windows.Forms.CheckBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.pandj.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.LBmain.Text = "产品组装清单查询"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btnlooksp)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Size = New System.Drawing.Size(1000, 40)
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(90, 32)
        Me.BtnFind.Text = "&F 查询"
        Me.btnlooksp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlooksp.Name = "btnlooksp"
        Me.btnlooksp.Size = New System.Drawing.Size(100, 32)
        Me.btnlooksp.Text = "&L 查看产品"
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
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(10, 2)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(733, 171)
        Me.chksubtotal.AutoSize = True
        Me.chksubtotal.Location = New System.Drawing.Point(10, 180)
        Me.chksubtotal.Name = "chksubtotal"
        Me.chksubtotal.Text = "按成品小计成本金额"
        Me.pandj.Controls.Add(Me.UC_find_windows_sp1)
        Me.pandj.Controls.Add(Me.chksubtotal)
        Me.pandj.Location = New System.Drawing.Point(0, 0)
        Me.pandj.Name = "pandj"
        Me.pandj.Size = New System.Drawing.Size(1000, 205)
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.Gainsboro
        Me.Pan_find.Controls.Add(Me.pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1000, 205)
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
        'frmreport_cp_zzqd_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmreport_cp_zzqd_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品组装清单查询"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_find.ResumeLayout(False)
        Me.pandj.ResumeLayout(False)
        Me.pandj.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnlooksp As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents pandj As System.Windows.Forms.Panel
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents chksubtotal As System.Windows.Forms.CheckBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
