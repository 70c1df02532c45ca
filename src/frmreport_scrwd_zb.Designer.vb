<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_scrwd_zb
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
        Me.txtscrwdh = New System.Windows.Forms.TextBox()
        Me.chkhide_wc = New System.Windows.Forms.CheckBox()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnlookmx = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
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
        Me.LBmain.Text = "生产任务单分析报表"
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
        Me.Label3.Size = New System.Drawing.Size(90, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "生产任务单号:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label3)
        Me.txtscrwdh.Location = New System.Drawing.Point(412, 8)
        Me.txtscrwdh.Size = New System.Drawing.Size(130, 24)
        Me.txtscrwdh.Name = "txtscrwdh"
        Me.Pan_find.Controls.Add(Me.txtscrwdh)
        Me.chkhide_wc.Location = New System.Drawing.Point(548, 8)
        Me.chkhide_wc.Size = New System.Drawing.Size(160, 24)
        Me.chkhide_wc.Name = "chkhide_wc"
        Me.chkhide_wc.Text = "不显示已完成的任务单"
        Me.chkhide_wc.UseVisualStyleBackColor = True
        Me.Pan_find.Controls.Add(Me.chkhide_wc)
        Me.BtnFind.Location = New System.Drawing.Point(714, 8)
        Me.BtnFind.Size = New System.Drawing.Size(70, 24)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Text = "统计"
        Me.Pan_find.Controls.Add(Me.BtnFind)
        Me.Pan_find.Height = 44
        'Pan_btn
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Height = 40
        Me.btnlookmx.Location = New System.Drawing.Point(8, 6)
        Me.btnlookmx.Size = New System.Drawing.Size(96, 28)
        Me.btnlookmx.Name = "btnlookmx"
        Me.btnlookmx.Text = "查看明细"
        Me.btnlookmx.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlookmx)
        Me.btnlookdj.Location = New System.Drawing.Point(110, 6)
        Me.btnlookdj.Size = New System.Drawing.Size(96, 28)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Text = "查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlookdj)
        Me.BtnPrn.Location = New System.Drawing.Point(212, 6)
        Me.BtnPrn.Size = New System.Drawing.Size(96, 28)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Text = "打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Btnclose.Location = New System.Drawing.Point(314, 6)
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
        'frmreport_scrwd_zb
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.KeyPreview = True
        Me.Name = "frmreport_scrwd_zb"
        Me.Text = "生产任务单分析报表"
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
    Friend WithEvents txtscrwdh As System.Windows.Forms.TextBox
    Friend WithEvents chkhide_wc As System.Windows.Forms.CheckBox
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnlookmx As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button

End Class
