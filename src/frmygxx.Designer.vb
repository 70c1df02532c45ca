<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmygxx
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Txtgh = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Txtxm = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbXL = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbusergroup = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtPass = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtPass2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Txtlxdh = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DTPrzrq = New System.Windows.Forms.DateTimePicker()
        Me.Chkyx = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Txtjj = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ChkLstCk = New System.Windows.Forms.CheckedListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ChkLstGys = New System.Windows.Forms.CheckedListBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ChkLstKh = New System.Windows.Forms.CheckedListBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Text = "工号："
        Me.Label1.Name = "Label1"
        '
        'Txtgh
        '
        Me.Txtgh.Location = New System.Drawing.Point(90, 15)
        Me.Txtgh.Size = New System.Drawing.Size(180, 21)
        Me.Txtgh.Name = "Txtgh"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 50)
        Me.Label2.Text = "姓名："
        Me.Label2.Name = "Label2"
        '
        'Txtxm
        '
        Me.Txtxm.Location = New System.Drawing.Point(90, 47)
        Me.Txtxm.Size = New System.Drawing.Size(180, 21)
        Me.Txtxm.Name = "Txtxm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 82)
        Me.Label3.Text = "部门："
        Me.Label3.Name = "Label3"
        '
        'CmbXL
        '
        Me.CmbXL.Location = New System.Drawing.Point(90, 79)
        Me.CmbXL.Size = New System.Drawing.Size(180, 21)
        Me.CmbXL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CmbXL.Name = "CmbXL"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 114)
        Me.Label4.Text = "用户组："
        Me.Label4.Name = "Label4"
        '
        'cmbusergroup
        '
        Me.cmbusergroup.Location = New System.Drawing.Point(90, 111)
        Me.cmbusergroup.Size = New System.Drawing.Size(180, 21)
        Me.cmbusergroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbusergroup.Name = "cmbusergroup"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 146)
        Me.Label5.Text = "密码："
        Me.Label5.Name = "Label5"
        '
        'TxtPass
        '
        Me.TxtPass.Location = New System.Drawing.Point(90, 143)
        Me.TxtPass.Size = New System.Drawing.Size(180, 21)
        Me.TxtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPass.Name = "TxtPass"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 178)
        Me.Label6.Text = "确认密码："
        Me.Label6.Name = "Label6"
        '
        'TxtPass2
        '
        Me.TxtPass2.Location = New System.Drawing.Point(90, 175)
        Me.TxtPass2.Size = New System.Drawing.Size(180, 21)
        Me.TxtPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPass2.Name = "TxtPass2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 210)
        Me.Label7.Text = "联系电话："
        Me.Label7.Name = "Label7"
        '
        'Txtlxdh
        '
        Me.Txtlxdh.Location = New System.Drawing.Point(90, 207)
        Me.Txtlxdh.Size = New System.Drawing.Size(180, 21)
        Me.Txtlxdh.Name = "Txtlxdh"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 242)
        Me.Label8.Text = "入职日期："
        Me.Label8.Name = "Label8"
        '
        'DTPrzrq
        '
        Me.DTPrzrq.Location = New System.Drawing.Point(90, 239)
        Me.DTPrzrq.Size = New System.Drawing.Size(180, 21)
        Me.DTPrzrq.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPrzrq.Name = "DTPrzrq"
        '
        'Chkyx
        '
        Me.Chkyx.AutoSize = True
        Me.Chkyx.Location = New System.Drawing.Point(90, 271)
        Me.Chkyx.Text = "有效"
        Me.Chkyx.Checked = True
        Me.Chkyx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chkyx.Name = "Chkyx"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 304)
        Me.Label9.Text = "简介："
        Me.Label9.Name = "Label9"
        '
        'Txtjj
        '
        Me.Txtjj.Location = New System.Drawing.Point(90, 301)
        Me.Txtjj.Size = New System.Drawing.Size(180, 60)
        Me.Txtjj.Multiline = True
        Me.Txtjj.Name = "Txtjj"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(300, 18)
        Me.Label10.Text = "可操作的仓库："
        Me.Label10.Name = "Label10"
        '
        'ChkLstCk
        '
        Me.ChkLstCk.CheckOnClick = True
        Me.ChkLstCk.Location = New System.Drawing.Point(300, 40)
        Me.ChkLstCk.Size = New System.Drawing.Size(170, 300)
        Me.ChkLstCk.Name = "ChkLstCk"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(485, 18)
        Me.Label11.Text = "可操作的供应商类别："
        Me.Label11.Name = "Label11"
        '
        'ChkLstGys
        '
        Me.ChkLstGys.CheckOnClick = True
        Me.ChkLstGys.Location = New System.Drawing.Point(485, 40)
        Me.ChkLstGys.Size = New System.Drawing.Size(170, 300)
        Me.ChkLstGys.Name = "ChkLstGys"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(670, 18)
        Me.Label12.Text = "可操作的客户地区："
        Me.Label12.Name = "Label12"
        '
        'ChkLstKh
        '
        Me.ChkLstKh.CheckOnClick = True
        Me.ChkLstKh.Location = New System.Drawing.Point(670, 40)
        Me.ChkLstKh.Size = New System.Drawing.Size(170, 300)
        Me.ChkLstKh.Name = "ChkLstKh"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(560, 355)
        Me.BtnSave.Size = New System.Drawing.Size(90, 28)
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        Me.BtnSave.Name = "BtnSave"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(665, 355)
        Me.Btnclose.Size = New System.Drawing.Size(90, 28)
        Me.Btnclose.Text = "取消"
        Me.Btnclose.UseVisualStyleBackColor = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Name = "Btnclose"
        '
        'frmygxx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 395)
        Me.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.ChkLstKh)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ChkLstGys)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ChkLstCk)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Txtjj)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Chkyx)
        Me.Controls.Add(Me.DTPrzrq)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Txtlxdh)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtPass2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtPass)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbusergroup)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmbXL)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Txtxm)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Txtgh)
        Me.Controls.Add(Me.Label1)
        Me.CancelButton = Me.Btnclose
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmygxx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "员工信息"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txtgh As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Txtxm As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbXL As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbusergroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPass As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPass2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Txtlxdh As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DTPrzrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Chkyx As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Txtjj As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkLstCk As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkLstGys As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ChkLstKh As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
