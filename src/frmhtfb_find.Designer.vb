<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmhtfb_find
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
        Me.lstfb = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtmc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtnr = New System.Windows.Forms.TextBox()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnSelect = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.Pan_btn.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstfb
        '
        Me.lstfb.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstfb.FormattingEnabled = True
        Me.lstfb.ItemHeight = 12
        Me.lstfb.Location = New System.Drawing.Point(0, 0)
        Me.lstfb.Name = "lstfb"
        Me.lstfb.Size = New System.Drawing.Size(180, 401)
        Me.lstfb.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(190, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "范本名称"
        '
        'txtmc
        '
        Me.txtmc.Location = New System.Drawing.Point(250, 8)
        Me.txtmc.Name = "txtmc"
        Me.txtmc.Size = New System.Drawing.Size(330, 21)
        Me.txtmc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(190, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "协议内容"
        '
        'txtnr
        '
        Me.txtnr.Location = New System.Drawing.Point(190, 58)
        Me.txtnr.Multiline = True
        Me.txtnr.Name = "txtnr"
        Me.txtnr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtnr.Size = New System.Drawing.Size(390, 335)
        Me.txtnr.TabIndex = 4
        '
        'Pan_btn
        '
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnSelect)
        Me.Pan_btn.Controls.Add(Me.BtnDel)
        Me.Pan_btn.Controls.Add(Me.BtnSave)
        Me.Pan_btn.Controls.Add(Me.BtnAdd)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Location = New System.Drawing.Point(0, 401)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(592, 40)
        Me.Pan_btn.TabIndex = 5
        '
        'BtnAdd
        '
        Me.BtnAdd.Location = New System.Drawing.Point(190, 8)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(70, 25)
        Me.BtnAdd.TabIndex = 0
        Me.BtnAdd.Text = "新增"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(268, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(70, 25)
        Me.BtnSave.TabIndex = 1
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(346, 8)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(70, 25)
        Me.BtnDel.TabIndex = 2
        Me.BtnDel.Text = "删除"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnSelect
        '
        Me.BtnSelect.Location = New System.Drawing.Point(424, 8)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(70, 25)
        Me.BtnSelect.TabIndex = 3
        Me.BtnSelect.Text = "选择"
        Me.BtnSelect.UseVisualStyleBackColor = True
        Me.BtnSelect.Visible = False
        '
        'Btnclose
        '
        Me.Btnclose.Location = New System.Drawing.Point(502, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(70, 25)
        Me.Btnclose.TabIndex = 4
        Me.Btnclose.Text = "关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'frmhtfb_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 441)
        Me.Controls.Add(Me.txtnr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtmc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstfb)
        Me.Controls.Add(Me.Pan_btn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmhtfb_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "协议范本"
        Me.Pan_btn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstfb As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtmc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtnr As System.Windows.Forms.TextBox
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
