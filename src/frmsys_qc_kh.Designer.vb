<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsys_qc_kh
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
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.colbh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colmc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panbtn = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panbtn.SuspendLayout()
        Me.SuspendLayout()
        Me.colbh.HeaderText = "客户编号"
        Me.colbh.Name = "客户编号"
        Me.colbh.ReadOnly = True
        Me.colmc.HeaderText = "客户名称"
        Me.colmc.Name = "客户名称"
        Me.colmc.ReadOnly = True
        Me.colmc.Width = 240
        Me.colje.HeaderText = "期初应收款"
        Me.colje.Name = "期初应收款"
        Me.colje.ValueType = GetType(Decimal)
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colbh, Me.colmc, Me.colje})
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.BtnSave.Location = New System.Drawing.Point(10, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 28)
        Me.BtnSave.Text = "保存"
        Me.Btnclose.Location = New System.Drawing.Point(100, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(80, 28)
        Me.Btnclose.Text = "关闭"
        Me.Panbtn.Controls.Add(Me.BtnSave)
        Me.Panbtn.Controls.Add(Me.Btnclose)
        Me.Panbtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panbtn.Name = "Panbtn"
        Me.Panbtn.Size = New System.Drawing.Size(560, 44)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 450)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panbtn)
        Me.Name = "frmsys_qc_kh"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "录入客户的期初应收款"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panbtn.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents colbh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colmc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panbtn As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
