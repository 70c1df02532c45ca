<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIn_Data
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIn_Data))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnclose = New System.Windows.Forms.Button()
        Me.BtnIn_txt = New System.Windows.Forms.Button()
        Me.btnIn_ywdj = New System.Windows.Forms.Button()
        Me.BtnIn_xls = New System.Windows.Forms.Button()
        Me.BtnIn_Zzqd = New System.Windows.Forms.Button()
        Me.btnin_scgx = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.SystemColors.Control
        Me.btnclose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnclose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnclose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnclose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnclose.Location = New System.Drawing.Point(0, 180)
        Me.btnclose.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(201, 36)
        Me.btnclose.TabIndex = 6
        Me.btnclose.Text = "取消"
        Me.btnclose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnclose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnclose, "保存后，以后表格都会以此方式显示")
        Me.btnclose.UseVisualStyleBackColor = False
        '
        'BtnIn_txt
        '
        Me.BtnIn_txt.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIn_txt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnIn_txt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnIn_txt.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnIn_txt.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnIn_txt.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnIn_txt.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.BtnIn_txt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnIn_txt.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnIn_txt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_txt.Location = New System.Drawing.Point(0, 0)
        Me.BtnIn_txt.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BtnIn_txt.Name = "BtnIn_txt"
        Me.BtnIn_txt.Size = New System.Drawing.Size(201, 36)
        Me.BtnIn_txt.TabIndex = 0
        Me.BtnIn_txt.Text = "从Txt文件导入"
        Me.BtnIn_txt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_txt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnIn_txt, "将表格列的宽度调整回软件默认的宽度")
        Me.BtnIn_txt.UseVisualStyleBackColor = False
        '
        'btnIn_ywdj
        '
        Me.btnIn_ywdj.BackColor = System.Drawing.SystemColors.Control
        Me.btnIn_ywdj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIn_ywdj.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIn_ywdj.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnIn_ywdj.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnIn_ywdj.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnIn_ywdj.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.btnIn_ywdj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIn_ywdj.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnIn_ywdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIn_ywdj.Location = New System.Drawing.Point(0, 72)
        Me.btnIn_ywdj.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnIn_ywdj.Name = "btnIn_ywdj"
        Me.btnIn_ywdj.Size = New System.Drawing.Size(201, 36)
        Me.btnIn_ywdj.TabIndex = 2
        Me.btnIn_ywdj.Text = "从业务单据导入 ▼"
        Me.btnIn_ywdj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIn_ywdj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIn_ywdj.UseVisualStyleBackColor = False
        '
        'BtnIn_xls
        '
        Me.BtnIn_xls.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIn_xls.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnIn_xls.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnIn_xls.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnIn_xls.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnIn_xls.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnIn_xls.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.BtnIn_xls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnIn_xls.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnIn_xls.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_xls.Location = New System.Drawing.Point(0, 36)
        Me.BtnIn_xls.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BtnIn_xls.Name = "BtnIn_xls"
        Me.BtnIn_xls.Size = New System.Drawing.Size(201, 36)
        Me.BtnIn_xls.TabIndex = 1
        Me.BtnIn_xls.Text = "从Excel文件导入"
        Me.BtnIn_xls.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_xls.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnIn_xls.UseVisualStyleBackColor = False
        '
        'BtnIn_Zzqd
        '
        Me.BtnIn_Zzqd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIn_Zzqd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnIn_Zzqd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnIn_Zzqd.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnIn_Zzqd.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnIn_Zzqd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnIn_Zzqd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.BtnIn_Zzqd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnIn_Zzqd.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnIn_Zzqd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_Zzqd.Location = New System.Drawing.Point(0, 108)
        Me.BtnIn_Zzqd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BtnIn_Zzqd.Name = "BtnIn_Zzqd"
        Me.BtnIn_Zzqd.Size = New System.Drawing.Size(201, 36)
        Me.BtnIn_Zzqd.TabIndex = 3
        Me.BtnIn_Zzqd.Text = "导入组装成品的产品清单"
        Me.BtnIn_Zzqd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnIn_Zzqd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnIn_Zzqd.UseVisualStyleBackColor = False
        '
        'btnin_scgx
        '
        Me.btnin_scgx.BackColor = System.Drawing.SystemColors.Control
        Me.btnin_scgx.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnin_scgx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnin_scgx.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnin_scgx.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnin_scgx.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnin_scgx.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.btnin_scgx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnin_scgx.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnin_scgx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnin_scgx.Location = New System.Drawing.Point(0, 144)
        Me.btnin_scgx.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnin_scgx.Name = "btnin_scgx"
        Me.btnin_scgx.Size = New System.Drawing.Size(201, 36)
        Me.btnin_scgx.TabIndex = 4
        Me.btnin_scgx.Text = "导入生产工序的产品清单"
        Me.btnin_scgx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnin_scgx.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnin_scgx.UseVisualStyleBackColor = False
        '
        'frmIn_Data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(201, 226)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.btnin_scgx)
        Me.Controls.Add(Me.BtnIn_Zzqd)
        Me.Controls.Add(Me.btnIn_ywdj)
        Me.Controls.Add(Me.BtnIn_xls)
        Me.Controls.Add(Me.BtnIn_txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIn_Data"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "导入"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnIn_txt As System.Windows.Forms.Button
    Friend WithEvents btnIn_ywdj As System.Windows.Forms.Button
    Friend WithEvents BtnIn_xls As System.Windows.Forms.Button
    Friend WithEvents BtnIn_Zzqd As System.Windows.Forms.Button
    Friend WithEvents btnin_scgx As System.Windows.Forms.Button
End Class
