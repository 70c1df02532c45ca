<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDOC_Zzsq
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCpbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.LbCpmc = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.BtnAdd_row = New System.Windows.Forms.Button()
        Me.BtnDel_row = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.PanTop.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanTop
        '
        Me.PanTop.Controls.Add(Me.Label1)
        Me.PanTop.Controls.Add(Me.TxtCpbh)
        Me.PanTop.Controls.Add(Me.BtnSelect_cpbh)
        Me.PanTop.Controls.Add(Me.LbCpmc)
        Me.PanTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanTop.Location = New System.Drawing.Point(0, 0)
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(684, 40)
        Me.PanTop.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "成品编号:"
        '
        'TxtCpbh
        '
        Me.TxtCpbh.Location = New System.Drawing.Point(89, 10)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.TxtCpbh.Size = New System.Drawing.Size(150, 21)
        Me.TxtCpbh.TabIndex = 1
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(245, 9)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(40, 23)
        Me.BtnSelect_cpbh.TabIndex = 2
        Me.BtnSelect_cpbh.Text = "F2"
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'LbCpmc
        '
        Me.LbCpmc.AutoSize = True
        Me.LbCpmc.Location = New System.Drawing.Point(300, 14)
        Me.LbCpmc.Name = "LbCpmc"
        Me.LbCpmc.Size = New System.Drawing.Size(0, 12)
        Me.LbCpmc.TabIndex = 3
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Location = New System.Drawing.Point(0, 40)
        Me.DGV.Name = "DGV"
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.Size = New System.Drawing.Size(684, 341)
        Me.DGV.TabIndex = 1
        '
        'PanBtn
        '
        Me.PanBtn.Controls.Add(Me.BtnAdd_row)
        Me.PanBtn.Controls.Add(Me.BtnDel_row)
        Me.PanBtn.Controls.Add(Me.BtnSave)
        Me.PanBtn.Controls.Add(Me.Btnclose)
        Me.PanBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanBtn.Location = New System.Drawing.Point(0, 381)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(684, 40)
        Me.PanBtn.TabIndex = 2
        '
        'BtnAdd_row
        '
        Me.BtnAdd_row.Location = New System.Drawing.Point(12, 8)
        Me.BtnAdd_row.Name = "BtnAdd_row"
        Me.BtnAdd_row.Size = New System.Drawing.Size(100, 25)
        Me.BtnAdd_row.TabIndex = 0
        Me.BtnAdd_row.Text = "&A 增加配件"
        Me.BtnAdd_row.UseVisualStyleBackColor = True
        '
        'BtnDel_row
        '
        Me.BtnDel_row.Location = New System.Drawing.Point(118, 8)
        Me.BtnDel_row.Name = "BtnDel_row"
        Me.BtnDel_row.Size = New System.Drawing.Size(100, 25)
        Me.BtnDel_row.TabIndex = 1
        Me.BtnDel_row.Text = "&D 删除配件"
        Me.BtnDel_row.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(466, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(100, 25)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Location = New System.Drawing.Point(572, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(100, 25)
        Me.Btnclose.TabIndex = 3
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'frmDOC_Zzsq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(684, 421)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.PanBtn)
        Me.Controls.Add(Me.PanTop)
        Me.KeyPreview = True
        Me.Name = "frmDOC_Zzsq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "产品组装关系"
        Me.PanTop.ResumeLayout(False)
        Me.PanTop.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBtn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents LbCpmc As System.Windows.Forms.Label
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents BtnAdd_row As System.Windows.Forms.Button
    Friend WithEvents BtnDel_row As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
