<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsoftid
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmsoftid))
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.txtsplib_yxq = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtsplib_use = New System.Windows.Forms.TextBox()
        Me.txtsjxcx_yxq = New System.Windows.Forms.TextBox()
        Me.txtsjxcx_use = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.txtwsc_yxq = New System.Windows.Forms.TextBox()
        Me.txtwsc_use = New System.Windows.Forms.TextBox()
        Me.txtsoft_name = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtsoftid = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btncheck = New System.Windows.Forms.Button()
        Me.lberrmsg = New System.Windows.Forms.Label()
        Me.Panmain.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(620, 46)
        Me.Panmain.TabIndex = 734
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.ForeColor = System.Drawing.Color.Black
        Me.LBmain.Location = New System.Drawing.Point(12, 15)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(93, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "商家编号"
        '
        'txtsplib_yxq
        '
        Me.txtsplib_yxq.BackColor = System.Drawing.SystemColors.Control
        Me.txtsplib_yxq.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsplib_yxq.Location = New System.Drawing.Point(487, 210)
        Me.txtsplib_yxq.Name = "txtsplib_yxq"
        Me.txtsplib_yxq.ReadOnly = True
        Me.txtsplib_yxq.Size = New System.Drawing.Size(270, 14)
        Me.txtsplib_yxq.TabIndex = 716
        Me.txtsplib_yxq.Text = "344"
        Me.txtsplib_yxq.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(422, 211)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 715
        Me.Label5.Text = "有效期:"
        Me.Label5.Visible = False
        '
        'txtsplib_use
        '
        Me.txtsplib_use.BackColor = System.Drawing.SystemColors.Control
        Me.txtsplib_use.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsplib_use.Location = New System.Drawing.Point(487, 189)
        Me.txtsplib_use.Name = "txtsplib_use"
        Me.txtsplib_use.ReadOnly = True
        Me.txtsplib_use.Size = New System.Drawing.Size(270, 14)
        Me.txtsplib_use.TabIndex = 714
        Me.txtsplib_use.Text = "344"
        Me.txtsplib_use.Visible = False
        '
        'txtsjxcx_yxq
        '
        Me.txtsjxcx_yxq.BackColor = System.Drawing.SystemColors.Control
        Me.txtsjxcx_yxq.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsjxcx_yxq.Location = New System.Drawing.Point(142, 242)
        Me.txtsjxcx_yxq.Name = "txtsjxcx_yxq"
        Me.txtsjxcx_yxq.ReadOnly = True
        Me.txtsjxcx_yxq.Size = New System.Drawing.Size(270, 14)
        Me.txtsjxcx_yxq.TabIndex = 712
        Me.txtsjxcx_yxq.Text = "344"
        '
        'txtsjxcx_use
        '
        Me.txtsjxcx_use.BackColor = System.Drawing.SystemColors.Control
        Me.txtsjxcx_use.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsjxcx_use.Location = New System.Drawing.Point(142, 221)
        Me.txtsjxcx_use.Name = "txtsjxcx_use"
        Me.txtsjxcx_use.ReadOnly = True
        Me.txtsjxcx_use.Size = New System.Drawing.Size(270, 14)
        Me.txtsjxcx_use.TabIndex = 709
        Me.txtsjxcx_use.Text = "344"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(418, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 713
        Me.Label1.Text = "商品库:"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(77, 243)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 711
        Me.Label2.Text = "有效期:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(47, 222)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 710
        Me.Label4.Text = "商家小程序:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 710
        Me.Label3.Text = "商家编号:"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(79, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 30)
        Me.Btnclose.TabIndex = 3
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel1)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 46)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(620, 44)
        Me.Pan_btn.TabIndex = 733
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Btnclose)
        Me.Panel1.Controls.Add(Me.BtnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Size = New System.Drawing.Size(434, 40)
        Me.Panel1.TabIndex = 0
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(4, 5)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 30)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'txtwsc_yxq
        '
        Me.txtwsc_yxq.BackColor = System.Drawing.SystemColors.Control
        Me.txtwsc_yxq.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtwsc_yxq.Location = New System.Drawing.Point(487, 262)
        Me.txtwsc_yxq.Name = "txtwsc_yxq"
        Me.txtwsc_yxq.ReadOnly = True
        Me.txtwsc_yxq.Size = New System.Drawing.Size(270, 14)
        Me.txtwsc_yxq.TabIndex = 681
        Me.txtwsc_yxq.Text = "344"
        Me.txtwsc_yxq.Visible = False
        '
        'txtwsc_use
        '
        Me.txtwsc_use.BackColor = System.Drawing.SystemColors.Control
        Me.txtwsc_use.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtwsc_use.Location = New System.Drawing.Point(487, 241)
        Me.txtwsc_use.Name = "txtwsc_use"
        Me.txtwsc_use.ReadOnly = True
        Me.txtwsc_use.Size = New System.Drawing.Size(270, 14)
        Me.txtwsc_use.TabIndex = 679
        Me.txtwsc_use.Text = "344"
        Me.txtwsc_use.Visible = False
        '
        'txtsoft_name
        '
        Me.txtsoft_name.BackColor = System.Drawing.SystemColors.Control
        Me.txtsoft_name.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtsoft_name.Location = New System.Drawing.Point(142, 188)
        Me.txtsoft_name.Name = "txtsoft_name"
        Me.txtsoft_name.ReadOnly = True
        Me.txtsoft_name.Size = New System.Drawing.Size(270, 14)
        Me.txtsoft_name.TabIndex = 623
        Me.txtsoft_name.Text = "344"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(422, 263)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 12)
        Me.Label12.TabIndex = 680
        Me.Label12.Text = "有效期:"
        Me.Label12.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(418, 242)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 12)
        Me.Label6.TabIndex = 678
        Me.Label6.Text = "微商城:"
        Me.Label6.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(60, 189)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 12)
        Me.Label10.TabIndex = 625
        Me.Label10.Text = "软件类型:"
        '
        'txtsoftid
        '
        Me.txtsoftid.Location = New System.Drawing.Point(79, 122)
        Me.txtsoftid.Name = "txtsoftid"
        Me.txtsoftid.Size = New System.Drawing.Size(157, 21)
        Me.txtsoftid.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(80, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(353, 12)
        Me.Label7.TabIndex = 736
        Me.Label7.Text = "唯一识别商家的编码，商品图片上传、使用【商家小程序】的依据"
        '
        'btncheck
        '
        Me.btncheck.Location = New System.Drawing.Point(251, 118)
        Me.btncheck.Name = "btncheck"
        Me.btncheck.Size = New System.Drawing.Size(69, 27)
        Me.btncheck.TabIndex = 737
        Me.btncheck.Text = "检查"
        Me.btncheck.UseVisualStyleBackColor = True
        '
        'lberrmsg
        '
        Me.lberrmsg.AutoSize = True
        Me.lberrmsg.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lberrmsg.ForeColor = System.Drawing.Color.Red
        Me.lberrmsg.Location = New System.Drawing.Point(13, 311)
        Me.lberrmsg.Name = "lberrmsg"
        Me.lberrmsg.Size = New System.Drawing.Size(31, 14)
        Me.lberrmsg.TabIndex = 738
        Me.lberrmsg.Text = "..."
        '
        'frmsoftid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 346)
        Me.Controls.Add(Me.lberrmsg)
        Me.Controls.Add(Me.txtsplib_yxq)
        Me.Controls.Add(Me.txtwsc_yxq)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btncheck)
        Me.Controls.Add(Me.txtsplib_use)
        Me.Controls.Add(Me.txtwsc_use)
        Me.Controls.Add(Me.txtsjxcx_yxq)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtsjxcx_use)
        Me.Controls.Add(Me.txtsoft_name)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtsoftid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmsoftid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商家编号"
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents txtsplib_yxq As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtsplib_use As System.Windows.Forms.TextBox
    Friend WithEvents txtsjxcx_yxq As System.Windows.Forms.TextBox
    Friend WithEvents txtsjxcx_use As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents txtwsc_yxq As System.Windows.Forms.TextBox
    Friend WithEvents txtwsc_use As System.Windows.Forms.TextBox
    Friend WithEvents txtsoft_name As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtsoftid As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btncheck As System.Windows.Forms.Button
    Friend WithEvents lberrmsg As System.Windows.Forms.Label
End Class
