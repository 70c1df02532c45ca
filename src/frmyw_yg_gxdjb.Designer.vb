<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_yg_gxdjb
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
        Me.Pantop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.lbcpmc = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.colgx = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.coldj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colbz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pantop.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "产品编号："
        Me.txtcpbh.Location = New System.Drawing.Point(76, 10)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(130, 21)
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(208, 9)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(28, 23)
        Me.BtnSelect_cpbh.Text = "…"
        Me.lbcpmc.AutoSize = True
        Me.lbcpmc.Location = New System.Drawing.Point(244, 14)
        Me.lbcpmc.Name = "lbcpmc"
        Me.BtnSave.Location = New System.Drawing.Point(420, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(70, 26)
        Me.BtnSave.Text = "保存"
        Me.Btnclose.Location = New System.Drawing.Point(496, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(70, 26)
        Me.Btnclose.Text = "关闭"
        Me.Pantop.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtcpbh, Me.BtnSelect_cpbh, Me.lbcpmc, Me.BtnSave, Me.Btnclose})
        Me.Pantop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pantop.Name = "Pantop"
        Me.Pantop.Size = New System.Drawing.Size(580, 44)
        Me.colgx.HeaderText = "生产工序"
        Me.colgx.Name = "生产工序"
        Me.colgx.Width = 160
        Me.coldj.HeaderText = "单价"
        Me.coldj.Name = "单价"
        Me.colbz.HeaderText = "备注"
        Me.colbz.Name = "备注"
        Me.colbz.Width = 200
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colgx, Me.coldj, Me.colbz})
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 420)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pantop)
        Me.Name = "frmyw_yg_gxdjb"
        Me.Text = "工序单价表"
        Me.Pantop.ResumeLayout(False)
        Me.Pantop.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Pantop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents lbcpmc As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents colgx As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents coldj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colbz As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
