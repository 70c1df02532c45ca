<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmselect_lb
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
        Me.BtnLb_GEt = New System.Windows.Forms.Button()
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
        Me.lbmc.Text = "类别:"
        '
        'cmblb
        '
        Me.cmblb.Location = New System.Drawing.Point(110, 18)
        Me.cmblb.Name = "cmblb"
        Me.cmblb.Size = New System.Drawing.Size(200, 20)
        Me.cmblb.TabIndex = 1
        Me.cmblb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'BtnLb_GEt
        '
        Me.BtnLb_GEt.Location = New System.Drawing.Point(315, 17)
        Me.BtnLb_GEt.Name = "BtnLb_GEt"
        Me.BtnLb_GEt.Size = New System.Drawing.Size(30, 23)
        Me.BtnLb_GEt.TabIndex = 2
        Me.BtnLb_GEt.Text = "..."
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(160, 65)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(85, 28)
        Me.BtnOk.TabIndex = 3
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(255, 65)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(85, 28)
        Me.Btnclose.TabIndex = 4
        Me.Btnclose.Text = "取消"
        '
        'frmselect_lb
        '
        Me.ClientSize = New System.Drawing.Size(360, 110)
        Me.Controls.Add(Me.lbmc)
        Me.Controls.Add(Me.cmblb)
        Me.Controls.Add(Me.BtnLb_GEt)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.Name = "frmselect_lb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择类别"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbmc As System.Windows.Forms.Label
    Friend WithEvents cmblb As System.Windows.Forms.ComboBox
    Friend WithEvents BtnLb_GEt As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
