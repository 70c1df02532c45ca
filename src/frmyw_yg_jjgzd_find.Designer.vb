<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_yg_jjgzd_find
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtgh = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.btndel = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Pan_find.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "日期："
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(54, 10)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(150, 21)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(208, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "至"
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(228, 10)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(150, 21)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(390, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "工号："
        Me.txtgh.Location = New System.Drawing.Point(430, 10)
        Me.txtgh.Name = "txtgh"
        Me.txtgh.Size = New System.Drawing.Size(80, 21)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(520, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "产品编号："
        Me.txtcpbh.Location = New System.Drawing.Point(586, 10)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(100, 21)
        Me.BtnFind.Location = New System.Drawing.Point(10, 40)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(66, 26)
        Me.BtnFind.Text = "查询"
        Me.btnadd.Location = New System.Drawing.Point(80, 40)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(66, 26)
        Me.btnadd.Text = "新增"
        Me.btnlook.Location = New System.Drawing.Point(150, 40)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(66, 26)
        Me.btnlook.Text = "查看"
        Me.btndel.Location = New System.Drawing.Point(220, 40)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(66, 26)
        Me.btndel.Text = "删除"
        Me.BtnPrn.Location = New System.Drawing.Point(290, 40)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(66, 26)
        Me.BtnPrn.Text = "打印"
        Me.Btnclose.Location = New System.Drawing.Point(360, 40)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(66, 26)
        Me.Btnclose.Text = "关闭"
        Me.Pan_find.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.DTPrq1, Me.Label2, Me.DTPrq2, Me.Label3, Me.txtgh, Me.Label4, Me.txtcpbh, Me.BtnFind, Me.btnadd, Me.btnlook, Me.btndel, Me.BtnPrn, Me.Btnclose})
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(860, 74)
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 500)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Name = "frmyw_yg_jjgzd_find"
        Me.Text = "查询计件工资"
        Me.Pan_find.ResumeLayout(False)
        Me.Pan_find.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtgh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
