<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYgUserGroup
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
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkLstQx = New System.Windows.Forms.CheckedListBox()
        Me.BtnSelAll = New System.Windows.Forms.Button()
        Me.BtnSelNone = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Text = "用户组名称："
        Me.Label1.Name = "Label1"
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(100, 15)
        Me.TxtName.Size = New System.Drawing.Size(200, 21)
        Me.TxtName.Name = "TxtName"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 50)
        Me.Label2.Text = "用户组的权限（打勾为有此权限）："
        Me.Label2.Name = "Label2"
        '
        'ChkLstQx
        '
        Me.ChkLstQx.CheckOnClick = True
        Me.ChkLstQx.MultiColumn = True
        Me.ChkLstQx.ColumnWidth = 260
        Me.ChkLstQx.Location = New System.Drawing.Point(15, 72)
        Me.ChkLstQx.Size = New System.Drawing.Size(800, 400)
        Me.ChkLstQx.Name = "ChkLstQx"
        '
        'BtnSelAll
        '
        Me.BtnSelAll.Location = New System.Drawing.Point(15, 485)
        Me.BtnSelAll.Size = New System.Drawing.Size(90, 28)
        Me.BtnSelAll.Text = "全选"
        Me.BtnSelAll.UseVisualStyleBackColor = True
        Me.BtnSelAll.Name = "BtnSelAll"
        '
        'BtnSelNone
        '
        Me.BtnSelNone.Location = New System.Drawing.Point(115, 485)
        Me.BtnSelNone.Size = New System.Drawing.Size(90, 28)
        Me.BtnSelNone.Text = "全不选"
        Me.BtnSelNone.UseVisualStyleBackColor = True
        Me.BtnSelNone.Name = "BtnSelNone"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(620, 485)
        Me.BtnSave.Size = New System.Drawing.Size(90, 28)
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        Me.BtnSave.Name = "BtnSave"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(725, 485)
        Me.Btnclose.Size = New System.Drawing.Size(90, 28)
        Me.Btnclose.Text = "关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Name = "Btnclose"
        '
        'frmYgUserGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 525)
        Me.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnSelNone)
        Me.Controls.Add(Me.BtnSelAll)
        Me.Controls.Add(Me.ChkLstQx)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.Label1)
        Me.CancelButton = Me.Btnclose
        Me.Name = "frmYgUserGroup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户组权限"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChkLstQx As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnSelAll As System.Windows.Forms.Button
    Friend WithEvents BtnSelNone As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
