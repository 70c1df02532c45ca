<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_sclcb_find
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
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.chkzt_ZFDJ = New System.Windows.Forms.CheckBox()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.btnjd = New System.Windows.Forms.Button()
        Me.BtnDjsh = New System.Windows.Forms.Button()
        Me.BtnCxsh = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'Panmain
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Height = 36
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.LBmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBmain.Font = New System.Drawing.Font("SimSun", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LBmain.Text = "产品生产流程查询"
        'Pan_find
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "日期:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label1)
        Me.DTPrq1.Location = New System.Drawing.Point(54, 8)
        Me.DTPrq1.Size = New System.Drawing.Size(110, 24)
        Me.DTPrq1.Name = "DTPrq1"
        Me.Pan_find.Controls.Add(Me.DTPrq1)
        Me.Label2.Location = New System.Drawing.Point(170, 8)
        Me.Label2.Size = New System.Drawing.Size(24, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "至"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label2)
        Me.DTPrq2.Location = New System.Drawing.Point(200, 8)
        Me.DTPrq2.Size = New System.Drawing.Size(110, 24)
        Me.DTPrq2.Name = "DTPrq2"
        Me.Pan_find.Controls.Add(Me.DTPrq2)
        Me.Label3.Location = New System.Drawing.Point(316, 8)
        Me.Label3.Size = New System.Drawing.Size(64, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "单据编号:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label3)
        Me.Txtdjbh.Location = New System.Drawing.Point(386, 8)
        Me.Txtdjbh.Size = New System.Drawing.Size(120, 24)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Pan_find.Controls.Add(Me.Txtdjbh)
        Me.Label4.Location = New System.Drawing.Point(512, 8)
        Me.Label4.Size = New System.Drawing.Size(64, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "产品编号:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label4)
        Me.txtcpbh.Location = New System.Drawing.Point(582, 8)
        Me.txtcpbh.Size = New System.Drawing.Size(120, 24)
        Me.txtcpbh.Name = "txtcpbh"
        Me.Pan_find.Controls.Add(Me.txtcpbh)
        Me.chkzt_ZFDJ.Location = New System.Drawing.Point(708, 8)
        Me.chkzt_ZFDJ.Size = New System.Drawing.Size(110, 24)
        Me.chkzt_ZFDJ.Name = "chkzt_ZFDJ"
        Me.chkzt_ZFDJ.Text = "显示作废单据"
        Me.chkzt_ZFDJ.UseVisualStyleBackColor = True
        Me.Pan_find.Controls.Add(Me.chkzt_ZFDJ)
        Me.BtnFind.Location = New System.Drawing.Point(8, 40)
        Me.BtnFind.Size = New System.Drawing.Size(70, 24)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Text = "查询"
        Me.Pan_find.Controls.Add(Me.BtnFind)
        Me.Pan_find.Height = 76
        'Pan_btn
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Height = 40
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(8, 6)
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(96, 28)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Text = "选择"
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnSelect_djbh)
        Me.btnlook.Location = New System.Drawing.Point(110, 6)
        Me.btnlook.Size = New System.Drawing.Size(96, 28)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Text = "查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlook)
        Me.btnjd.Location = New System.Drawing.Point(212, 6)
        Me.btnjd.Size = New System.Drawing.Size(96, 28)
        Me.btnjd.Name = "btnjd"
        Me.btnjd.Text = "生产进度"
        Me.btnjd.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnjd)
        Me.BtnDjsh.Location = New System.Drawing.Point(314, 6)
        Me.BtnDjsh.Size = New System.Drawing.Size(96, 28)
        Me.BtnDjsh.Name = "BtnDjsh"
        Me.BtnDjsh.Text = "审核"
        Me.BtnDjsh.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnDjsh)
        Me.BtnCxsh.Location = New System.Drawing.Point(416, 6)
        Me.BtnCxsh.Size = New System.Drawing.Size(96, 28)
        Me.BtnCxsh.Name = "BtnCxsh"
        Me.BtnCxsh.Text = "撤消审核"
        Me.BtnCxsh.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnCxsh)
        Me.BtnPrn.Location = New System.Drawing.Point(518, 6)
        Me.BtnPrn.Size = New System.Drawing.Size(96, 28)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Text = "打印"
        Me.BtnPrn.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Btnclose.Location = New System.Drawing.Point(620, 6)
        Me.Btnclose.Size = New System.Drawing.Size(96, 28)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Text = "关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        'DGV
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.RowTemplate.Height = 23
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Panmain)
        'frmyw_sclcb_find
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.KeyPreview = True
        Me.Name = "frmyw_sclcb_find"
        Me.Text = "产品生产流程查询"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents chkzt_ZFDJ As System.Windows.Forms.CheckBox
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents btnjd As System.Windows.Forms.Button
    Friend WithEvents BtnDjsh As System.Windows.Forms.Button
    Friend WithEvents BtnCxsh As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button

End Class
