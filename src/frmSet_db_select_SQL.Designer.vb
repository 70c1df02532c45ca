<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSet_db_select_SQL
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbdbtype = New System.Windows.Forms.Label()
        Me.cmbdbtype = New System.Windows.Forms.ComboBox()
        Me.lbserver = New System.Windows.Forms.Label()
        Me.txtserver = New System.Windows.Forms.TextBox()
        Me.lbdbname = New System.Windows.Forms.Label()
        Me.txtdbname = New System.Windows.Forms.TextBox()
        Me.lbuser = New System.Windows.Forms.Label()
        Me.txtuser = New System.Windows.Forms.TextBox()
        Me.lbpass = New System.Windows.Forms.Label()
        Me.txtpass = New System.Windows.Forms.TextBox()
        Me.btntest = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btnaccess = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbdbtype
        '
        Me.lbdbtype.AutoSize = True
        Me.lbdbtype.Location = New System.Drawing.Point(12, 18)
        Me.lbdbtype.Name = "lbdbtype"
        Me.lbdbtype.Size = New System.Drawing.Size(65, 12)
        Me.lbdbtype.TabIndex = 0
        Me.lbdbtype.Text = "数据库类型:"
        '
        'cmbdbtype
        '
        Me.cmbdbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdbtype.Items.AddRange(New Object() {"sqlserver", "SQLExpress"})
        Me.cmbdbtype.Location = New System.Drawing.Point(110, 14)
        Me.cmbdbtype.Name = "cmbdbtype"
        Me.cmbdbtype.Size = New System.Drawing.Size(220, 20)
        Me.cmbdbtype.TabIndex = 1
        '
        'lbserver
        '
        Me.lbserver.AutoSize = True
        Me.lbserver.Location = New System.Drawing.Point(12, 48)
        Me.lbserver.Name = "lbserver"
        Me.lbserver.Size = New System.Drawing.Size(65, 12)
        Me.lbserver.TabIndex = 2
        Me.lbserver.Text = "服务器名称:"
        '
        'txtserver
        '
        Me.txtserver.Location = New System.Drawing.Point(110, 44)
        Me.txtserver.Name = "txtserver"
        Me.txtserver.Size = New System.Drawing.Size(220, 21)
        Me.txtserver.TabIndex = 3
        '
        'lbdbname
        '
        Me.lbdbname.AutoSize = True
        Me.lbdbname.Location = New System.Drawing.Point(12, 78)
        Me.lbdbname.Name = "lbdbname"
        Me.lbdbname.Size = New System.Drawing.Size(65, 12)
        Me.lbdbname.TabIndex = 4
        Me.lbdbname.Text = "数据库名称:"
        '
        'txtdbname
        '
        Me.txtdbname.Location = New System.Drawing.Point(110, 74)
        Me.txtdbname.Name = "txtdbname"
        Me.txtdbname.Size = New System.Drawing.Size(220, 21)
        Me.txtdbname.TabIndex = 5
        '
        'lbuser
        '
        Me.lbuser.AutoSize = True
        Me.lbuser.Location = New System.Drawing.Point(12, 108)
        Me.lbuser.Name = "lbuser"
        Me.lbuser.Size = New System.Drawing.Size(41, 12)
        Me.lbuser.TabIndex = 6
        Me.lbuser.Text = "用户名:"
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(110, 104)
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(220, 21)
        Me.txtuser.TabIndex = 7
        '
        'lbpass
        '
        Me.lbpass.AutoSize = True
        Me.lbpass.Location = New System.Drawing.Point(12, 138)
        Me.lbpass.Name = "lbpass"
        Me.lbpass.Size = New System.Drawing.Size(29, 12)
        Me.lbpass.TabIndex = 8
        Me.lbpass.Text = "密码:"
        '
        'txtpass
        '
        Me.txtpass.Location = New System.Drawing.Point(110, 134)
        Me.txtpass.Name = "txtpass"
        Me.txtpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass.Size = New System.Drawing.Size(220, 21)
        Me.txtpass.TabIndex = 9
        '
        'btntest
        '
        Me.btntest.Location = New System.Drawing.Point(12, 172)
        Me.btntest.Name = "btntest"
        Me.btntest.Size = New System.Drawing.Size(90, 28)
        Me.btntest.TabIndex = 10
        Me.btntest.Text = "&T 测试连接"
        Me.btntest.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(108, 172)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(90, 28)
        Me.btnok.TabIndex = 11
        Me.btnok.Text = "&Y 确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btnaccess
        '
        Me.btnaccess.Location = New System.Drawing.Point(204, 172)
        Me.btnaccess.Name = "btnaccess"
        Me.btnaccess.Size = New System.Drawing.Size(126, 28)
        Me.btnaccess.TabIndex = 12
        Me.btnaccess.Text = "改用Access数据库..."
        Me.btnaccess.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Location = New System.Drawing.Point(336, 172)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 28)
        Me.btnclose.TabIndex = 13
        Me.btnclose.Text = "&X 关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        Me.btnclose.Visible = False
        '
        'frmSet_db_select_SQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(424, 214)
        Me.Controls.Add(Me.lbdbtype)
        Me.Controls.Add(Me.cmbdbtype)
        Me.Controls.Add(Me.lbserver)
        Me.Controls.Add(Me.txtserver)
        Me.Controls.Add(Me.lbdbname)
        Me.Controls.Add(Me.txtdbname)
        Me.Controls.Add(Me.lbuser)
        Me.Controls.Add(Me.txtuser)
        Me.Controls.Add(Me.lbpass)
        Me.Controls.Add(Me.txtpass)
        Me.Controls.Add(Me.btntest)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btnaccess)
        Me.Controls.Add(Me.btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSet_db_select_SQL"
        Me.Text = "SQL Server数据库设置"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbdbtype As System.Windows.Forms.Label
    Friend WithEvents cmbdbtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbserver As System.Windows.Forms.Label
    Friend WithEvents txtserver As System.Windows.Forms.TextBox
    Friend WithEvents lbdbname As System.Windows.Forms.Label
    Friend WithEvents txtdbname As System.Windows.Forms.TextBox
    Friend WithEvents lbuser As System.Windows.Forms.Label
    Friend WithEvents txtuser As System.Windows.Forms.TextBox
    Friend WithEvents lbpass As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents btntest As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btnaccess As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
End Class
