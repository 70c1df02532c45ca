<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmlb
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
        Me.TV = New System.Windows.Forms.TreeView()
        Me.PanEdit = New System.Windows.Forms.Panel()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.btnadd_son = New System.Windows.Forms.Button()
        Me.btnchg = New System.Windows.Forms.Button()
        Me.btndel = New System.Windows.Forms.Button()
        Me.btnup = New System.Windows.Forms.Button()
        Me.btndown = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TV
        '
        Me.TV.Location = New System.Drawing.Point(10, 10)
        Me.TV.Name = "TV"
        Me.TV.Size = New System.Drawing.Size(240, 360)
        Me.TV.TabIndex = 0
        Me.TV.HideSelection = False
        '
        'PanEdit
        '
        Me.PanEdit.Location = New System.Drawing.Point(255, 10)
        Me.PanEdit.Name = "PanEdit"
        Me.PanEdit.Size = New System.Drawing.Size(160, 300)
        Me.PanEdit.TabIndex = 1
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(5, 5)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(150, 21)
        Me.txtname.TabIndex = 2
        '
        'btnadd
        '
        Me.btnadd.Location = New System.Drawing.Point(5, 35)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(150, 26)
        Me.btnadd.TabIndex = 3
        Me.btnadd.Text = "增加同级类别"
        '
        'btnadd_son
        '
        Me.btnadd_son.Location = New System.Drawing.Point(5, 65)
        Me.btnadd_son.Name = "btnadd_son"
        Me.btnadd_son.Size = New System.Drawing.Size(150, 26)
        Me.btnadd_son.TabIndex = 4
        Me.btnadd_son.Text = "增加下级类别"
        '
        'btnchg
        '
        Me.btnchg.Location = New System.Drawing.Point(5, 95)
        Me.btnchg.Name = "btnchg"
        Me.btnchg.Size = New System.Drawing.Size(150, 26)
        Me.btnchg.TabIndex = 5
        Me.btnchg.Text = "修改名称"
        '
        'btndel
        '
        Me.btndel.Location = New System.Drawing.Point(5, 125)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(150, 26)
        Me.btndel.TabIndex = 6
        Me.btndel.Text = "删除"
        '
        'btnup
        '
        Me.btnup.Location = New System.Drawing.Point(5, 165)
        Me.btnup.Name = "btnup"
        Me.btnup.Size = New System.Drawing.Size(150, 26)
        Me.btnup.TabIndex = 7
        Me.btnup.Text = "上移 ▲"
        '
        'btndown
        '
        Me.btndown.Location = New System.Drawing.Point(5, 195)
        Me.btndown.Name = "btndown"
        Me.btndown.Size = New System.Drawing.Size(150, 26)
        Me.btndown.TabIndex = 8
        Me.btndown.Text = "下移 ▼"
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(230, 380)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 9
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(325, 380)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 10
        Me.Btnclose.Text = "关闭"
        '
        'frmlb
        '
        Me.ClientSize = New System.Drawing.Size(420, 420)
        Me.PanEdit.Controls.Add(Me.txtname)
        Me.PanEdit.Controls.Add(Me.btnadd)
        Me.PanEdit.Controls.Add(Me.btnadd_son)
        Me.PanEdit.Controls.Add(Me.btnchg)
        Me.PanEdit.Controls.Add(Me.btndel)
        Me.PanEdit.Controls.Add(Me.btnup)
        Me.PanEdit.Controls.Add(Me.btndown)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.PanEdit)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmlb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "类别"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents PanEdit As System.Windows.Forms.Panel
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents btnadd_son As System.Windows.Forms.Button
    Friend WithEvents btnchg As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btnup As System.Windows.Forms.Button
    Friend WithEvents btndown As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
