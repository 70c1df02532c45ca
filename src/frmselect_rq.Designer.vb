<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmselect_rq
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
        Me.lbmc = New System.Windows.Forms.Label()
        Me.dtprq = New System.Windows.Forms.DateTimePicker()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbmc
        '
        Me.lbmc.Location = New System.Drawing.Point(15, 22)
        Me.lbmc.Name = "lbmc"
        Me.lbmc.Size = New System.Drawing.Size(90, 20)
        Me.lbmc.TabIndex = 0
        Me.lbmc.Text = "日期:"
        '
        'dtprq
        '
        Me.dtprq.Location = New System.Drawing.Point(110, 18)
        Me.dtprq.Name = "dtprq"
        Me.dtprq.Size = New System.Drawing.Size(200, 21)
        Me.dtprq.TabIndex = 1
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(130, 65)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 2
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(225, 65)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 3
        Me.Btnclose.Text = "取消"
        '
        'frmselect_rq
        '
        Me.ClientSize = New System.Drawing.Size(330, 110)
        Me.Controls.Add(Me.lbmc)
        Me.Controls.Add(Me.dtprq)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frmselect_rq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择日期"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbmc As System.Windows.Forms.Label
    Friend WithEvents dtprq As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
