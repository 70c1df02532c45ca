<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYgusergroup_Find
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Btnadd = New System.Windows.Forms.Button()
        Me.Btnchg = New System.Windows.Forms.Button()
        Me.Btndel = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBmain
        '
        Me.LBmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBmain.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Size = New System.Drawing.Size(500, 30)
        Me.LBmain.Text = "用户组"
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LBmain.Name = "LBmain"
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.ReadOnly = True
        Me.DGV.MultiSelect = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Location = New System.Drawing.Point(10, 40)
        Me.DGV.Size = New System.Drawing.Size(480, 330)
        Me.DGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV.Name = "DGV"
        '
        'Btnadd
        '
        Me.Btnadd.Location = New System.Drawing.Point(10, 380)
        Me.Btnadd.Size = New System.Drawing.Size(90, 28)
        Me.Btnadd.Text = "增加"
        Me.Btnadd.UseVisualStyleBackColor = True
        Me.Btnadd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btnadd.Name = "Btnadd"
        '
        'Btnchg
        '
        Me.Btnchg.Location = New System.Drawing.Point(110, 380)
        Me.Btnchg.Size = New System.Drawing.Size(90, 28)
        Me.Btnchg.Text = "修改"
        Me.Btnchg.UseVisualStyleBackColor = True
        Me.Btnchg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btnchg.Name = "Btnchg"
        '
        'Btndel
        '
        Me.Btndel.Location = New System.Drawing.Point(210, 380)
        Me.Btndel.Size = New System.Drawing.Size(90, 28)
        Me.Btndel.Text = "删除"
        Me.Btndel.UseVisualStyleBackColor = True
        Me.Btndel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btndel.Name = "Btndel"
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(310, 380)
        Me.btnclose.Size = New System.Drawing.Size(90, 28)
        Me.btnclose.Text = "关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        Me.btnclose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnclose.Name = "btnclose"
        '
        'frmYgusergroup_Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 420)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.Btndel)
        Me.Controls.Add(Me.Btnchg)
        Me.Controls.Add(Me.Btnadd)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.LBmain)
        Me.Name = "frmYgusergroup_Find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户组"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Btnadd As System.Windows.Forms.Button
    Friend WithEvents Btnchg As System.Windows.Forms.Button
    Friend WithEvents Btndel As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
End Class
