<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput_txm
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
        Me.lbcpbh = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.lbsl = New System.Windows.Forms.Label()
        Me.txtsl = New System.Windows.Forms.TextBox()
        Me.lbdj = New System.Windows.Forms.Label()
        Me.txtdj = New System.Windows.Forms.TextBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.LBrec = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lbcpbh
        '
        Me.lbcpbh.AutoSize = True
        Me.lbcpbh.Location = New System.Drawing.Point(15, 20)
        Me.lbcpbh.Name = "lbcpbh"
        Me.lbcpbh.Text = "产品编号/条码:"
        '
        'txtcpbh
        '
        Me.txtcpbh.Location = New System.Drawing.Point(110, 16)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(180, 21)
        Me.txtcpbh.TabIndex = 0
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(295, 15)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(30, 23)
        Me.BtnSelect_cpbh.TabStop = False
        Me.BtnSelect_cpbh.Text = "..."
        '
        'lbsl
        '
        Me.lbsl.AutoSize = True
        Me.lbsl.Location = New System.Drawing.Point(15, 52)
        Me.lbsl.Name = "lbsl"
        Me.lbsl.Text = "数量:"
        '
        'txtsl
        '
        Me.txtsl.Location = New System.Drawing.Point(110, 48)
        Me.txtsl.Name = "txtsl"
        Me.txtsl.Size = New System.Drawing.Size(80, 21)
        Me.txtsl.TabIndex = 1
        '
        'lbdj
        '
        Me.lbdj.AutoSize = True
        Me.lbdj.Location = New System.Drawing.Point(200, 52)
        Me.lbdj.Name = "lbdj"
        Me.lbdj.Text = "单价:"
        '
        'txtdj
        '
        Me.txtdj.Location = New System.Drawing.Point(240, 48)
        Me.txtdj.Name = "txtdj"
        Me.txtdj.Size = New System.Drawing.Size(85, 21)
        Me.txtdj.TabIndex = 2
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(140, 80)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 28)
        Me.BtnOk.TabIndex = 3
        Me.BtnOk.Text = "录入"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(235, 80)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 28)
        Me.Btnclose.TabIndex = 4
        Me.Btnclose.Text = "完成"
        '
        'LBrec
        '
        Me.LBrec.Location = New System.Drawing.Point(15, 118)
        Me.LBrec.Name = "LBrec"
        Me.LBrec.Size = New System.Drawing.Size(310, 160)
        Me.LBrec.TabStop = False
        '
        'frmInput_txm
        '
        Me.ClientSize = New System.Drawing.Size(340, 290)
        Me.Controls.Add(Me.lbcpbh)
        Me.Controls.Add(Me.txtcpbh)
        Me.Controls.Add(Me.BtnSelect_cpbh)
        Me.Controls.Add(Me.lbsl)
        Me.Controls.Add(Me.txtsl)
        Me.Controls.Add(Me.lbdj)
        Me.Controls.Add(Me.txtdj)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.LBrec)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInput_txm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "录入产品"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbcpbh As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents lbsl As System.Windows.Forms.Label
    Friend WithEvents txtsl As System.Windows.Forms.TextBox
    Friend WithEvents lbdj As System.Windows.Forms.Label
    Friend WithEvents txtdj As System.Windows.Forms.TextBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents LBrec As System.Windows.Forms.ListBox
End Class
