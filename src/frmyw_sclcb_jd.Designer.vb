<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_sclcb_jd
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
        Me.lbdjbh = New System.Windows.Forms.Label()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.lbcpxx = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'Panmain
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Height = 36
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.LBmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBmain.Font = New System.Drawing.Font("SimSun", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LBmain.Text = "产品生产进度"
        'Pan_find
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(64, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "单据编号:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label1)
        Me.lbdjbh.Location = New System.Drawing.Point(78, 8)
        Me.lbdjbh.Size = New System.Drawing.Size(140, 24)
        Me.lbdjbh.Name = "lbdjbh"
        Me.lbdjbh.Text = ""
        Me.lbdjbh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.lbdjbh)
        Me.btnselect.Location = New System.Drawing.Point(224, 8)
        Me.btnselect.Size = New System.Drawing.Size(80, 24)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Text = "选择单据"
        Me.Pan_find.Controls.Add(Me.btnselect)
        Me.lbcpxx.Location = New System.Drawing.Point(310, 8)
        Me.lbcpxx.Size = New System.Drawing.Size(500, 24)
        Me.lbcpxx.Name = "lbcpxx"
        Me.lbcpxx.Text = ""
        Me.lbcpxx.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.lbcpxx)
        Me.Pan_find.Height = 44
        'Pan_btn
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Height = 40
        Me.btnsave.Location = New System.Drawing.Point(8, 6)
        Me.btnsave.Size = New System.Drawing.Size(96, 28)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Text = "保存进度"
        Me.btnsave.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnsave)
        Me.btnlookdj.Location = New System.Drawing.Point(110, 6)
        Me.btnlookdj.Size = New System.Drawing.Size(96, 28)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Text = "查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlookdj)
        Me.Btnclose.Location = New System.Drawing.Point(212, 6)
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
        'frmyw_sclcb_jd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.KeyPreview = True
        Me.Name = "frmyw_sclcb_jd"
        Me.Text = "产品生产进度"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbdjbh As System.Windows.Forms.Label
    Friend WithEvents btnselect As System.Windows.Forms.Button
    Friend WithEvents lbcpxx As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button

End Class
