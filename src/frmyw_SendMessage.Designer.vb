<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_SendMessage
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtprq = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbsouywlx = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbsendywlx = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtbz = New System.Windows.Forms.TextBox()
        Me.lbjs = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.btnfind_dj = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "单据编号："
        '
        'txtdjbh
        '
        Me.txtdjbh.Location = New System.Drawing.Point(110, 16)
        Me.txtdjbh.Name = "txtdjbh"
        Me.txtdjbh.ReadOnly = True
        Me.txtdjbh.Size = New System.Drawing.Size(160, 21)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(290, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "日期："
        '
        'dtprq
        '
        Me.dtprq.Location = New System.Drawing.Point(340, 16)
        Me.dtprq.Name = "dtprq"
        Me.dtprq.Size = New System.Drawing.Size(150, 21)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "推送部门："
        '
        'cmbsouywlx
        '
        Me.cmbsouywlx.Location = New System.Drawing.Point(110, 52)
        Me.cmbsouywlx.Name = "cmbsouywlx"
        Me.cmbsouywlx.Size = New System.Drawing.Size(160, 20)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(290, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "推送给："
        '
        'cmbsendywlx
        '
        Me.cmbsendywlx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsendywlx.Location = New System.Drawing.Point(340, 52)
        Me.cmbsendywlx.Name = "cmbsendywlx"
        Me.cmbsendywlx.Size = New System.Drawing.Size(150, 20)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "推送内容："
        '
        'txtbz
        '
        Me.txtbz.Location = New System.Drawing.Point(110, 88)
        Me.txtbz.Multiline = True
        Me.txtbz.Name = "txtbz"
        Me.txtbz.Size = New System.Drawing.Size(380, 120)
        '
        'lbjs
        '
        Me.lbjs.AutoSize = True
        Me.lbjs.Location = New System.Drawing.Point(20, 222)
        Me.lbjs.Name = "lbjs"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(320, 250)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 28)
        Me.BtnSave.Text = "推送"
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(410, 250)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(80, 28)
        Me.Btnclose.Text = "关闭"
        '
        'btnfind_dj
        '
        Me.btnfind_dj.Location = New System.Drawing.Point(230, 250)
        Me.btnfind_dj.Name = "btnfind_dj"
        Me.btnfind_dj.Size = New System.Drawing.Size(80, 28)
        Me.btnfind_dj.Text = "F5 查找"
        '
        'frmyw_SendMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 296)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtdjbh)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtprq)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbsouywlx)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbsendywlx)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtbz)
        Me.Controls.Add(Me.lbjs)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.btnfind_dj)
        Me.Name = "frmyw_SendMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "推送消息"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtprq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbsouywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbsendywlx As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtbz As System.Windows.Forms.TextBox
    Friend WithEvents lbjs As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents btnfind_dj As System.Windows.Forms.Button
End Class
