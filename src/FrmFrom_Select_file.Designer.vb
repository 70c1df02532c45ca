<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFrom_Select_file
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
        Me.LBmain = New System.Windows.Forms.Label()
        Me.LBfile = New System.Windows.Forms.Label()
        Me.TxtPath_Filename = New System.Windows.Forms.TextBox()
        Me.Btnselect_filename = New System.Windows.Forms.Button()
        Me.LBreadme = New System.Windows.Forms.Label()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBmain
        '
        Me.LBmain.Location = New System.Drawing.Point(15, 12)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(430, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "选择要导入的文件"
        '
        'LBfile
        '
        Me.LBfile.Location = New System.Drawing.Point(15, 48)
        Me.LBfile.Name = "LBfile"
        Me.LBfile.Size = New System.Drawing.Size(70, 20)
        Me.LBfile.TabIndex = 1
        Me.LBfile.Text = "文件:"
        '
        'TxtPath_Filename
        '
        Me.TxtPath_Filename.Location = New System.Drawing.Point(90, 44)
        Me.TxtPath_Filename.Name = "TxtPath_Filename"
        Me.TxtPath_Filename.Size = New System.Drawing.Size(310, 21)
        Me.TxtPath_Filename.TabIndex = 2
        '
        'Btnselect_filename
        '
        Me.Btnselect_filename.Location = New System.Drawing.Point(405, 43)
        Me.Btnselect_filename.Name = "Btnselect_filename"
        Me.Btnselect_filename.Size = New System.Drawing.Size(40, 23)
        Me.Btnselect_filename.TabIndex = 3
        Me.Btnselect_filename.Text = "..."
        '
        'LBreadme
        '
        Me.LBreadme.Location = New System.Drawing.Point(15, 80)
        Me.LBreadme.Name = "LBreadme"
        Me.LBreadme.Size = New System.Drawing.Size(300, 20)
        Me.LBreadme.TabIndex = 4
        '
        'btnlook
        '
        Me.btnlook.Location = New System.Drawing.Point(15, 120)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(120, 28)
        Me.btnlook.TabIndex = 5
        Me.btnlook.Text = "查看格式范例"
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(265, 120)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 6
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(360, 120)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 7
        Me.Btnclose.Text = "取消"
        '
        'FrmFrom_Select_file
        '
        Me.ClientSize = New System.Drawing.Size(460, 170)
        Me.Controls.Add(Me.LBmain)
        Me.Controls.Add(Me.LBfile)
        Me.Controls.Add(Me.TxtPath_Filename)
        Me.Controls.Add(Me.Btnselect_filename)
        Me.Controls.Add(Me.LBreadme)
        Me.Controls.Add(Me.btnlook)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "FrmFrom_Select_file"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择文件"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents LBfile As System.Windows.Forms.Label
    Friend WithEvents TxtPath_Filename As System.Windows.Forms.TextBox
    Friend WithEvents Btnselect_filename As System.Windows.Forms.Button
    Friend WithEvents LBreadme As System.Windows.Forms.Label
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
