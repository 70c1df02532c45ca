<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_spkc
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
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmblb = New System.Windows.Forms.ComboBox()
        Me.chkhide_zero = New System.Windows.Forms.CheckBox()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnlooksp = New System.Windows.Forms.Button()
        Me.btnlookmx = New System.Windows.Forms.Button()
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
        Me.LBmain.Text = "库存查询"
        'Pan_find
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "仓库:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label1)
        Me.cmbck.Location = New System.Drawing.Point(54, 8)
        Me.cmbck.Size = New System.Drawing.Size(130, 24)
        Me.cmbck.Name = "cmbck"
        Me.Pan_find.Controls.Add(Me.cmbck)
        Me.Label2.Location = New System.Drawing.Point(190, 8)
        Me.Label2.Size = New System.Drawing.Size(96, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "产品编号/名称:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label2)
        Me.txtcpbh.Location = New System.Drawing.Point(292, 8)
        Me.txtcpbh.Size = New System.Drawing.Size(150, 24)
        Me.txtcpbh.Name = "txtcpbh"
        Me.Pan_find.Controls.Add(Me.txtcpbh)
        Me.Label3.Location = New System.Drawing.Point(448, 8)
        Me.Label3.Size = New System.Drawing.Size(40, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "类别:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pan_find.Controls.Add(Me.Label3)
        Me.cmblb.Location = New System.Drawing.Point(494, 8)
        Me.cmblb.Size = New System.Drawing.Size(130, 24)
        Me.cmblb.Name = "cmblb"
        Me.Pan_find.Controls.Add(Me.cmblb)
        Me.chkhide_zero.Location = New System.Drawing.Point(630, 8)
        Me.chkhide_zero.Size = New System.Drawing.Size(150, 24)
        Me.chkhide_zero.Name = "chkhide_zero"
        Me.chkhide_zero.Text = "不显示库存为0的产品"
        Me.chkhide_zero.UseVisualStyleBackColor = True
        Me.Pan_find.Controls.Add(Me.chkhide_zero)
        Me.BtnFind.Location = New System.Drawing.Point(786, 8)
        Me.BtnFind.Size = New System.Drawing.Size(70, 24)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Text = "查询"
        Me.Pan_find.Controls.Add(Me.BtnFind)
        Me.Pan_find.Height = 44
        'Pan_btn
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Height = 40
        Me.btnlooksp.Location = New System.Drawing.Point(8, 6)
        Me.btnlooksp.Size = New System.Drawing.Size(96, 28)
        Me.btnlooksp.Name = "btnlooksp"
        Me.btnlooksp.Text = "查看产品"
        Me.btnlooksp.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlooksp)
        Me.btnlookmx.Location = New System.Drawing.Point(110, 6)
        Me.btnlookmx.Size = New System.Drawing.Size(96, 28)
        Me.btnlookmx.Name = "btnlookmx"
        Me.btnlookmx.Text = "库存明细"
        Me.btnlookmx.UseVisualStyleBackColor = True
        Me.Pan_btn.Controls.Add(Me.btnlookmx)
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
        'frmreport_spkc
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.KeyPreview = True
        Me.Name = "frmreport_spkc"
        Me.Text = "库存查询"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmblb As System.Windows.Forms.ComboBox
    Friend WithEvents chkhide_zero As System.Windows.Forms.CheckBox
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnlooksp As System.Windows.Forms.Button
    Friend WithEvents btnlookmx As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button

End Class
