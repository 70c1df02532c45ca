<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_wxxcx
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
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnhelp = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btncls = New System.Windows.Forms.Button()
        Me.btndel = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.btncreat = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.nudTX_Dsh_auto_refert_minute = New System.Windows.Forms.NumericUpDown()
        Me.chkTX_Dsh_auto_refert = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Timer_dsh = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.nudTX_Dsh_auto_refert_minute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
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
        Me.DGV.Location = New System.Drawing.Point(0, 139)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(929, 458)
        Me.DGV.TabIndex = 0
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 10)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(261, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "微信小程序传入待处理单据"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 597)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(929, 103)
        Me.Panel3.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(26, 72)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(329, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "大洋软件提供微信小程序软件进行辅助操作、报表的查询统主"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(26, 52)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(527, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "需要先选择表格中的单据,并点击【填写并生成正式单据】功能转换为正式单据才会影响库存与金额"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(11, 12)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "说明:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(26, 32)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(239, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "表格中的单据记录都在微信小程序中提交的."
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(550, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(75, 30)
        Me.BtnDgvSet.TabIndex = 5
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(929, 40)
        Me.Panmain.TabIndex = 2
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(724, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 30)
        Me.Btnclose.TabIndex = 6
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.btnhelp)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.btncls)
        Me.Panel2.Controls.Add(Me.btndel)
        Me.Panel2.Controls.Add(Me.btnlookdj)
        Me.Panel2.Controls.Add(Me.btncreat)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(858, 40)
        Me.Panel2.TabIndex = 0
        '
        'btnhelp
        '
        Me.btnhelp.AutoSize = True
        Me.btnhelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnhelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnhelp.Location = New System.Drawing.Point(625, 5)
        Me.btnhelp.Name = "btnhelp"
        Me.btnhelp.Size = New System.Drawing.Size(99, 30)
        Me.btnhelp.TabIndex = 9
        Me.btnhelp.Text = "微信小程序"
        Me.btnhelp.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(463, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btncls
        '
        Me.btncls.AutoSize = True
        Me.btncls.Dock = System.Windows.Forms.DockStyle.Left
        Me.btncls.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncls.Location = New System.Drawing.Point(376, 5)
        Me.btncls.Name = "btncls"
        Me.btncls.Size = New System.Drawing.Size(87, 30)
        Me.btncls.TabIndex = 8
        Me.btncls.Text = "删除所有单据"
        Me.btncls.UseVisualStyleBackColor = True
        '
        'btndel
        '
        Me.btndel.AutoSize = True
        Me.btndel.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndel.Location = New System.Drawing.Point(295, 5)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(81, 30)
        Me.btndel.TabIndex = 7
        Me.btndel.Text = "&D 删除单据"
        Me.btndel.UseVisualStyleBackColor = True
        '
        'btnlookdj
        '
        Me.btnlookdj.AutoSize = True
        Me.btnlookdj.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlookdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlookdj.Location = New System.Drawing.Point(214, 5)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(81, 30)
        Me.btnlookdj.TabIndex = 3
        Me.btnlookdj.Text = "&L 查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
        '
        'btncreat
        '
        Me.btncreat.AutoSize = True
        Me.btncreat.Dock = System.Windows.Forms.DockStyle.Left
        Me.btncreat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncreat.Location = New System.Drawing.Point(79, 5)
        Me.btncreat.Name = "btncreat"
        Me.btncreat.Size = New System.Drawing.Size(135, 30)
        Me.btncreat.TabIndex = 1
        Me.btncreat.Text = "&S 填写并生成正式单据"
        Me.btncreat.UseVisualStyleBackColor = True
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
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 40)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(929, 44)
        Me.Pan_btn.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.nudTX_Dsh_auto_refert_minute)
        Me.Panel1.Controls.Add(Me.chkTX_Dsh_auto_refert)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 84)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(929, 55)
        Me.Panel1.TabIndex = 3
        '
        'nudTX_Dsh_auto_refert_minute
        '
        Me.nudTX_Dsh_auto_refert_minute.Location = New System.Drawing.Point(175, 15)
        Me.nudTX_Dsh_auto_refert_minute.Margin = New System.Windows.Forms.Padding(2)
        Me.nudTX_Dsh_auto_refert_minute.Name = "nudTX_Dsh_auto_refert_minute"
        Me.nudTX_Dsh_auto_refert_minute.Size = New System.Drawing.Size(48, 21)
        Me.nudTX_Dsh_auto_refert_minute.TabIndex = 13
        Me.nudTX_Dsh_auto_refert_minute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudTX_Dsh_auto_refert_minute.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkTX_Dsh_auto_refert
        '
        Me.chkTX_Dsh_auto_refert.AutoSize = True
        Me.chkTX_Dsh_auto_refert.Checked = True
        Me.chkTX_Dsh_auto_refert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTX_Dsh_auto_refert.Location = New System.Drawing.Point(14, 20)
        Me.chkTX_Dsh_auto_refert.Margin = New System.Windows.Forms.Padding(2)
        Me.chkTX_Dsh_auto_refert.Name = "chkTX_Dsh_auto_refert"
        Me.chkTX_Dsh_auto_refert.Size = New System.Drawing.Size(162, 16)
        Me.chkTX_Dsh_auto_refert.TabIndex = 12
        Me.chkTX_Dsh_auto_refert.Text = "自动刷新，间隔（分钟）:"
        Me.chkTX_Dsh_auto_refert.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Pan_btn)
        Me.Panel4.Controls.Add(Me.Panmain)
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(929, 700)
        Me.Panel4.TabIndex = 29
        '
        'frmreport_wxxcx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 700)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "frmreport_wxxcx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "微信小程序传入待处理单据"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudTX_Dsh_auto_refert_minute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents btncreat As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Timer_dsh As System.Windows.Forms.Timer
    Friend WithEvents nudTX_Dsh_auto_refert_minute As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTX_Dsh_auto_refert As System.Windows.Forms.CheckBox
    Friend WithEvents btncls As System.Windows.Forms.Button
    Friend WithEvents btnhelp As System.Windows.Forms.Button
End Class
