<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_find_windows_kh
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.Txtbh = New System.Windows.Forms.TextBox()
        Me.lbf1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Txtmc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbLb = New ComboBoxTreeView()
        Me.Chkinsublb = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Txtdh = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Txtlxr = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Txtdz = New System.Windows.Forms.TextBox()

        Me.SuspendLayout()

        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.Text = "客户编号:"
        '
        'Txtbh
        '
        Me.Txtbh.Location = New System.Drawing.Point(60, 3)
        Me.Txtbh.Name = "Txtbh"
        Me.Txtbh.Size = New System.Drawing.Size(120, 21)
        Me.Txtbh.TabIndex = 0
        '
        'lbf1
        '
        Me.lbf1.AutoSize = True
        Me.lbf1.Location = New System.Drawing.Point(184, 7)
        Me.lbf1.Name = "lbf1"
        Me.lbf1.Size = New System.Drawing.Size(30, 12)
        Me.lbf1.TabIndex = 1
        Me.lbf1.Text = "(F1)"
        Me.lbf1.ForeColor = System.Drawing.Color.Gray
        Me.lbf1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(233, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.Text = "名    称:"
        '
        'Txtmc
        '
        Me.Txtmc.Location = New System.Drawing.Point(290, 3)
        Me.Txtmc.Name = "Txtmc"
        Me.Txtmc.Size = New System.Drawing.Size(160, 21)
        Me.Txtmc.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.Text = "类    别:"
        '
        'CmbLb
        '
        Me.CmbLb.Location = New System.Drawing.Point(60, 29)
        Me.CmbLb.Name = "CmbLb"
        Me.CmbLb.Size = New System.Drawing.Size(110, 21)
        Me.CmbLb.TabIndex = 3
        Me.CmbLb.FormattingEnabled = True
        '
        'Chkinsublb
        '
        Me.Chkinsublb.AutoSize = True
        Me.Chkinsublb.Location = New System.Drawing.Point(173, 31)
        Me.Chkinsublb.Name = "Chkinsublb"
        Me.Chkinsublb.Size = New System.Drawing.Size(60, 16)
        Me.Chkinsublb.TabIndex = 4
        Me.Chkinsublb.Text = "含下级"
        Me.Chkinsublb.Checked = True
        Me.Chkinsublb.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(233, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.Text = "电    话:"
        '
        'Txtdh
        '
        Me.Txtdh.Location = New System.Drawing.Point(290, 29)
        Me.Txtdh.Name = "Txtdh"
        Me.Txtdh.Size = New System.Drawing.Size(160, 21)
        Me.Txtdh.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.Text = "联 系 人:"
        '
        'Txtlxr
        '
        Me.Txtlxr.Location = New System.Drawing.Point(60, 55)
        Me.Txtlxr.Name = "Txtlxr"
        Me.Txtlxr.Size = New System.Drawing.Size(160, 21)
        Me.Txtlxr.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(233, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.Text = "地    址:"
        '
        'Txtdz
        '
        Me.Txtdz.Location = New System.Drawing.Point(290, 55)
        Me.Txtdz.Name = "Txtdz"
        Me.Txtdz.Size = New System.Drawing.Size(160, 21)
        Me.Txtdz.TabIndex = 7
        '
        'UC_find_windows_kh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Txtbh)
        Me.Controls.Add(Me.lbf1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Txtmc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbLb)
        Me.Controls.Add(Me.Chkinsublb)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Txtdh)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Txtlxr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Txtdz)
        Me.Name = "UC_find_windows_kh"
        Me.Size = New System.Drawing.Size(460, 82)

        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txtbh As System.Windows.Forms.TextBox
    Friend WithEvents lbf1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Txtmc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbLb As ComboBoxTreeView
    Friend WithEvents Chkinsublb As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txtdh As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Txtlxr As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Txtdz As System.Windows.Forms.TextBox

End Class
