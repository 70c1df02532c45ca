<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDown_Excel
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
        Me.LBreadme = New System.Windows.Forms.Label()
        Me.LKdown = New System.Windows.Forms.LinkLabel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LBreadme
        '
        Me.LBreadme.Location = New System.Drawing.Point(15, 15)
        Me.LBreadme.Name = "LBreadme"
        Me.LBreadme.Size = New System.Drawing.Size(430, 50)
        Me.LBreadme.TabIndex = 0
        Me.LBreadme.Text = "打开Excel文件需要安装 Microsoft Access Database Engine，请从下面的地址下载安装后再重新操作:"
        '
        'LKdown
        '
        Me.LKdown.Location = New System.Drawing.Point(15, 70)
        Me.LKdown.Name = "LKdown"
        Me.LKdown.Size = New System.Drawing.Size(430, 20)
        Me.LKdown.TabIndex = 1
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(360, 105)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 2
        Me.Btnclose.Text = "关闭"
        '
        'FrmDown_Excel
        '
        Me.ClientSize = New System.Drawing.Size(460, 150)
        Me.Controls.Add(Me.LBreadme)
        Me.Controls.Add(Me.LKdown)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDown_Excel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "安装数据引擎"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents LBreadme As System.Windows.Forms.Label
    Friend WithEvents LKdown As System.Windows.Forms.LinkLabel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
