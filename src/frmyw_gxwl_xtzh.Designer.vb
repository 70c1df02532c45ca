<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_gxwl_xtzh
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
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.Spacer1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbgx = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCpbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_gxcpbh = New System.Windows.Forms.Button()
        Me.Spacer2 = New System.Windows.Forms.Label()
        Me.lbcpinfo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbhgsl = New System.Windows.Forms.Label()
        Me.Spacer3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txthgsl = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbgx_in = New System.Windows.Forms.ComboBox()
        Me.Spacer4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtCpbh_in = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh_in = New System.Windows.Forms.Button()
        Me.lbcpinfo_in = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txthgsl_in = New System.Windows.Forms.TextBox()
        Me.Spacer5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbJsr = New lanrinia.comboboxYG()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'Panmain
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Height = 36
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.LBmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBmain.Font = New System.Drawing.Font("SimSun", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LBmain.Text = "工序物料形态转换"
        'Pan_find
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(70, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "日期:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label1)
        Me.DTPrq.Location = New System.Drawing.Point(84, 8)
        Me.DTPrq.Size = New System.Drawing.Size(140, 24)
        Me.DTPrq.Name = "DTPrq"
        Me.Pan_find.Controls.Add(Me.DTPrq)
        Me.Label9.Location = New System.Drawing.Point(230, 8)
        Me.Label9.Size = New System.Drawing.Size(90, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "生产任务单号:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label9)
        Me.txtscrwdh.Location = New System.Drawing.Point(326, 8)
        Me.txtscrwdh.Size = New System.Drawing.Size(140, 24)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.Pan_find.Controls.Add(Me.txtscrwdh)
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(472, 8)
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(50, 24)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Text = "选择"
        Me.Pan_find.Controls.Add(Me.BtnSelect_djbh)
        Me.Spacer1.Location = New System.Drawing.Point(528, 8)
        Me.Spacer1.Size = New System.Drawing.Size(200, 24)
        Me.Spacer1.Name = "Spacer1"
        Me.Spacer1.Text = ""
        Me.Spacer1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Spacer1)
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Size = New System.Drawing.Size(70, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "流出工序:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label2)
        Me.cmbgx.Location = New System.Drawing.Point(84, 40)
        Me.cmbgx.Size = New System.Drawing.Size(140, 24)
        Me.cmbgx.Name = "cmbgx"
        Me.Pan_find.Controls.Add(Me.cmbgx)
        Me.Label3.Location = New System.Drawing.Point(230, 40)
        Me.Label3.Size = New System.Drawing.Size(90, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "转换前产品:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label3)
        Me.TxtCpbh.Location = New System.Drawing.Point(326, 40)
        Me.TxtCpbh.Size = New System.Drawing.Size(140, 24)
        Me.TxtCpbh.Name = "TxtCpbh"
        Me.Pan_find.Controls.Add(Me.TxtCpbh)
        Me.BtnSelect_gxcpbh.Location = New System.Drawing.Point(472, 40)
        Me.BtnSelect_gxcpbh.Size = New System.Drawing.Size(50, 24)
        Me.BtnSelect_gxcpbh.Name = "BtnSelect_gxcpbh"
        Me.BtnSelect_gxcpbh.Text = "选择"
        Me.Pan_find.Controls.Add(Me.BtnSelect_gxcpbh)
        Me.Spacer2.Location = New System.Drawing.Point(528, 40)
        Me.Spacer2.Size = New System.Drawing.Size(200, 24)
        Me.Spacer2.Name = "Spacer2"
        Me.Spacer2.Text = ""
        Me.Spacer2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Spacer2)
        Me.lbcpinfo.Location = New System.Drawing.Point(8, 72)
        Me.lbcpinfo.Size = New System.Drawing.Size(380, 24)
        Me.lbcpinfo.Name = "lbcpinfo"
        Me.lbcpinfo.Text = ""
        Me.lbcpinfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.lbcpinfo)
        Me.Label4.Location = New System.Drawing.Point(394, 72)
        Me.Label4.Size = New System.Drawing.Size(90, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "工序内合格数:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label4)
        Me.lbhgsl.Location = New System.Drawing.Point(490, 72)
        Me.lbhgsl.Size = New System.Drawing.Size(120, 24)
        Me.lbhgsl.Name = "lbhgsl"
        Me.lbhgsl.Text = ""
        Me.lbhgsl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.lbhgsl)
        Me.Spacer3.Location = New System.Drawing.Point(616, 72)
        Me.Spacer3.Size = New System.Drawing.Size(100, 24)
        Me.Spacer3.Name = "Spacer3"
        Me.Spacer3.Text = ""
        Me.Spacer3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Spacer3)
        Me.Label5.Location = New System.Drawing.Point(8, 104)
        Me.Label5.Size = New System.Drawing.Size(70, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "消耗数量:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label5)
        Me.txthgsl.Location = New System.Drawing.Point(84, 104)
        Me.txthgsl.Size = New System.Drawing.Size(140, 24)
        Me.txthgsl.Name = "txthgsl"
        Me.Pan_find.Controls.Add(Me.txthgsl)
        Me.Label6.Location = New System.Drawing.Point(230, 104)
        Me.Label6.Size = New System.Drawing.Size(90, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "接收工序:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label6)
        Me.cmbgx_in.Location = New System.Drawing.Point(326, 104)
        Me.cmbgx_in.Size = New System.Drawing.Size(140, 24)
        Me.cmbgx_in.Name = "cmbgx_in"
        Me.Pan_find.Controls.Add(Me.cmbgx_in)
        Me.Spacer4.Location = New System.Drawing.Point(472, 104)
        Me.Spacer4.Size = New System.Drawing.Size(260, 24)
        Me.Spacer4.Name = "Spacer4"
        Me.Spacer4.Text = ""
        Me.Spacer4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Spacer4)
        Me.Label10.Location = New System.Drawing.Point(8, 136)
        Me.Label10.Size = New System.Drawing.Size(70, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "转换后产品:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label10)
        Me.TxtCpbh_in.Location = New System.Drawing.Point(84, 136)
        Me.TxtCpbh_in.Size = New System.Drawing.Size(140, 24)
        Me.TxtCpbh_in.Name = "TxtCpbh_in"
        Me.Pan_find.Controls.Add(Me.TxtCpbh_in)
        Me.BtnSelect_cpbh_in.Location = New System.Drawing.Point(230, 136)
        Me.BtnSelect_cpbh_in.Size = New System.Drawing.Size(50, 24)
        Me.BtnSelect_cpbh_in.Name = "BtnSelect_cpbh_in"
        Me.BtnSelect_cpbh_in.Text = "选择"
        Me.Pan_find.Controls.Add(Me.BtnSelect_cpbh_in)
        Me.lbcpinfo_in.Location = New System.Drawing.Point(286, 136)
        Me.lbcpinfo_in.Size = New System.Drawing.Size(380, 24)
        Me.lbcpinfo_in.Name = "lbcpinfo_in"
        Me.lbcpinfo_in.Text = ""
        Me.lbcpinfo_in.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.lbcpinfo_in)
        Me.Label11.Location = New System.Drawing.Point(8, 168)
        Me.Label11.Size = New System.Drawing.Size(70, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "得到数量:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label11)
        Me.txthgsl_in.Location = New System.Drawing.Point(84, 168)
        Me.txthgsl_in.Size = New System.Drawing.Size(140, 24)
        Me.txthgsl_in.Name = "txthgsl_in"
        Me.Pan_find.Controls.Add(Me.txthgsl_in)
        Me.Spacer5.Location = New System.Drawing.Point(230, 168)
        Me.Spacer5.Size = New System.Drawing.Size(500, 24)
        Me.Spacer5.Name = "Spacer5"
        Me.Spacer5.Text = ""
        Me.Spacer5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Spacer5)
        Me.Label7.Location = New System.Drawing.Point(8, 200)
        Me.Label7.Size = New System.Drawing.Size(70, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "经手人:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label7)
        Me.CmbJsr.Location = New System.Drawing.Point(84, 200)
        Me.CmbJsr.Size = New System.Drawing.Size(140, 24)
        Me.CmbJsr.Name = "CmbJsr"
        Me.Pan_find.Controls.Add(Me.CmbJsr)
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(230, 200)
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(50, 24)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Text = "选择"
        Me.Pan_find.Controls.Add(Me.BtnSelect_yggh)
        Me.Label8.Location = New System.Drawing.Point(286, 200)
        Me.Label8.Size = New System.Drawing.Size(36, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "备注:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label8)
        Me.cmbdjbz.Location = New System.Drawing.Point(328, 200)
        Me.cmbdjbz.Size = New System.Drawing.Size(300, 24)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.Pan_find.Controls.Add(Me.cmbdjbz)
        Me.Pan_find.Height = 236
        'Pan_btn
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Height = 40
        Me.BtnSave.Location = New System.Drawing.Point(8, 6)
        Me.BtnSave.Size = New System.Drawing.Size(96, 28)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnSave)
        Me.Btnclose.Location = New System.Drawing.Point(110, 6)
        Me.Btnclose.Size = New System.Drawing.Size(96, 28)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Text = "关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Panmain)
        'frmyw_gxwl_xtzh
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 400)
        Me.KeyPreview = True
        Me.Name = "frmyw_gxwl_xtzh"
        Me.Text = "工序物料形态转换"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents Spacer1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_gxcpbh As System.Windows.Forms.Button
    Friend WithEvents Spacer2 As System.Windows.Forms.Label
    Friend WithEvents lbcpinfo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbhgsl As System.Windows.Forms.Label
    Friend WithEvents Spacer3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txthgsl As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbgx_in As System.Windows.Forms.ComboBox
    Friend WithEvents Spacer4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtCpbh_in As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_cpbh_in As System.Windows.Forms.Button
    Friend WithEvents lbcpinfo_in As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txthgsl_in As System.Windows.Forms.TextBox
    Friend WithEvents Spacer5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbJsr As lanrinia.comboboxYG
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button

End Class
