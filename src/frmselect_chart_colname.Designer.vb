<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmselect_chart_colname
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
        Me.cmblb = New System.Windows.Forms.ComboBox()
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
        Me.lbmc.Text = "显示的列:"
        '
        'cmblb
        '
        Me.cmblb.Location = New System.Drawing.Point(110, 18)
        Me.cmblb.Name = "cmblb"
        Me.cmblb.Size = New System.Drawing.Size(200, 20)
        Me.cmblb.TabIndex = 1
        Me.cmblb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        'frmselect_chart_colname
        '
        Me.ClientSize = New System.Drawing.Size(330, 110)
        Me.Controls.Add(Me.lbmc)
        Me.Controls.Add(Me.cmblb)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frmselect_chart_colname"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择图表显示的列"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbmc As System.Windows.Forms.Label
    Friend WithEvents cmblb As System.Windows.Forms.ComboBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
