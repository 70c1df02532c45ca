<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFrom_djbh_in
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.lbywlx = New System.Windows.Forms.Label()
        Me.cmbywlx = New System.Windows.Forms.ComboBox()
        Me.lbdjbh = New System.Windows.Forms.Label()
        Me.txtdjbh = New System.Windows.Forms.TextBox()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbywlx
        '
        Me.lbywlx.AutoSize = True
        Me.lbywlx.Location = New System.Drawing.Point(20, 24)
        Me.lbywlx.Name = "lbywlx"
        Me.lbywlx.Size = New System.Drawing.Size(65, 12)
        Me.lbywlx.Text = "业务类型:"
        '
        'cmbywlx
        '
        Me.cmbywlx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbywlx.Location = New System.Drawing.Point(95, 20)
        Me.cmbywlx.Name = "cmbywlx"
        Me.cmbywlx.Size = New System.Drawing.Size(200, 20)
        Me.cmbywlx.TabIndex = 0
        '
        'lbdjbh
        '
        Me.lbdjbh.AutoSize = True
        Me.lbdjbh.Location = New System.Drawing.Point(20, 60)
        Me.lbdjbh.Name = "lbdjbh"
        Me.lbdjbh.Size = New System.Drawing.Size(65, 12)
        Me.lbdjbh.Text = "单据编号:"
        '
        'txtdjbh
        '
        Me.txtdjbh.Location = New System.Drawing.Point(95, 56)
        Me.txtdjbh.Name = "txtdjbh"
        Me.txtdjbh.Size = New System.Drawing.Size(200, 21)
        Me.txtdjbh.TabIndex = 1
        '
        'btnselect
        '
        Me.btnselect.Location = New System.Drawing.Point(300, 55)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(60, 23)
        Me.btnselect.TabIndex = 2
        Me.btnselect.Text = "选择..."
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(150, 100)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 30)
        Me.BtnOk.TabIndex = 3
        Me.BtnOk.Text = "确定"
        '
        'Btnclose
        '
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Location = New System.Drawing.Point(260, 100)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 30)
        Me.Btnclose.TabIndex = 4
        Me.Btnclose.Text = "取消"
        '
        'frmFrom_djbh_in
        '
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(380, 150)
        Me.Controls.Add(Me.lbywlx)
        Me.Controls.Add(Me.cmbywlx)
        Me.Controls.Add(Me.lbdjbh)
        Me.Controls.Add(Me.txtdjbh)
        Me.Controls.Add(Me.btnselect)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFrom_djbh_in"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "从业务单据导入"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbywlx As System.Windows.Forms.Label
    Friend WithEvents cmbywlx As System.Windows.Forms.ComboBox
    Friend WithEvents lbdjbh As System.Windows.Forms.Label
    Friend WithEvents txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents btnselect As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
