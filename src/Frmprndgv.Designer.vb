<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmprndgv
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
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmprndgv))
Me.DGVPRN = New System.Windows.Forms.DataGridView()
Me.btnmovedown = New System.Windows.Forms.Button()
Me.btnmoveup = New System.Windows.Forms.Button()
Me.Panel2 = New System.Windows.Forms.Panel()
Me.optfx_hx = New System.Windows.Forms.RadioButton()
Me.optfx_zx = New System.Windows.Forms.RadioButton()
Me.DGVPRNCOL = New System.Windows.Forms.DataGridView()
Me.Panel1 = New System.Windows.Forms.Panel()
Me.btncancel = New System.Windows.Forms.Button()
Me.btnoutxls = New System.Windows.Forms.Button()
Me.btnpre = New System.Windows.Forms.Button()
Me.btnprn = New System.Windows.Forms.Button()
Me.Label3 = New System.Windows.Forms.Label()
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.Label10 = New System.Windows.Forms.Label()
Me.Label7 = New System.Windows.Forms.Label()
Me.txtrow = New System.Windows.Forms.TextBox()
Me.nudrow_end = New System.Windows.Forms.NumericUpDown()
Me.optrowman = New System.Windows.Forms.RadioButton()
Me.optrowfromto = New System.Windows.Forms.RadioButton()
Me.nudrow_start = New System.Windows.Forms.NumericUpDown()
Me.Label6 = New System.Windows.Forms.Label()
Me.NUDpaper_Heigh = New System.Windows.Forms.NumericUpDown()
Me.NUDpaper_Width = New System.Windows.Forms.NumericUpDown()
Me.Label8 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.Label4 = New System.Windows.Forms.Label()
Me.txtmaintitle = New System.Windows.Forms.TextBox()
Me.GroupBox4 = New System.Windows.Forms.GroupBox()
Me.CmbPrinter = New System.Windows.Forms.ComboBox()
Me.GroupBox1 = New System.Windows.Forms.GroupBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.NudRowHeighBs = New System.Windows.Forms.NumericUpDown()
Me.Label15 = New System.Windows.Forms.Label()
Me.NUDbj_right = New System.Windows.Forms.NumericUpDown()
Me.NUDbj_left = New System.Windows.Forms.NumericUpDown()
Me.Label13 = New System.Windows.Forms.Label()
Me.Label14 = New System.Windows.Forms.Label()
Me.Label12 = New System.Windows.Forms.Label()
Me.NUDbj_bottom = New System.Windows.Forms.NumericUpDown()
Me.NUDbj_top = New System.Windows.Forms.NumericUpDown()
Me.Label11 = New System.Windows.Forms.Label()
Me.Label9 = New System.Windows.Forms.Label()
Me.chkAutoWidth = New System.Windows.Forms.CheckBox()
Me.Label16 = New System.Windows.Forms.Label()
Me.optcolwidth_auto = New System.Windows.Forms.RadioButton()
Me.optcolwidth_display = New System.Windows.Forms.RadioButton()
Me.GroupBox3 = New System.Windows.Forms.GroupBox()
Me.ContextMenuStrip_Excel = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.Excel快速导出 = New System.Windows.Forms.ToolStripMenuItem()
Me.Excel快速导出包含产品图片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripMenuItem_2003excel = New System.Windows.Forms.ToolStripMenuItem()
Me.Label5 = New System.Windows.Forms.Label()
Me.txtsectitle = New System.Windows.Forms.TextBox()
Me.chkdatetime_deltime = New System.Windows.Forms.CheckBox()
Me.chkth_fz = New System.Windows.Forms.CheckBox()
CType(Me.DGVPRN, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel2.SuspendLayout()
CType(Me.DGVPRNCOL, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel1.SuspendLayout()
Me.GroupBox2.SuspendLayout()
CType(Me.nudrow_end, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.nudrow_start, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDpaper_Heigh, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDpaper_Width, System.ComponentModel.ISupportInitialize).BeginInit()
Me.GroupBox4.SuspendLayout()
Me.GroupBox1.SuspendLayout()
CType(Me.NudRowHeighBs, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDbj_right, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDbj_left, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDbj_bottom, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.NUDbj_top, System.ComponentModel.ISupportInitialize).BeginInit()
Me.GroupBox3.SuspendLayout()
Me.ContextMenuStrip_Excel.SuspendLayout()
Me.SuspendLayout()
'
'DGVPRN
'
Me.DGVPRN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.DGVPRN.Location = New System.Drawing.Point(663, 212)
Me.DGVPRN.Margin = New System.Windows.Forms.Padding(2)
Me.DGVPRN.Name = "DGVPRN"
Me.DGVPRN.RowTemplate.Height = 27
Me.DGVPRN.Size = New System.Drawing.Size(198, 239)
Me.DGVPRN.TabIndex = 55
Me.DGVPRN.Visible = False
'
'btnmovedown
'
Me.btnmovedown.Location = New System.Drawing.Point(471, 508)
Me.btnmovedown.Margin = New System.Windows.Forms.Padding(2)
Me.btnmovedown.Name = "btnmovedown"
Me.btnmovedown.Size = New System.Drawing.Size(60, 26)
Me.btnmovedown.TabIndex = 10
Me.btnmovedown.Text = "&D 下移"
Me.btnmovedown.UseVisualStyleBackColor = True
'
'btnmoveup
'
Me.btnmoveup.Location = New System.Drawing.Point(470, 476)
Me.btnmoveup.Margin = New System.Windows.Forms.Padding(2)
Me.btnmoveup.Name = "btnmoveup"
Me.btnmoveup.Size = New System.Drawing.Size(60, 26)
Me.btnmoveup.TabIndex = 9
Me.btnmoveup.Text = "&U 上移"
Me.btnmoveup.UseVisualStyleBackColor = True
'
'Panel2
'
Me.Panel2.Controls.Add(Me.optfx_hx)
Me.Panel2.Controls.Add(Me.optfx_zx)
Me.Panel2.Location = New System.Drawing.Point(68, 97)
Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
Me.Panel2.Name = "Panel2"
Me.Panel2.Size = New System.Drawing.Size(105, 19)
Me.Panel2.TabIndex = 2
'
'optfx_hx
'
Me.optfx_hx.AutoSize = True
Me.optfx_hx.Location = New System.Drawing.Point(58, 2)
Me.optfx_hx.Margin = New System.Windows.Forms.Padding(2)
Me.optfx_hx.Name = "optfx_hx"
Me.optfx_hx.Size = New System.Drawing.Size(47, 16)
Me.optfx_hx.TabIndex = 1
Me.optfx_hx.TabStop = True
Me.optfx_hx.Text = "横向"
Me.optfx_hx.UseVisualStyleBackColor = True
'
'optfx_zx
'
Me.optfx_zx.AutoSize = True
Me.optfx_zx.Location = New System.Drawing.Point(4, 2)
Me.optfx_zx.Margin = New System.Windows.Forms.Padding(2)
Me.optfx_zx.Name = "optfx_zx"
Me.optfx_zx.Size = New System.Drawing.Size(47, 16)
Me.optfx_zx.TabIndex = 0
Me.optfx_zx.TabStop = True
Me.optfx_zx.Text = "纵向"
Me.optfx_zx.UseVisualStyleBackColor = True
'
'DGVPRNCOL
'
Me.DGVPRNCOL.AllowUserToAddRows = False
Me.DGVPRNCOL.AllowUserToDeleteRows = False
Me.DGVPRNCOL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.DGVPRNCOL.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
Me.DGVPRNCOL.Location = New System.Drawing.Point(76, 372)
Me.DGVPRNCOL.Margin = New System.Windows.Forms.Padding(2)
Me.DGVPRNCOL.MultiSelect = False
Me.DGVPRNCOL.Name = "DGVPRNCOL"
Me.DGVPRNCOL.RowTemplate.Height = 27
Me.DGVPRNCOL.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
Me.DGVPRNCOL.Size = New System.Drawing.Size(388, 162)
Me.DGVPRNCOL.TabIndex = 8
'
'Panel1
'
Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
Me.Panel1.Controls.Add(Me.btncancel)
Me.Panel1.Controls.Add(Me.btnoutxls)
Me.Panel1.Controls.Add(Me.btnpre)
Me.Panel1.Controls.Add(Me.btnprn)
Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
Me.Panel1.Location = New System.Drawing.Point(0, 0)
Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
Me.Panel1.Name = "Panel1"
Me.Panel1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
Me.Panel1.Size = New System.Drawing.Size(541, 43)
Me.Panel1.TabIndex = 0
'
'btncancel
'
Me.btncancel.AutoSize = True
Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.btncancel.Dock = System.Windows.Forms.DockStyle.Left
Me.btncancel.Location = New System.Drawing.Point(277, 5)
Me.btncancel.Margin = New System.Windows.Forms.Padding(2)
Me.btncancel.Name = "btncancel"
Me.btncancel.Size = New System.Drawing.Size(75, 33)
Me.btncancel.TabIndex = 3
Me.btncancel.Text = "&X 关闭"
Me.btncancel.UseVisualStyleBackColor = True
'
'btnoutxls
'
Me.btnoutxls.AutoSize = True
Me.btnoutxls.Dock = System.Windows.Forms.DockStyle.Left
Me.btnoutxls.Location = New System.Drawing.Point(154, 5)
Me.btnoutxls.Margin = New System.Windows.Forms.Padding(2)
Me.btnoutxls.Name = "btnoutxls"
Me.btnoutxls.Size = New System.Drawing.Size(123, 33)
Me.btnoutxls.TabIndex = 2
Me.btnoutxls.Text = "&O 输出到xls文件 ▼"
Me.btnoutxls.UseVisualStyleBackColor = True
'
'btnpre
'
Me.btnpre.AutoSize = True
Me.btnpre.Dock = System.Windows.Forms.DockStyle.Left
Me.btnpre.Location = New System.Drawing.Point(79, 5)
Me.btnpre.Margin = New System.Windows.Forms.Padding(2)
Me.btnpre.Name = "btnpre"
Me.btnpre.Size = New System.Drawing.Size(75, 33)
Me.btnpre.TabIndex = 1
Me.btnpre.Text = "&R 打印预览"
Me.btnpre.UseVisualStyleBackColor = True
'
'btnprn
'
Me.btnprn.AutoSize = True
Me.btnprn.Dock = System.Windows.Forms.DockStyle.Left
Me.btnprn.Location = New System.Drawing.Point(4, 5)
Me.btnprn.Margin = New System.Windows.Forms.Padding(2)
Me.btnprn.Name = "btnprn"
Me.btnprn.Size = New System.Drawing.Size(75, 33)
Me.btnprn.TabIndex = 0
Me.btnprn.Text = "&P 打印"
Me.btnprn.UseVisualStyleBackColor = True
'
'Label3
'
Me.Label3.AutoSize = True
Me.Label3.Location = New System.Drawing.Point(15, 372)
Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(47, 12)
Me.Label3.TabIndex = 51
Me.Label3.Text = "打印列:"
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.Label10)
Me.GroupBox2.Controls.Add(Me.Label7)
Me.GroupBox2.Controls.Add(Me.txtrow)
Me.GroupBox2.Controls.Add(Me.nudrow_end)
Me.GroupBox2.Controls.Add(Me.optrowman)
Me.GroupBox2.Controls.Add(Me.optrowfromto)
Me.GroupBox2.Controls.Add(Me.nudrow_start)
Me.GroupBox2.Controls.Add(Me.Label6)
Me.GroupBox2.Location = New System.Drawing.Point(286, 113)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(245, 122)
Me.GroupBox2.TabIndex = 3
Me.GroupBox2.TabStop = False
Me.GroupBox2.Text = "打印行范围:"
'
'Label10
'
Me.Label10.AutoSize = True
Me.Label10.Location = New System.Drawing.Point(224, 34)
Me.Label10.Name = "Label10"
Me.Label10.Size = New System.Drawing.Size(17, 12)
Me.Label10.TabIndex = 55
Me.Label10.Text = "行"
'
'Label7
'
Me.Label7.AutoSize = True
Me.Label7.ForeColor = System.Drawing.Color.Red
Me.Label7.Location = New System.Drawing.Point(74, 79)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(149, 12)
Me.Label7.TabIndex = 31
Me.Label7.Text = "（录入格式: 1,2,3,5-12）"
'
'txtrow
'
Me.txtrow.Location = New System.Drawing.Point(80, 54)
Me.txtrow.Margin = New System.Windows.Forms.Padding(2)
Me.txtrow.Name = "txtrow"
Me.txtrow.Size = New System.Drawing.Size(140, 21)
Me.txtrow.TabIndex = 4
'
'nudrow_end
'
Me.nudrow_end.Location = New System.Drawing.Point(176, 26)
Me.nudrow_end.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
Me.nudrow_end.Name = "nudrow_end"
Me.nudrow_end.Size = New System.Drawing.Size(44, 21)
Me.nudrow_end.TabIndex = 2
Me.nudrow_end.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.nudrow_end.Value = New Decimal(New Integer() {210, 0, 0, 0})
'
'optrowman
'
Me.optrowman.AutoSize = True
Me.optrowman.Location = New System.Drawing.Point(15, 58)
Me.optrowman.Margin = New System.Windows.Forms.Padding(2)
Me.optrowman.Name = "optrowman"
Me.optrowman.Size = New System.Drawing.Size(65, 16)
Me.optrowman.TabIndex = 3
Me.optrowman.TabStop = True
Me.optrowman.Text = " 自定义"
Me.optrowman.UseVisualStyleBackColor = True
'
'optrowfromto
'
Me.optrowfromto.AutoSize = True
Me.optrowfromto.Location = New System.Drawing.Point(15, 30)
Me.optrowfromto.Margin = New System.Windows.Forms.Padding(2)
Me.optrowfromto.Name = "optrowfromto"
Me.optrowfromto.Size = New System.Drawing.Size(53, 16)
Me.optrowfromto.TabIndex = 0
Me.optrowfromto.TabStop = True
Me.optrowfromto.Text = " 从第"
Me.optrowfromto.UseVisualStyleBackColor = True
'
'nudrow_start
'
Me.nudrow_start.Location = New System.Drawing.Point(70, 26)
Me.nudrow_start.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
Me.nudrow_start.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
Me.nudrow_start.Name = "nudrow_start"
Me.nudrow_start.Size = New System.Drawing.Size(44, 21)
Me.nudrow_start.TabIndex = 1
Me.nudrow_start.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.nudrow_start.Value = New Decimal(New Integer() {210, 0, 0, 0})
'
'Label6
'
Me.Label6.AutoSize = True
Me.Label6.Location = New System.Drawing.Point(119, 31)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(53, 12)
Me.Label6.TabIndex = 4
Me.Label6.Text = "行，到第"
'
'NUDpaper_Heigh
'
Me.NUDpaper_Heigh.DecimalPlaces = 1
Me.NUDpaper_Heigh.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDpaper_Heigh.Location = New System.Drawing.Point(68, 49)
Me.NUDpaper_Heigh.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDpaper_Heigh.Minimum = New Decimal(New Integer() {40, 0, 0, 0})
Me.NUDpaper_Heigh.Name = "NUDpaper_Heigh"
Me.NUDpaper_Heigh.Size = New System.Drawing.Size(55, 21)
Me.NUDpaper_Heigh.TabIndex = 1
Me.NUDpaper_Heigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDpaper_Heigh.Value = New Decimal(New Integer() {297, 0, 0, 0})
'
'NUDpaper_Width
'
Me.NUDpaper_Width.DecimalPlaces = 1
Me.NUDpaper_Width.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDpaper_Width.Location = New System.Drawing.Point(68, 26)
Me.NUDpaper_Width.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDpaper_Width.Minimum = New Decimal(New Integer() {40, 0, 0, 0})
Me.NUDpaper_Width.Name = "NUDpaper_Width"
Me.NUDpaper_Width.Size = New System.Drawing.Size(55, 21)
Me.NUDpaper_Width.TabIndex = 0
Me.NUDpaper_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDpaper_Width.Value = New Decimal(New Integer() {210, 0, 0, 0})
'
'Label8
'
Me.Label8.AutoSize = True
Me.Label8.Location = New System.Drawing.Point(28, 31)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(35, 12)
Me.Label8.TabIndex = 4
Me.Label8.Text = "纸宽:"
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(6, 101)
Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(59, 12)
Me.Label2.TabIndex = 24
Me.Label2.Text = "纸张方向:"
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(15, 292)
Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(47, 12)
Me.Label4.TabIndex = 52
Me.Label4.Text = "主标题:"
'
'txtmaintitle
'
Me.txtmaintitle.Location = New System.Drawing.Point(76, 284)
Me.txtmaintitle.Margin = New System.Windows.Forms.Padding(2)
Me.txtmaintitle.Name = "txtmaintitle"
Me.txtmaintitle.Size = New System.Drawing.Size(456, 21)
Me.txtmaintitle.TabIndex = 4
'
'GroupBox4
'
Me.GroupBox4.Controls.Add(Me.CmbPrinter)
Me.GroupBox4.Location = New System.Drawing.Point(9, 62)
Me.GroupBox4.Name = "GroupBox4"
Me.GroupBox4.Size = New System.Drawing.Size(522, 45)
Me.GroupBox4.TabIndex = 1
Me.GroupBox4.TabStop = False
Me.GroupBox4.Text = "选择打印机:"
'
'CmbPrinter
'
Me.CmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.CmbPrinter.FormattingEnabled = True
Me.CmbPrinter.Location = New System.Drawing.Point(24, 20)
Me.CmbPrinter.Name = "CmbPrinter"
Me.CmbPrinter.Size = New System.Drawing.Size(468, 20)
Me.CmbPrinter.TabIndex = 0
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.Label1)
Me.GroupBox1.Controls.Add(Me.NudRowHeighBs)
Me.GroupBox1.Controls.Add(Me.Label15)
Me.GroupBox1.Controls.Add(Me.NUDbj_right)
Me.GroupBox1.Controls.Add(Me.NUDbj_left)
Me.GroupBox1.Controls.Add(Me.Label13)
Me.GroupBox1.Controls.Add(Me.Label14)
Me.GroupBox1.Controls.Add(Me.Label12)
Me.GroupBox1.Controls.Add(Me.NUDbj_bottom)
Me.GroupBox1.Controls.Add(Me.NUDbj_top)
Me.GroupBox1.Controls.Add(Me.Label11)
Me.GroupBox1.Controls.Add(Me.Label9)
Me.GroupBox1.Controls.Add(Me.Panel2)
Me.GroupBox1.Controls.Add(Me.NUDpaper_Heigh)
Me.GroupBox1.Controls.Add(Me.NUDpaper_Width)
Me.GroupBox1.Controls.Add(Me.Label8)
Me.GroupBox1.Controls.Add(Me.Label2)
Me.GroupBox1.Location = New System.Drawing.Point(9, 113)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(271, 122)
Me.GroupBox1.TabIndex = 2
Me.GroupBox1.TabStop = False
Me.GroupBox1.Text = "纸张大小（毫米）:"
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Location = New System.Drawing.Point(6, 79)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(59, 12)
Me.Label1.TabIndex = 38
Me.Label1.Text = "行高倍数:"
'
'NudRowHeighBs
'
Me.NudRowHeighBs.DecimalPlaces = 1
Me.NudRowHeighBs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NudRowHeighBs.Location = New System.Drawing.Point(68, 71)
Me.NudRowHeighBs.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
Me.NudRowHeighBs.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
Me.NudRowHeighBs.Name = "NudRowHeighBs"
Me.NudRowHeighBs.Size = New System.Drawing.Size(55, 21)
Me.NudRowHeighBs.TabIndex = 37
Me.NudRowHeighBs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NudRowHeighBs.Value = New Decimal(New Integer() {13, 0, 0, 65536})
'
'Label15
'
Me.Label15.AutoSize = True
Me.Label15.Location = New System.Drawing.Point(176, 102)
Me.Label15.Name = "Label15"
Me.Label15.Size = New System.Drawing.Size(23, 12)
Me.Label15.TabIndex = 36
Me.Label15.Text = "右:"
'
'NUDbj_right
'
Me.NUDbj_right.DecimalPlaces = 1
Me.NUDbj_right.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDbj_right.Location = New System.Drawing.Point(210, 94)
Me.NUDbj_right.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDbj_right.Name = "NUDbj_right"
Me.NUDbj_right.Size = New System.Drawing.Size(55, 21)
Me.NUDbj_right.TabIndex = 35
Me.NUDbj_right.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDbj_right.Value = New Decimal(New Integer() {10, 0, 0, 0})
'
'NUDbj_left
'
Me.NUDbj_left.DecimalPlaces = 1
Me.NUDbj_left.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDbj_left.Location = New System.Drawing.Point(210, 71)
Me.NUDbj_left.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDbj_left.Name = "NUDbj_left"
Me.NUDbj_left.Size = New System.Drawing.Size(55, 21)
Me.NUDbj_left.TabIndex = 34
Me.NUDbj_left.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDbj_left.Value = New Decimal(New Integer() {10, 0, 0, 0})
'
'Label13
'
Me.Label13.AutoSize = True
Me.Label13.Location = New System.Drawing.Point(176, 79)
Me.Label13.Name = "Label13"
Me.Label13.Size = New System.Drawing.Size(23, 12)
Me.Label13.TabIndex = 33
Me.Label13.Text = "左:"
'
'Label14
'
Me.Label14.AutoSize = True
Me.Label14.Location = New System.Drawing.Point(176, 57)
Me.Label14.Name = "Label14"
Me.Label14.Size = New System.Drawing.Size(23, 12)
Me.Label14.TabIndex = 32
Me.Label14.Text = "下:"
'
'Label12
'
Me.Label12.AutoSize = True
Me.Label12.Location = New System.Drawing.Point(176, 34)
Me.Label12.Name = "Label12"
Me.Label12.Size = New System.Drawing.Size(23, 12)
Me.Label12.TabIndex = 31
Me.Label12.Text = "上:"
'
'NUDbj_bottom
'
Me.NUDbj_bottom.DecimalPlaces = 1
Me.NUDbj_bottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDbj_bottom.Location = New System.Drawing.Point(210, 49)
Me.NUDbj_bottom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDbj_bottom.Name = "NUDbj_bottom"
Me.NUDbj_bottom.Size = New System.Drawing.Size(55, 21)
Me.NUDbj_bottom.TabIndex = 30
Me.NUDbj_bottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDbj_bottom.Value = New Decimal(New Integer() {10, 0, 0, 0})
'
'NUDbj_top
'
Me.NUDbj_top.DecimalPlaces = 1
Me.NUDbj_top.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
Me.NUDbj_top.Location = New System.Drawing.Point(210, 26)
Me.NUDbj_top.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
Me.NUDbj_top.Name = "NUDbj_top"
Me.NUDbj_top.Size = New System.Drawing.Size(55, 21)
Me.NUDbj_top.TabIndex = 29
Me.NUDbj_top.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
Me.NUDbj_top.Value = New Decimal(New Integer() {10, 0, 0, 0})
'
'Label11
'
Me.Label11.AutoSize = True
Me.Label11.Location = New System.Drawing.Point(154, 18)
Me.Label11.Name = "Label11"
Me.Label11.Size = New System.Drawing.Size(47, 12)
Me.Label11.TabIndex = 28
Me.Label11.Text = "页边距:"
'
'Label9
'
Me.Label9.AutoSize = True
Me.Label9.Location = New System.Drawing.Point(28, 54)
Me.Label9.Name = "Label9"
Me.Label9.Size = New System.Drawing.Size(35, 12)
Me.Label9.TabIndex = 27
Me.Label9.Text = "纸高:"
'
'chkAutoWidth
'
Me.chkAutoWidth.AutoSize = True
Me.chkAutoWidth.Location = New System.Drawing.Point(394, 21)
Me.chkAutoWidth.Margin = New System.Windows.Forms.Padding(2)
Me.chkAutoWidth.Name = "chkAutoWidth"
Me.chkAutoWidth.Size = New System.Drawing.Size(108, 16)
Me.chkAutoWidth.TabIndex = 56
Me.chkAutoWidth.Text = "自适应纸张宽度"
Me.chkAutoWidth.UseVisualStyleBackColor = True
'
'Label16
'
Me.Label16.AutoSize = True
Me.Label16.Location = New System.Drawing.Point(4, 23)
Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Label16.Name = "Label16"
Me.Label16.Size = New System.Drawing.Size(95, 12)
Me.Label16.TabIndex = 57
Me.Label16.Text = "打印表格的列宽:"
'
'optcolwidth_auto
'
Me.optcolwidth_auto.AutoSize = True
Me.optcolwidth_auto.Location = New System.Drawing.Point(248, 20)
Me.optcolwidth_auto.Margin = New System.Windows.Forms.Padding(2)
Me.optcolwidth_auto.Name = "optcolwidth_auto"
Me.optcolwidth_auto.Size = New System.Drawing.Size(131, 16)
Me.optcolwidth_auto.TabIndex = 1
Me.optcolwidth_auto.TabStop = True
Me.optcolwidth_auto.Text = "按内容多少自动列宽"
Me.optcolwidth_auto.UseVisualStyleBackColor = True
'
'optcolwidth_display
'
Me.optcolwidth_display.AutoSize = True
Me.optcolwidth_display.Location = New System.Drawing.Point(124, 22)
Me.optcolwidth_display.Margin = New System.Windows.Forms.Padding(2)
Me.optcolwidth_display.Name = "optcolwidth_display"
Me.optcolwidth_display.Size = New System.Drawing.Size(119, 16)
Me.optcolwidth_display.TabIndex = 0
Me.optcolwidth_display.TabStop = True
Me.optcolwidth_display.Text = "按表格显示的列宽"
Me.optcolwidth_display.UseVisualStyleBackColor = True
'
'GroupBox3
'
Me.GroupBox3.Controls.Add(Me.chkAutoWidth)
Me.GroupBox3.Controls.Add(Me.optcolwidth_auto)
Me.GroupBox3.Controls.Add(Me.Label16)
Me.GroupBox3.Controls.Add(Me.optcolwidth_display)
Me.GroupBox3.Location = New System.Drawing.Point(10, 232)
Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
Me.GroupBox3.Name = "GroupBox3"
Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
Me.GroupBox3.Size = New System.Drawing.Size(520, 43)
Me.GroupBox3.TabIndex = 58
Me.GroupBox3.TabStop = False
'
'ContextMenuStrip_Excel
'
Me.ContextMenuStrip_Excel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Excel快速导出, Me.Excel快速导出包含产品图片ToolStripMenuItem, Me.ToolStripMenuItem_2003excel})
Me.ContextMenuStrip_Excel.Name = "ContextMenuStrip_Excel"
Me.ContextMenuStrip_Excel.Size = New System.Drawing.Size(248, 70)
'
'Excel快速导出
'
Me.Excel快速导出.Name = "Excel快速导出"
Me.Excel快速导出.Size = New System.Drawing.Size(247, 22)
Me.Excel快速导出.Text = "Excel快速导出"
'
'Excel快速导出包含产品图片ToolStripMenuItem
'
Me.Excel快速导出包含产品图片ToolStripMenuItem.Name = "Excel快速导出包含产品图片ToolStripMenuItem"
Me.Excel快速导出包含产品图片ToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
Me.Excel快速导出包含产品图片ToolStripMenuItem.Text = "Excel快速导出_包含产品图片"
'
'ToolStripMenuItem_2003excel
'
Me.ToolStripMenuItem_2003excel.Name = "ToolStripMenuItem_2003excel"
Me.ToolStripMenuItem_2003excel.Size = New System.Drawing.Size(247, 22)
Me.ToolStripMenuItem_2003excel.Text = "2003版 Excel（txt制表符格式）"
'
'Label5
'
Me.Label5.AutoSize = True
Me.Label5.Location = New System.Drawing.Point(15, 319)
Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(47, 12)
Me.Label5.TabIndex = 62
Me.Label5.Text = "副标题:"
'
'txtsectitle
'
Me.txtsectitle.Location = New System.Drawing.Point(76, 311)
Me.txtsectitle.Margin = New System.Windows.Forms.Padding(2)
Me.txtsectitle.Name = "txtsectitle"
Me.txtsectitle.Size = New System.Drawing.Size(456, 21)
Me.txtsectitle.TabIndex = 5
'
'chkdatetime_deltime
'
Me.chkdatetime_deltime.AutoSize = True
Me.chkdatetime_deltime.Location = New System.Drawing.Point(78, 343)
Me.chkdatetime_deltime.Name = "chkdatetime_deltime"
Me.chkdatetime_deltime.Size = New System.Drawing.Size(204, 16)
Me.chkdatetime_deltime.TabIndex = 63
Me.chkdatetime_deltime.Text = "日期时间：只打印日期，去掉时间"
Me.chkdatetime_deltime.UseVisualStyleBackColor = True
'
'chkth_fz
'
Me.chkth_fz.AutoSize = True
Me.chkth_fz.Location = New System.Drawing.Point(303, 343)
Me.chkth_fz.Name = "chkth_fz"
Me.chkth_fz.Size = New System.Drawing.Size(228, 16)
Me.chkth_fz.TabIndex = 64
Me.chkth_fz.Text = "退货单：数量、金额、重量以负值输出"
Me.chkth_fz.UseVisualStyleBackColor = True
'
'frmprndgv
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.CancelButton = Me.btncancel
Me.ClientSize = New System.Drawing.Size(541, 544)
Me.Controls.Add(Me.chkth_fz)
Me.Controls.Add(Me.chkdatetime_deltime)
Me.Controls.Add(Me.Label5)
Me.Controls.Add(Me.txtsectitle)
Me.Controls.Add(Me.DGVPRN)
Me.Controls.Add(Me.btnmovedown)
Me.Controls.Add(Me.btnmoveup)
Me.Controls.Add(Me.DGVPRNCOL)
Me.Controls.Add(Me.Panel1)
Me.Controls.Add(Me.Label3)
Me.Controls.Add(Me.GroupBox2)
Me.Controls.Add(Me.Label4)
Me.Controls.Add(Me.txtmaintitle)
Me.Controls.Add(Me.GroupBox4)
Me.Controls.Add(Me.GroupBox1)
Me.Controls.Add(Me.GroupBox3)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Margin = New System.Windows.Forms.Padding(2)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmprndgv"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "报表打印"
CType(Me.DGVPRN, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel2.ResumeLayout(False)
Me.Panel2.PerformLayout()
CType(Me.DGVPRNCOL, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel1.ResumeLayout(False)
Me.Panel1.PerformLayout()
Me.GroupBox2.ResumeLayout(False)
Me.GroupBox2.PerformLayout()
CType(Me.nudrow_end, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.nudrow_start, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDpaper_Heigh, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDpaper_Width, System.ComponentModel.ISupportInitialize).EndInit()
Me.GroupBox4.ResumeLayout(False)
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
CType(Me.NudRowHeighBs, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDbj_right, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDbj_left, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDbj_bottom, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.NUDbj_top, System.ComponentModel.ISupportInitialize).EndInit()
Me.GroupBox3.ResumeLayout(False)
Me.GroupBox3.PerformLayout()
Me.ContextMenuStrip_Excel.ResumeLayout(False)
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents DGVPRN As System.Windows.Forms.DataGridView
    Friend WithEvents btnmovedown As System.Windows.Forms.Button
    Friend WithEvents btnmoveup As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optfx_hx As System.Windows.Forms.RadioButton
    Friend WithEvents optfx_zx As System.Windows.Forms.RadioButton
    Friend WithEvents DGVPRNCOL As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnprn As System.Windows.Forms.Button
    Friend WithEvents btnpre As System.Windows.Forms.Button
    Friend WithEvents btnoutxls As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtrow As System.Windows.Forms.TextBox
    Friend WithEvents nudrow_end As System.Windows.Forms.NumericUpDown
    Friend WithEvents optrowman As System.Windows.Forms.RadioButton
    Friend WithEvents optrowfromto As System.Windows.Forms.RadioButton
    Friend WithEvents nudrow_start As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NUDpaper_Heigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDpaper_Width As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtmaintitle As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoWidth As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents NUDbj_right As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDbj_left As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NUDbj_bottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDbj_top As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents optcolwidth_auto As System.Windows.Forms.RadioButton
    Friend WithEvents optcolwidth_display As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NudRowHeighBs As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuStrip_Excel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_2003excel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Excel快速导出 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Excel快速导出包含产品图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtsectitle As System.Windows.Forms.TextBox
    Friend WithEvents chkdatetime_deltime As System.Windows.Forms.CheckBox
    Friend WithEvents chkth_fz As System.Windows.Forms.CheckBox
End Class
