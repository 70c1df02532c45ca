<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_yg_jjgzd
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
        Me.Pantop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDjbh = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTPrq = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtscrwd_djbh = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtdjbz = New System.Windows.Forms.TextBox()
        Me.lbhj = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.colgh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colxm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colgx = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.coldj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colsl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colbz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pantop.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "单据编号："
        Me.TxtDjbh.Location = New System.Drawing.Point(76, 10)
        Me.TxtDjbh.Name = "TxtDjbh"
        Me.TxtDjbh.ReadOnly = True
        Me.TxtDjbh.Size = New System.Drawing.Size(130, 21)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "日期："
        Me.DTPrq.Location = New System.Drawing.Point(262, 10)
        Me.DTPrq.Name = "DTPrq"
        Me.DTPrq.Size = New System.Drawing.Size(120, 21)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "产品编号："
        Me.txtcpbh.Location = New System.Drawing.Point(76, 42)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(130, 21)
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(208, 41)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(28, 23)
        Me.BtnSelect_cpbh.Text = "…"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(250, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "生产任务单："
        Me.txtscrwd_djbh.Location = New System.Drawing.Point(330, 42)
        Me.txtscrwd_djbh.Name = "txtscrwd_djbh"
        Me.txtscrwd_djbh.Size = New System.Drawing.Size(130, 21)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(400, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "备注："
        Me.txtdjbz.Location = New System.Drawing.Point(444, 10)
        Me.txtdjbz.Name = "txtdjbz"
        Me.txtdjbz.Size = New System.Drawing.Size(200, 21)
        Me.lbhj.AutoSize = True
        Me.lbhj.Location = New System.Drawing.Point(480, 46)
        Me.lbhj.Name = "lbhj"
        Me.BtnSave.Location = New System.Drawing.Point(660, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(70, 26)
        Me.BtnSave.Text = "保存"
        Me.Btnclose.Location = New System.Drawing.Point(736, 8)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(70, 26)
        Me.Btnclose.Text = "关闭"
        Me.Pantop.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtDjbh, Me.Label2, Me.DTPrq, Me.Label3, Me.txtcpbh, Me.BtnSelect_cpbh, Me.Label4, Me.txtscrwd_djbh, Me.Label5, Me.txtdjbz, Me.lbhj, Me.BtnSave, Me.Btnclose})
        Me.Pantop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pantop.Name = "Pantop"
        Me.Pantop.Size = New System.Drawing.Size(820, 76)
        Me.colgh.HeaderText = "工号"
        Me.colgh.Name = "工号"
        Me.colxm.HeaderText = "姓名"
        Me.colxm.Name = "姓名"
        Me.colxm.ReadOnly = True
        Me.colgx.HeaderText = "生产工序"
        Me.colgx.Name = "生产工序"
        Me.colgx.Width = 140
        Me.coldj.HeaderText = "单价"
        Me.coldj.Name = "单价"
        Me.colsl.HeaderText = "数量"
        Me.colsl.Name = "数量"
        Me.colje.HeaderText = "金额"
        Me.colje.Name = "金额"
        Me.colje.ReadOnly = True
        Me.colbz.HeaderText = "备注"
        Me.colbz.Name = "备注"
        Me.colbz.Width = 160
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colgh, Me.colxm, Me.colgx, Me.coldj, Me.colsl, Me.colje, Me.colbz})
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 500)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pantop)
        Me.Name = "frmyw_yg_jjgzd"
        Me.Text = "录入计件工资"
        Me.Pantop.ResumeLayout(False)
        Me.Pantop.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Pantop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTPrq As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtscrwd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtdjbz As System.Windows.Forms.TextBox
    Friend WithEvents lbhj As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents colgh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colxm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colgx As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents coldj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colsl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colbz As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
