<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSet_gsxx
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
        Me.PanGSXX = New System.Windows.Forms.Panel()
        Me.PanDbType = New System.Windows.Forms.Panel()
        Me.PanJQBH = New System.Windows.Forms.Panel()
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.txtgsmc = New System.Windows.Forms.TextBox()
        Me.lbgs0 = New System.Windows.Forms.Label()
        Me.txtgsdz = New System.Windows.Forms.TextBox()
        Me.lbgs1 = New System.Windows.Forms.Label()
        Me.txtgslxr = New System.Windows.Forms.TextBox()
        Me.lbgs2 = New System.Windows.Forms.Label()
        Me.txtgsdh = New System.Windows.Forms.TextBox()
        Me.lbgs3 = New System.Windows.Forms.Label()
        Me.txtgscz = New System.Windows.Forms.TextBox()
        Me.lbgs4 = New System.Windows.Forms.Label()
        Me.txtgssj = New System.Windows.Forms.TextBox()
        Me.lbgs5 = New System.Windows.Forms.Label()
        Me.txtgsemail = New System.Windows.Forms.TextBox()
        Me.lbgs6 = New System.Windows.Forms.Label()
        Me.txtgshttp = New System.Windows.Forms.TextBox()
        Me.lbgs7 = New System.Windows.Forms.Label()
        Me.txtgskhh = New System.Windows.Forms.TextBox()
        Me.lbgs8 = New System.Windows.Forms.Label()
        Me.txtgszh = New System.Windows.Forms.TextBox()
        Me.lbgs9 = New System.Windows.Forms.Label()
        Me.txtgssh = New System.Windows.Forms.TextBox()
        Me.lbgs10 = New System.Windows.Forms.Label()
        Me.lbdbtype = New System.Windows.Forms.Label()
        Me.cmbDbType = New System.Windows.Forms.ComboBox()
        Me.txtSQLServerName = New System.Windows.Forms.TextBox()
        Me.lbdb0 = New System.Windows.Forms.Label()
        Me.txtSQLDBname = New System.Windows.Forms.TextBox()
        Me.lbdb1 = New System.Windows.Forms.Label()
        Me.txtSQLUsername = New System.Windows.Forms.TextBox()
        Me.lbdb2 = New System.Windows.Forms.Label()
        Me.txtSQLPassword = New System.Windows.Forms.TextBox()
        Me.lbdb3 = New System.Windows.Forms.Label()
        Me.lbjqbh = New System.Windows.Forms.Label()
        Me.txtjqbh = New System.Windows.Forms.TextBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.PanGSXX.SuspendLayout()
        Me.PanDbType.SuspendLayout()
        Me.PanJQBH.SuspendLayout()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        Me.PanGSXX.Controls.Add(Me.lbgs0)
        Me.PanGSXX.Controls.Add(Me.txtgsmc)
        '
        'lbgs0
        '
        Me.lbgs0.AutoSize = True
        Me.lbgs0.Location = New System.Drawing.Point(12, 12)
        Me.lbgs0.Name = "lbgs0"
        Me.lbgs0.Text = "公司名称:"
        '
        'txtgsmc
        '
        Me.txtgsmc.Location = New System.Drawing.Point(90, 8)
        Me.txtgsmc.Name = "txtgsmc"
        Me.txtgsmc.Size = New System.Drawing.Size(300, 21)
        Me.txtgsmc.TabIndex = 0
        Me.PanGSXX.Controls.Add(Me.lbgs1)
        Me.PanGSXX.Controls.Add(Me.txtgsdz)
        '
        'lbgs1
        '
        Me.lbgs1.AutoSize = True
        Me.lbgs1.Location = New System.Drawing.Point(12, 39)
        Me.lbgs1.Name = "lbgs1"
        Me.lbgs1.Text = "公司地址:"
        '
        'txtgsdz
        '
        Me.txtgsdz.Location = New System.Drawing.Point(90, 35)
        Me.txtgsdz.Name = "txtgsdz"
        Me.txtgsdz.Size = New System.Drawing.Size(300, 21)
        Me.txtgsdz.TabIndex = 1
        Me.PanGSXX.Controls.Add(Me.lbgs2)
        Me.PanGSXX.Controls.Add(Me.txtgslxr)
        '
        'lbgs2
        '
        Me.lbgs2.AutoSize = True
        Me.lbgs2.Location = New System.Drawing.Point(12, 66)
        Me.lbgs2.Name = "lbgs2"
        Me.lbgs2.Text = "联系人:"
        '
        'txtgslxr
        '
        Me.txtgslxr.Location = New System.Drawing.Point(90, 62)
        Me.txtgslxr.Name = "txtgslxr"
        Me.txtgslxr.Size = New System.Drawing.Size(300, 21)
        Me.txtgslxr.TabIndex = 2
        Me.PanGSXX.Controls.Add(Me.lbgs3)
        Me.PanGSXX.Controls.Add(Me.txtgsdh)
        '
        'lbgs3
        '
        Me.lbgs3.AutoSize = True
        Me.lbgs3.Location = New System.Drawing.Point(12, 93)
        Me.lbgs3.Name = "lbgs3"
        Me.lbgs3.Text = "电话:"
        '
        'txtgsdh
        '
        Me.txtgsdh.Location = New System.Drawing.Point(90, 89)
        Me.txtgsdh.Name = "txtgsdh"
        Me.txtgsdh.Size = New System.Drawing.Size(300, 21)
        Me.txtgsdh.TabIndex = 3
        Me.PanGSXX.Controls.Add(Me.lbgs4)
        Me.PanGSXX.Controls.Add(Me.txtgscz)
        '
        'lbgs4
        '
        Me.lbgs4.AutoSize = True
        Me.lbgs4.Location = New System.Drawing.Point(12, 120)
        Me.lbgs4.Name = "lbgs4"
        Me.lbgs4.Text = "传真:"
        '
        'txtgscz
        '
        Me.txtgscz.Location = New System.Drawing.Point(90, 116)
        Me.txtgscz.Name = "txtgscz"
        Me.txtgscz.Size = New System.Drawing.Size(300, 21)
        Me.txtgscz.TabIndex = 4
        Me.PanGSXX.Controls.Add(Me.lbgs5)
        Me.PanGSXX.Controls.Add(Me.txtgssj)
        '
        'lbgs5
        '
        Me.lbgs5.AutoSize = True
        Me.lbgs5.Location = New System.Drawing.Point(12, 147)
        Me.lbgs5.Name = "lbgs5"
        Me.lbgs5.Text = "手机:"
        '
        'txtgssj
        '
        Me.txtgssj.Location = New System.Drawing.Point(90, 143)
        Me.txtgssj.Name = "txtgssj"
        Me.txtgssj.Size = New System.Drawing.Size(300, 21)
        Me.txtgssj.TabIndex = 5
        Me.PanGSXX.Controls.Add(Me.lbgs6)
        Me.PanGSXX.Controls.Add(Me.txtgsemail)
        '
        'lbgs6
        '
        Me.lbgs6.AutoSize = True
        Me.lbgs6.Location = New System.Drawing.Point(12, 174)
        Me.lbgs6.Name = "lbgs6"
        Me.lbgs6.Text = "email:"
        '
        'txtgsemail
        '
        Me.txtgsemail.Location = New System.Drawing.Point(90, 170)
        Me.txtgsemail.Name = "txtgsemail"
        Me.txtgsemail.Size = New System.Drawing.Size(300, 21)
        Me.txtgsemail.TabIndex = 6
        Me.PanGSXX.Controls.Add(Me.lbgs7)
        Me.PanGSXX.Controls.Add(Me.txtgshttp)
        '
        'lbgs7
        '
        Me.lbgs7.AutoSize = True
        Me.lbgs7.Location = New System.Drawing.Point(12, 201)
        Me.lbgs7.Name = "lbgs7"
        Me.lbgs7.Text = "网址:"
        '
        'txtgshttp
        '
        Me.txtgshttp.Location = New System.Drawing.Point(90, 197)
        Me.txtgshttp.Name = "txtgshttp"
        Me.txtgshttp.Size = New System.Drawing.Size(300, 21)
        Me.txtgshttp.TabIndex = 7
        Me.PanGSXX.Controls.Add(Me.lbgs8)
        Me.PanGSXX.Controls.Add(Me.txtgskhh)
        '
        'lbgs8
        '
        Me.lbgs8.AutoSize = True
        Me.lbgs8.Location = New System.Drawing.Point(12, 228)
        Me.lbgs8.Name = "lbgs8"
        Me.lbgs8.Text = "开户行:"
        '
        'txtgskhh
        '
        Me.txtgskhh.Location = New System.Drawing.Point(90, 224)
        Me.txtgskhh.Name = "txtgskhh"
        Me.txtgskhh.Size = New System.Drawing.Size(300, 21)
        Me.txtgskhh.TabIndex = 8
        Me.PanGSXX.Controls.Add(Me.lbgs9)
        Me.PanGSXX.Controls.Add(Me.txtgszh)
        '
        'lbgs9
        '
        Me.lbgs9.AutoSize = True
        Me.lbgs9.Location = New System.Drawing.Point(12, 255)
        Me.lbgs9.Name = "lbgs9"
        Me.lbgs9.Text = "帐号:"
        '
        'txtgszh
        '
        Me.txtgszh.Location = New System.Drawing.Point(90, 251)
        Me.txtgszh.Name = "txtgszh"
        Me.txtgszh.Size = New System.Drawing.Size(300, 21)
        Me.txtgszh.TabIndex = 9
        Me.PanGSXX.Controls.Add(Me.lbgs10)
        Me.PanGSXX.Controls.Add(Me.txtgssh)
        '
        'lbgs10
        '
        Me.lbgs10.AutoSize = True
        Me.lbgs10.Location = New System.Drawing.Point(12, 282)
        Me.lbgs10.Name = "lbgs10"
        Me.lbgs10.Text = "税号:"
        '
        'txtgssh
        '
        Me.txtgssh.Location = New System.Drawing.Point(90, 278)
        Me.txtgssh.Name = "txtgssh"
        Me.txtgssh.Size = New System.Drawing.Size(300, 21)
        Me.txtgssh.TabIndex = 10
        '
        'PanGSXX
        '
        Me.PanGSXX.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanGSXX.Name = "PanGSXX"
        Me.PanGSXX.Size = New System.Drawing.Size(414, 311)
        Me.PanGSXX.TabIndex = 0
        Me.PanDbType.Controls.Add(Me.lbdbtype)
        Me.PanDbType.Controls.Add(Me.cmbDbType)
        '
        'lbdbtype
        '
        Me.lbdbtype.AutoSize = True
        Me.lbdbtype.Location = New System.Drawing.Point(12, 12)
        Me.lbdbtype.Name = "lbdbtype"
        Me.lbdbtype.Text = "数据库类型:"
        '
        'cmbDbType
        '
        Me.cmbDbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDbType.Items.AddRange(New Object() {"access", "sqlserver"})
        Me.cmbDbType.Location = New System.Drawing.Point(90, 8)
        Me.cmbDbType.Name = "cmbDbType"
        Me.cmbDbType.Size = New System.Drawing.Size(150, 20)
        Me.cmbDbType.TabIndex = 0
        Me.PanDbType.Controls.Add(Me.lbdb0)
        Me.PanDbType.Controls.Add(Me.txtSQLServerName)
        '
        'lbdb0
        '
        Me.lbdb0.AutoSize = True
        Me.lbdb0.Location = New System.Drawing.Point(12, 39)
        Me.lbdb0.Name = "lbdb0"
        Me.lbdb0.Text = "服务器名:"
        '
        'txtSQLServerName
        '
        Me.txtSQLServerName.Location = New System.Drawing.Point(90, 35)
        Me.txtSQLServerName.Name = "txtSQLServerName"
        Me.txtSQLServerName.Size = New System.Drawing.Size(200, 21)
        Me.txtSQLServerName.TabIndex = 1
        Me.PanDbType.Controls.Add(Me.lbdb1)
        Me.PanDbType.Controls.Add(Me.txtSQLDBname)
        '
        'lbdb1
        '
        Me.lbdb1.AutoSize = True
        Me.lbdb1.Location = New System.Drawing.Point(12, 66)
        Me.lbdb1.Name = "lbdb1"
        Me.lbdb1.Text = "数据库名:"
        '
        'txtSQLDBname
        '
        Me.txtSQLDBname.Location = New System.Drawing.Point(90, 62)
        Me.txtSQLDBname.Name = "txtSQLDBname"
        Me.txtSQLDBname.Size = New System.Drawing.Size(200, 21)
        Me.txtSQLDBname.TabIndex = 2
        Me.PanDbType.Controls.Add(Me.lbdb2)
        Me.PanDbType.Controls.Add(Me.txtSQLUsername)
        '
        'lbdb2
        '
        Me.lbdb2.AutoSize = True
        Me.lbdb2.Location = New System.Drawing.Point(12, 93)
        Me.lbdb2.Name = "lbdb2"
        Me.lbdb2.Text = "用户名:"
        '
        'txtSQLUsername
        '
        Me.txtSQLUsername.Location = New System.Drawing.Point(90, 89)
        Me.txtSQLUsername.Name = "txtSQLUsername"
        Me.txtSQLUsername.Size = New System.Drawing.Size(200, 21)
        Me.txtSQLUsername.TabIndex = 3
        Me.PanDbType.Controls.Add(Me.lbdb3)
        Me.PanDbType.Controls.Add(Me.txtSQLPassword)
        '
        'lbdb3
        '
        Me.lbdb3.AutoSize = True
        Me.lbdb3.Location = New System.Drawing.Point(12, 120)
        Me.lbdb3.Name = "lbdb3"
        Me.lbdb3.Text = "密码:"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Location = New System.Drawing.Point(90, 116)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.Size = New System.Drawing.Size(200, 21)
        Me.txtSQLPassword.TabIndex = 4
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'PanDbType
        '
        Me.PanDbType.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanDbType.Name = "PanDbType"
        Me.PanDbType.Size = New System.Drawing.Size(414, 149)
        Me.PanDbType.TabIndex = 1
        Me.PanJQBH.Controls.Add(Me.lbjqbh)
        Me.PanJQBH.Controls.Add(Me.txtjqbh)
        '
        'lbjqbh
        '
        Me.lbjqbh.AutoSize = True
        Me.lbjqbh.Location = New System.Drawing.Point(12, 12)
        Me.lbjqbh.Name = "lbjqbh"
        Me.lbjqbh.Text = "机器编号:"
        '
        'txtjqbh
        '
        Me.txtjqbh.Location = New System.Drawing.Point(90, 8)
        Me.txtjqbh.Name = "txtjqbh"
        Me.txtjqbh.Size = New System.Drawing.Size(100, 21)
        Me.txtjqbh.TabIndex = 0
        '
        'PanJQBH
        '
        Me.PanJQBH.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanJQBH.Name = "PanJQBH"
        Me.PanJQBH.Size = New System.Drawing.Size(414, 38)
        Me.PanJQBH.TabIndex = 2
        Me.PanBtn.Controls.Add(Me.BtnSave)
        Me.PanBtn.Controls.Add(Me.Btnclose)
        '
        'PanBtn
        '
        Me.PanBtn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(414, 40)
        Me.PanBtn.TabIndex = 3
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(210, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(90, 25)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(310, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 25)
        Me.Btnclose.TabIndex = 1
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'FrmSet_gsxx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(414, 538)
        Me.Controls.Add(Me.PanJQBH)
        Me.Controls.Add(Me.PanDbType)
        Me.Controls.Add(Me.PanGSXX)
        Me.Controls.Add(Me.PanBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSet_gsxx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "公司信息"
        Me.PanGSXX.ResumeLayout(False)
        Me.PanGSXX.PerformLayout()
        Me.PanDbType.ResumeLayout(False)
        Me.PanDbType.PerformLayout()
        Me.PanJQBH.ResumeLayout(False)
        Me.PanJQBH.PerformLayout()
        Me.PanBtn.ResumeLayout(False)
        Me.PanBtn.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanGSXX As System.Windows.Forms.Panel
    Friend WithEvents PanDbType As System.Windows.Forms.Panel
    Friend WithEvents PanJQBH As System.Windows.Forms.Panel
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents txtgsmc As System.Windows.Forms.TextBox
    Friend WithEvents lbgs0 As System.Windows.Forms.Label
    Friend WithEvents txtgsdz As System.Windows.Forms.TextBox
    Friend WithEvents lbgs1 As System.Windows.Forms.Label
    Friend WithEvents txtgslxr As System.Windows.Forms.TextBox
    Friend WithEvents lbgs2 As System.Windows.Forms.Label
    Friend WithEvents txtgsdh As System.Windows.Forms.TextBox
    Friend WithEvents lbgs3 As System.Windows.Forms.Label
    Friend WithEvents txtgscz As System.Windows.Forms.TextBox
    Friend WithEvents lbgs4 As System.Windows.Forms.Label
    Friend WithEvents txtgssj As System.Windows.Forms.TextBox
    Friend WithEvents lbgs5 As System.Windows.Forms.Label
    Friend WithEvents txtgsemail As System.Windows.Forms.TextBox
    Friend WithEvents lbgs6 As System.Windows.Forms.Label
    Friend WithEvents txtgshttp As System.Windows.Forms.TextBox
    Friend WithEvents lbgs7 As System.Windows.Forms.Label
    Friend WithEvents txtgskhh As System.Windows.Forms.TextBox
    Friend WithEvents lbgs8 As System.Windows.Forms.Label
    Friend WithEvents txtgszh As System.Windows.Forms.TextBox
    Friend WithEvents lbgs9 As System.Windows.Forms.Label
    Friend WithEvents txtgssh As System.Windows.Forms.TextBox
    Friend WithEvents lbgs10 As System.Windows.Forms.Label
    Friend WithEvents lbdbtype As System.Windows.Forms.Label
    Friend WithEvents cmbDbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSQLServerName As System.Windows.Forms.TextBox
    Friend WithEvents lbdb0 As System.Windows.Forms.Label
    Friend WithEvents txtSQLDBname As System.Windows.Forms.TextBox
    Friend WithEvents lbdb1 As System.Windows.Forms.Label
    Friend WithEvents txtSQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents lbdb2 As System.Windows.Forms.Label
    Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents lbdb3 As System.Windows.Forms.Label
    Friend WithEvents lbjqbh As System.Windows.Forms.Label
    Friend WithEvents txtjqbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
