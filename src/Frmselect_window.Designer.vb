<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmselect_window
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
        Me.btnall = New System.Windows.Forms.Button()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnall
        '
        Me.btnall.Location = New System.Drawing.Point(15, 25)
        Me.btnall.Name = "btnall"
        Me.btnall.Size = New System.Drawing.Size(95, 30)
        Me.btnall.TabIndex = 0
        Me.btnall.Text = "所有"
        '
        'btnselect
        '
        Me.btnselect.Location = New System.Drawing.Point(118, 25)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(95, 30)
        Me.btnselect.TabIndex = 1
        Me.btnselect.Text = "选中的"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(221, 25)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(95, 30)
        Me.Btnclose.TabIndex = 2
        Me.Btnclose.Text = "取消"
        '
        'Frmselect_window
        '
        Me.ClientSize = New System.Drawing.Size(330, 80)
        Me.Controls.Add(Me.btnall)
        Me.Controls.Add(Me.btnselect)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.CancelButton = Me.Btnclose
        Me.Name = "Frmselect_window"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents btnall As System.Windows.Forms.Button
    Friend WithEvents btnselect As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
