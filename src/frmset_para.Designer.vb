<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset_para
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
        Me.colname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colval = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panbtn = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panbtn.SuspendLayout()
        Me.SuspendLayout()
        Me.colname.HeaderText = "参数名"
        Me.colname.Name = "参数名"
        Me.colname.ReadOnly = True
        Me.colname.Width = 260
        Me.colval.HeaderText = "值"
        Me.colval.Name = "值"
        Me.colval.Width = 300
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colname, Me.colval})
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
        Me.Name = "frmset_para"
        Me.Text = "系统参数"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panbtn.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents colname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colval As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panbtn As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
End Class
