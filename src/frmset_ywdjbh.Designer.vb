<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset_ywdjbh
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
        Me.collx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colqz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colzj = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colws = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.collsh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panbtn = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panbtn.SuspendLayout()
        Me.SuspendLayout()
        Me.collx.HeaderText = "单据类型"
        Me.collx.Name = "单据类型"
        Me.collx.ReadOnly = True
        Me.colqz.HeaderText = "前缀"
        Me.colqz.Name = "前缀"
        Me.colzj.HeaderText = "中间"
        Me.colzj.Name = "中间"
        Me.colws.HeaderText = "流水号位数"
        Me.colws.Name = "流水号位数"
        Me.collsh.HeaderText = "当前流水号"
        Me.collsh.Name = "当前流水号"
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.collx, Me.colqz, Me.colzj, Me.colws, Me.collsh})
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.BtnSave.Location = New System.Drawing.Point(10, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 28)
        Me.BtnSave.Text = "保存"
        Me.Panbtn.Controls.Add(Me.BtnSave)
        Me.Panbtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panbtn.Name = "Panbtn"
        Me.Panbtn.Size = New System.Drawing.Size(600, 44)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 450)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panbtn)
        Me.Name = "frmset_ywdjbh"
        Me.Text = "单据编号"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panbtn.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents collx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colqz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colzj As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colws As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents collsh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panbtn As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
End Class
