<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_yg_gzd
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
        Me.DTPny = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtdjbz = New System.Windows.Forms.TextBox()
        Me.lbhj = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Pantop.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "年月："
        Me.DTPny.CustomFormat = "yyyy年MM月"
        Me.DTPny.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPny.Location = New System.Drawing.Point(56, 11)
        Me.DTPny.Name = "DTPny"
        Me.DTPny.Size = New System.Drawing.Size(110, 21)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(180, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "备注："
        Me.txtdjbz.Location = New System.Drawing.Point(224, 11)
        Me.txtdjbz.Name = "txtdjbz"
        Me.txtdjbz.Size = New System.Drawing.Size(220, 21)
        Me.lbhj.AutoSize = True
        Me.lbhj.Location = New System.Drawing.Point(460, 15)
        Me.lbhj.Name = "lbhj"
        Me.BtnSave.Location = New System.Drawing.Point(640, 9)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(70, 26)
        Me.BtnSave.Text = "保存"
        Me.Btnclose.Location = New System.Drawing.Point(716, 9)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(70, 26)
        Me.Btnclose.Text = "关闭"
        Me.Pantop.Controls.Add(Me.Label1)
        Me.Pantop.Controls.Add(Me.DTPny)
        Me.Pantop.Controls.Add(Me.Label2)
        Me.Pantop.Controls.Add(Me.txtdjbz)
        Me.Pantop.Controls.Add(Me.lbhj)
        Me.Pantop.Controls.Add(Me.BtnSave)
        Me.Pantop.Controls.Add(Me.Btnclose)
        Me.Pantop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pantop.Name = "Pantop"
        Me.Pantop.Size = New System.Drawing.Size(800, 44)
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pantop)
        Me.Name = "frmyw_yg_gzd"
        Me.Text = "录入工资单"
        Me.Pantop.ResumeLayout(False)
        Me.Pantop.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Pantop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTPny As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtdjbz As System.Windows.Forms.TextBox
    Friend WithEvents lbhj As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
