<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frminfo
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
        Me.LBinfo = New System.Windows.Forms.ListBox()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.btnchg = New System.Windows.Forms.Button()
        Me.btndel = New System.Windows.Forms.Button()
        Me.btnup = New System.Windows.Forms.Button()
        Me.btndown = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBinfo
        '
        Me.LBinfo.Location = New System.Drawing.Point(10, 10)
        Me.LBinfo.Name = "LBinfo"
        Me.LBinfo.Size = New System.Drawing.Size(220, 340)
        Me.LBinfo.TabIndex = 0
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(240, 10)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(150, 21)
        Me.txtname.TabIndex = 1
        '
        'btnadd
        '
        Me.btnadd.Location = New System.Drawing.Point(240, 40)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(150, 26)
        Me.btnadd.TabIndex = 2
        Me.btnadd.Text = "增加"
        '
        'btnchg
        '
        Me.btnchg.Location = New System.Drawing.Point(240, 70)
        Me.btnchg.Name = "btnchg"
        Me.btnchg.Size = New System.Drawing.Size(150, 26)
        Me.btnchg.TabIndex = 3
        Me.btnchg.Text = "修改"
        '
        'btndel
        '
        Me.btndel.Location = New System.Drawing.Point(240, 100)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(150, 26)
        Me.btndel.TabIndex = 4
        Me.btndel.Text = "删除"
        '
        'btnup
        '
        Me.btnup.Location = New System.Drawing.Point(240, 140)
        Me.btnup.Name = "btnup"
        Me.btnup.Size = New System.Drawing.Size(150, 26)
        Me.btnup.TabIndex = 5
        Me.btnup.Text = "上移 ▲"
        '
        'btndown
        '
        Me.btndown.Location = New System.Drawing.Point(240, 170)
        Me.btndown.Name = "btndown"
        Me.btndown.Size = New System.Drawing.Size(150, 26)
        Me.btndown.TabIndex = 6
        Me.btndown.Text = "下移 ▼"
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(210, 360)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 7
        Me.BtnOk.Text = "确定"
        Me.BtnOk.Visible = False
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(305, 360)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 8
        Me.Btnclose.Text = "关闭"
        '
        'Frminfo
        '
        Me.ClientSize = New System.Drawing.Size(400, 400)
        Me.Controls.Add(Me.LBinfo)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.btnadd)
        Me.Controls.Add(Me.btnchg)
        Me.Controls.Add(Me.btndel)
        Me.Controls.Add(Me.btnup)
        Me.Controls.Add(Me.btndown)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frminfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LBinfo As System.Windows.Forms.ListBox
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents btnchg As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btnup As System.Windows.Forms.Button
    Friend WithEvents btndown As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
