<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_scjhb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_scjhb))
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.DGV = New lanrinia.RowMergeView()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.Pandj = New System.Windows.Forms.Panel()
        Me.txtcpmc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbgxzt = New System.Windows.Forms.ComboBox()
        Me.cmbscgx = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkhide_nouse_or_wc = New System.Windows.Forms.CheckBox()
        Me.chkfixcol_gx = New System.Windows.Forms.CheckBox()
        Me.chkzdrq = New System.Windows.Forms.CheckBox()
        Me.chkfixcol_cp = New System.Windows.Forms.CheckBox()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbnouse = New System.Windows.Forms.Label()
        Me.CmbCur_scgx = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkjhrq = New System.Windows.Forms.CheckBox()
        Me.dtpjhrq1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpjhrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.BtnSelect_cpbh = New System.Windows.Forms.Button()
        Me.BtnSelect_scrwd_djbh = New System.Windows.Forms.Button()
        Me.txtcpbh = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Txtscrwd_djbh = New System.Windows.Forms.TextBox()
        Me.lbend = New System.Windows.Forms.Label()
        Me.lbscing = New System.Windows.Forms.Label()
        Me.Btnfind = New System.Windows.Forms.Button()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.bntdispitem = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.Btnchgscgx = New System.Windows.Forms.Button()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_dispitem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.生产状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.到达合格数量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.到达不合格数量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.到达时间ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.完成合格数量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.完成不合格数量ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.完成时间ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.单据编号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.交货日期ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.规格型号ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.类别ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工艺1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工艺2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工艺3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工艺4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.工艺5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkdisp_pic = New System.Windows.Forms.CheckBox()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_find.SuspendLayout()
        Me.Pandj.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.ContextMenuStrip_dispitem.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 307)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(962, 187)
        Me.Panel4.TabIndex = 28
        '
        'DGV
        '
        Me.DGV.AllowDrop = True
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Location = New System.Drawing.Point(0, 0)
        Me.DGV.MergeColumnHeaderBackColor = System.Drawing.SystemColors.Control
        Me.DGV.MergeColumnNames = CType(resources.GetObject("DGV.MergeColumnNames"), System.Collections.Generic.List(Of String))
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGV.Size = New System.Drawing.Size(962, 187)
        Me.DGV.TabIndex = 0
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 35)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(962, 225)
        Me.Pan_find.TabIndex = 25
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.chkdisp_pic)
        Me.Pandj.Controls.Add(Me.txtcpmc)
        Me.Pandj.Controls.Add(Me.Label2)
        Me.Pandj.Controls.Add(Me.Panel1)
        Me.Pandj.Controls.Add(Me.chkhide_nouse_or_wc)
        Me.Pandj.Controls.Add(Me.chkfixcol_gx)
        Me.Pandj.Controls.Add(Me.chkzdrq)
        Me.Pandj.Controls.Add(Me.chkfixcol_cp)
        Me.Pandj.Controls.Add(Me.BtnSelect_djbh)
        Me.Pandj.Controls.Add(Me.txtdjbh)
        Me.Pandj.Controls.Add(Me.Label11)
        Me.Pandj.Controls.Add(Me.Label1)
        Me.Pandj.Controls.Add(Me.lbnouse)
        Me.Pandj.Controls.Add(Me.CmbCur_scgx)
        Me.Pandj.Controls.Add(Me.Label9)
        Me.Pandj.Controls.Add(Me.chkjhrq)
        Me.Pandj.Controls.Add(Me.dtpjhrq1)
        Me.Pandj.Controls.Add(Me.dtpjhrq2)
        Me.Pandj.Controls.Add(Me.Label5)
        Me.Pandj.Controls.Add(Me.Label4)
        Me.Pandj.Controls.Add(Me.DTPrq1)
        Me.Pandj.Controls.Add(Me.DTPrq2)
        Me.Pandj.Controls.Add(Me.Label7)
        Me.Pandj.Controls.Add(Me.Label29)
        Me.Pandj.Controls.Add(Me.BtnSelect_cpbh)
        Me.Pandj.Controls.Add(Me.BtnSelect_scrwd_djbh)
        Me.Pandj.Controls.Add(Me.txtcpbh)
        Me.Pandj.Controls.Add(Me.Label3)
        Me.Pandj.Controls.Add(Me.Label10)
        Me.Pandj.Controls.Add(Me.Txtscrwd_djbh)
        Me.Pandj.Controls.Add(Me.lbend)
        Me.Pandj.Controls.Add(Me.lbscing)
        Me.Pandj.Controls.Add(Me.Btnfind)
        Me.Pandj.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pandj.Location = New System.Drawing.Point(0, 0)
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(962, 219)
        Me.Pandj.TabIndex = 0
        '
        'txtcpmc
        '
        Me.txtcpmc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcpmc.Location = New System.Drawing.Point(77, 66)
        Me.txtcpmc.Name = "txtcpmc"
        Me.txtcpmc.Size = New System.Drawing.Size(176, 21)
        Me.txtcpmc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 784
        Me.Label2.Text = "产品名称:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbgxzt)
        Me.Panel1.Controls.Add(Me.cmbscgx)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(291, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(259, 65)
        Me.Panel1.TabIndex = 5
        '
        'cmbgxzt
        '
        Me.cmbgxzt.FormattingEnabled = True
        Me.cmbgxzt.Location = New System.Drawing.Point(95, 35)
        Me.cmbgxzt.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbgxzt.Name = "cmbgxzt"
        Me.cmbgxzt.Size = New System.Drawing.Size(146, 20)
        Me.cmbgxzt.TabIndex = 1
        '
        'cmbscgx
        '
        Me.cmbscgx.FormattingEnabled = True
        Me.cmbscgx.Location = New System.Drawing.Point(95, 9)
        Me.cmbscgx.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbscgx.Name = "cmbscgx"
        Me.cmbscgx.Size = New System.Drawing.Size(146, 20)
        Me.cmbscgx.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 12)
        Me.Label6.TabIndex = 678
        Me.Label6.Text = "工序当前状态:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 12)
        Me.Label12.TabIndex = 677
        Me.Label12.Text = "包含生产工序:"
        '
        'chkhide_nouse_or_wc
        '
        Me.chkhide_nouse_or_wc.AutoSize = True
        Me.chkhide_nouse_or_wc.Location = New System.Drawing.Point(568, 195)
        Me.chkhide_nouse_or_wc.Margin = New System.Windows.Forms.Padding(2)
        Me.chkhide_nouse_or_wc.Name = "chkhide_nouse_or_wc"
        Me.chkhide_nouse_or_wc.Size = New System.Drawing.Size(294, 16)
        Me.chkhide_nouse_or_wc.TabIndex = 781
        Me.chkhide_nouse_or_wc.Text = "隐藏【不使用】或 【生产状态=已完成】 的工序列"
        Me.chkhide_nouse_or_wc.UseVisualStyleBackColor = True
        '
        'chkfixcol_gx
        '
        Me.chkfixcol_gx.AutoSize = True
        Me.chkfixcol_gx.Checked = True
        Me.chkfixcol_gx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfixcol_gx.Location = New System.Drawing.Point(568, 169)
        Me.chkfixcol_gx.Margin = New System.Windows.Forms.Padding(2)
        Me.chkfixcol_gx.Name = "chkfixcol_gx"
        Me.chkfixcol_gx.Size = New System.Drawing.Size(180, 16)
        Me.chkfixcol_gx.TabIndex = 780
        Me.chkfixcol_gx.Text = "表格左边当前工序固定不移动"
        Me.chkfixcol_gx.UseVisualStyleBackColor = True
        '
        'chkzdrq
        '
        Me.chkzdrq.AutoSize = True
        Me.chkzdrq.Location = New System.Drawing.Point(568, 12)
        Me.chkzdrq.Margin = New System.Windows.Forms.Padding(2)
        Me.chkzdrq.Name = "chkzdrq"
        Me.chkzdrq.Size = New System.Drawing.Size(72, 16)
        Me.chkzdrq.TabIndex = 6
        Me.chkzdrq.Text = "制单日期"
        Me.chkzdrq.UseVisualStyleBackColor = True
        '
        'chkfixcol_cp
        '
        Me.chkfixcol_cp.AutoSize = True
        Me.chkfixcol_cp.Checked = True
        Me.chkfixcol_cp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfixcol_cp.Location = New System.Drawing.Point(568, 149)
        Me.chkfixcol_cp.Margin = New System.Windows.Forms.Padding(2)
        Me.chkfixcol_cp.Name = "chkfixcol_cp"
        Me.chkfixcol_cp.Size = New System.Drawing.Size(156, 16)
        Me.chkfixcol_cp.TabIndex = 778
        Me.chkfixcol_cp.Text = "表格左边产品固定不移动"
        Me.chkfixcol_cp.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(226, 10)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_djbh.TabIndex = 777
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        '
        'txtdjbh
        '
        Me.txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdjbh.Location = New System.Drawing.Point(77, 10)
        Me.txtdjbh.Name = "txtdjbh"
        Me.txtdjbh.Size = New System.Drawing.Size(144, 21)
        Me.txtdjbh.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 776
        Me.Label11.Text = "单据编号:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(297, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 12)
        Me.Label1.TabIndex = 773
        Me.Label1.Text = "不列出:单据状态是【已完成】的单据"
        '
        'lbnouse
        '
        Me.lbnouse.AutoSize = True
        Me.lbnouse.BackColor = System.Drawing.Color.DimGray
        Me.lbnouse.ForeColor = System.Drawing.Color.White
        Me.lbnouse.Location = New System.Drawing.Point(297, 195)
        Me.lbnouse.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbnouse.Name = "lbnouse"
        Me.lbnouse.Size = New System.Drawing.Size(125, 12)
        Me.lbnouse.TabIndex = 771
        Me.lbnouse.Text = "产品没使用工序的颜色"
        '
        'CmbCur_scgx
        '
        Me.CmbCur_scgx.FormattingEnabled = True
        Me.CmbCur_scgx.Location = New System.Drawing.Point(77, 124)
        Me.CmbCur_scgx.Margin = New System.Windows.Forms.Padding(2)
        Me.CmbCur_scgx.Name = "CmbCur_scgx"
        Me.CmbCur_scgx.Size = New System.Drawing.Size(176, 20)
        Me.CmbCur_scgx.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 770
        Me.Label9.Text = "当前工序:"
        '
        'chkjhrq
        '
        Me.chkjhrq.AutoSize = True
        Me.chkjhrq.Location = New System.Drawing.Point(568, 65)
        Me.chkjhrq.Margin = New System.Windows.Forms.Padding(2)
        Me.chkjhrq.Name = "chkjhrq"
        Me.chkjhrq.Size = New System.Drawing.Size(72, 16)
        Me.chkjhrq.TabIndex = 9
        Me.chkjhrq.Text = "交货日期"
        Me.chkjhrq.UseVisualStyleBackColor = True
        '
        'dtpjhrq1
        '
        Me.dtpjhrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpjhrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpjhrq1.Location = New System.Drawing.Point(681, 60)
        Me.dtpjhrq1.Name = "dtpjhrq1"
        Me.dtpjhrq1.Size = New System.Drawing.Size(156, 21)
        Me.dtpjhrq1.TabIndex = 10
        '
        'dtpjhrq2
        '
        Me.dtpjhrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpjhrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpjhrq2.Location = New System.Drawing.Point(681, 86)
        Me.dtpjhrq2.Name = "dtpjhrq2"
        Me.dtpjhrq2.Size = New System.Drawing.Size(156, 21)
        Me.dtpjhrq2.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(641, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 769
        Me.Label5.Text = "终止:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(641, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 12)
        Me.Label4.TabIndex = 768
        Me.Label4.Text = "起始:"
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(681, 8)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(156, 21)
        Me.DTPrq1.TabIndex = 7
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(681, 34)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(156, 21)
        Me.DTPrq2.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(641, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 12)
        Me.Label7.TabIndex = 767
        Me.Label7.Text = "终止:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(641, 14)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 12)
        Me.Label29.TabIndex = 766
        Me.Label29.Text = "起始:"
        '
        'BtnSelect_cpbh
        '
        Me.BtnSelect_cpbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_cpbh.Location = New System.Drawing.Point(226, 38)
        Me.BtnSelect_cpbh.Name = "BtnSelect_cpbh"
        Me.BtnSelect_cpbh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_cpbh.TabIndex = 3
        Me.BtnSelect_cpbh.UseVisualStyleBackColor = True
        '
        'BtnSelect_scrwd_djbh
        '
        Me.BtnSelect_scrwd_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_scrwd_djbh.Location = New System.Drawing.Point(226, 94)
        Me.BtnSelect_scrwd_djbh.Name = "BtnSelect_scrwd_djbh"
        Me.BtnSelect_scrwd_djbh.Size = New System.Drawing.Size(27, 21)
        Me.BtnSelect_scrwd_djbh.TabIndex = 2
        Me.BtnSelect_scrwd_djbh.UseVisualStyleBackColor = True
        '
        'txtcpbh
        '
        Me.txtcpbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcpbh.Location = New System.Drawing.Point(77, 38)
        Me.txtcpbh.Name = "txtcpbh"
        Me.txtcpbh.Size = New System.Drawing.Size(144, 21)
        Me.txtcpbh.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 686
        Me.Label3.Text = "产品编号:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 685
        Me.Label10.Text = "任务单号:"
        '
        'Txtscrwd_djbh
        '
        Me.Txtscrwd_djbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtscrwd_djbh.Location = New System.Drawing.Point(77, 95)
        Me.Txtscrwd_djbh.Name = "Txtscrwd_djbh"
        Me.Txtscrwd_djbh.Size = New System.Drawing.Size(144, 21)
        Me.Txtscrwd_djbh.TabIndex = 3
        '
        'lbend
        '
        Me.lbend.AutoSize = True
        Me.lbend.BackColor = System.Drawing.Color.Lime
        Me.lbend.Location = New System.Drawing.Point(297, 159)
        Me.lbend.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbend.Name = "lbend"
        Me.lbend.Size = New System.Drawing.Size(101, 12)
        Me.lbend.TabIndex = 683
        Me.lbend.Text = "已完工的工序颜色"
        '
        'lbscing
        '
        Me.lbscing.AutoSize = True
        Me.lbscing.BackColor = System.Drawing.Color.Violet
        Me.lbscing.Location = New System.Drawing.Point(297, 178)
        Me.lbscing.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbscing.Name = "lbscing"
        Me.lbscing.Size = New System.Drawing.Size(113, 12)
        Me.lbscing.TabIndex = 682
        Me.lbscing.Text = "正在生产的工序颜色"
        '
        'Btnfind
        '
        Me.Btnfind.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Btnfind.Location = New System.Drawing.Point(17, 165)
        Me.Btnfind.Margin = New System.Windows.Forms.Padding(2)
        Me.Btnfind.Name = "Btnfind"
        Me.Btnfind.Size = New System.Drawing.Size(237, 46)
        Me.Btnfind.TabIndex = 12
        Me.Btnfind.Text = "&F 刷新 【列出生产流程表】"
        Me.Btnfind.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(114, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "生产计划表"
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(376, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(75, 33)
        Me.Btnclose.TabIndex = 5
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(289, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 33)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.bntdispitem)
        Me.Pan_btn.Controls.Add(Me.btnlook)
        Me.Pan_btn.Controls.Add(Me.Btnchgscgx)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 260)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Pan_btn.Size = New System.Drawing.Size(962, 47)
        Me.Pan_btn.TabIndex = 0
        '
        'bntdispitem
        '
        Me.bntdispitem.AutoSize = True
        Me.bntdispitem.Dock = System.Windows.Forms.DockStyle.Left
        Me.bntdispitem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bntdispitem.Location = New System.Drawing.Point(178, 5)
        Me.bntdispitem.Name = "bntdispitem"
        Me.bntdispitem.Size = New System.Drawing.Size(111, 33)
        Me.bntdispitem.TabIndex = 2
        Me.bntdispitem.Text = "&I 设置显示项目▼"
        Me.bntdispitem.UseVisualStyleBackColor = True
        '
        'btnlook
        '
        Me.btnlook.AutoSize = True
        Me.btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook.Location = New System.Drawing.Point(103, 5)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(75, 33)
        Me.btnlook.TabIndex = 1
        Me.btnlook.Text = "&L 查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        '
        'Btnchgscgx
        '
        Me.Btnchgscgx.AutoSize = True
        Me.Btnchgscgx.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnchgscgx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnchgscgx.Location = New System.Drawing.Point(4, 5)
        Me.Btnchgscgx.Name = "Btnchgscgx"
        Me.Btnchgscgx.Size = New System.Drawing.Size(99, 33)
        Me.Btnchgscgx.TabIndex = 0
        Me.Btnchgscgx.Text = "&G 更改生产进度"
        Me.Btnchgscgx.UseVisualStyleBackColor = True
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(962, 35)
        Me.Panmain.TabIndex = 27
        '
        'ContextMenuStrip_dispitem
        '
        Me.ContextMenuStrip_dispitem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.生产状态ToolStripMenuItem, Me.到达合格数量ToolStripMenuItem, Me.到达不合格数量ToolStripMenuItem, Me.到达时间ToolStripMenuItem, Me.完成合格数量ToolStripMenuItem, Me.完成不合格数量ToolStripMenuItem, Me.完成时间ToolStripMenuItem, Me.备注ToolStripMenuItem, Me.单据编号ToolStripMenuItem, Me.交货日期ToolStripMenuItem, Me.规格型号ToolStripMenuItem, Me.类别ToolStripMenuItem, Me.工艺1ToolStripMenuItem, Me.工艺2ToolStripMenuItem, Me.工艺3ToolStripMenuItem, Me.工艺4ToolStripMenuItem, Me.工艺5ToolStripMenuItem})
        Me.ContextMenuStrip_dispitem.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_dispitem.Size = New System.Drawing.Size(161, 378)
        '
        '生产状态ToolStripMenuItem
        '
        Me.生产状态ToolStripMenuItem.Checked = True
        Me.生产状态ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.生产状态ToolStripMenuItem.Name = "生产状态ToolStripMenuItem"
        Me.生产状态ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.生产状态ToolStripMenuItem.Text = "生产状态"
        '
        '到达合格数量ToolStripMenuItem
        '
        Me.到达合格数量ToolStripMenuItem.Checked = True
        Me.到达合格数量ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.到达合格数量ToolStripMenuItem.Name = "到达合格数量ToolStripMenuItem"
        Me.到达合格数量ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.到达合格数量ToolStripMenuItem.Text = "到达合格数量"
        '
        '到达不合格数量ToolStripMenuItem
        '
        Me.到达不合格数量ToolStripMenuItem.Checked = True
        Me.到达不合格数量ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.到达不合格数量ToolStripMenuItem.Name = "到达不合格数量ToolStripMenuItem"
        Me.到达不合格数量ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.到达不合格数量ToolStripMenuItem.Text = "到达不合格数量"
        '
        '到达时间ToolStripMenuItem
        '
        Me.到达时间ToolStripMenuItem.Checked = True
        Me.到达时间ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.到达时间ToolStripMenuItem.Name = "到达时间ToolStripMenuItem"
        Me.到达时间ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.到达时间ToolStripMenuItem.Text = "到达时间"
        '
        '完成合格数量ToolStripMenuItem
        '
        Me.完成合格数量ToolStripMenuItem.Checked = True
        Me.完成合格数量ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.完成合格数量ToolStripMenuItem.Name = "完成合格数量ToolStripMenuItem"
        Me.完成合格数量ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.完成合格数量ToolStripMenuItem.Text = "完成合格数量"
        '
        '完成不合格数量ToolStripMenuItem
        '
        Me.完成不合格数量ToolStripMenuItem.Checked = True
        Me.完成不合格数量ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.完成不合格数量ToolStripMenuItem.Name = "完成不合格数量ToolStripMenuItem"
        Me.完成不合格数量ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.完成不合格数量ToolStripMenuItem.Text = "完成不合格数量"
        '
        '完成时间ToolStripMenuItem
        '
        Me.完成时间ToolStripMenuItem.Checked = True
        Me.完成时间ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.完成时间ToolStripMenuItem.Name = "完成时间ToolStripMenuItem"
        Me.完成时间ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.完成时间ToolStripMenuItem.Text = "完成时间"
        '
        '备注ToolStripMenuItem
        '
        Me.备注ToolStripMenuItem.Checked = True
        Me.备注ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.备注ToolStripMenuItem.Name = "备注ToolStripMenuItem"
        Me.备注ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.备注ToolStripMenuItem.Text = "备注"
        '
        '单据编号ToolStripMenuItem
        '
        Me.单据编号ToolStripMenuItem.Checked = True
        Me.单据编号ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.单据编号ToolStripMenuItem.Name = "单据编号ToolStripMenuItem"
        Me.单据编号ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.单据编号ToolStripMenuItem.Text = "单据编号"
        '
        '交货日期ToolStripMenuItem
        '
        Me.交货日期ToolStripMenuItem.Checked = True
        Me.交货日期ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.交货日期ToolStripMenuItem.Name = "交货日期ToolStripMenuItem"
        Me.交货日期ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.交货日期ToolStripMenuItem.Text = "交货日期"
        '
        '规格型号ToolStripMenuItem
        '
        Me.规格型号ToolStripMenuItem.Checked = True
        Me.规格型号ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.规格型号ToolStripMenuItem.Name = "规格型号ToolStripMenuItem"
        Me.规格型号ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.规格型号ToolStripMenuItem.Text = "规格型号"
        '
        '类别ToolStripMenuItem
        '
        Me.类别ToolStripMenuItem.Checked = True
        Me.类别ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.类别ToolStripMenuItem.Name = "类别ToolStripMenuItem"
        Me.类别ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.类别ToolStripMenuItem.Text = "类别"
        '
        '工艺1ToolStripMenuItem
        '
        Me.工艺1ToolStripMenuItem.Checked = True
        Me.工艺1ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工艺1ToolStripMenuItem.Name = "工艺1ToolStripMenuItem"
        Me.工艺1ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.工艺1ToolStripMenuItem.Text = "工艺1"
        '
        '工艺2ToolStripMenuItem
        '
        Me.工艺2ToolStripMenuItem.Checked = True
        Me.工艺2ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工艺2ToolStripMenuItem.Name = "工艺2ToolStripMenuItem"
        Me.工艺2ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.工艺2ToolStripMenuItem.Text = "工艺2"
        '
        '工艺3ToolStripMenuItem
        '
        Me.工艺3ToolStripMenuItem.Checked = True
        Me.工艺3ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工艺3ToolStripMenuItem.Name = "工艺3ToolStripMenuItem"
        Me.工艺3ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.工艺3ToolStripMenuItem.Text = "工艺3"
        '
        '工艺4ToolStripMenuItem
        '
        Me.工艺4ToolStripMenuItem.Checked = True
        Me.工艺4ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工艺4ToolStripMenuItem.Name = "工艺4ToolStripMenuItem"
        Me.工艺4ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.工艺4ToolStripMenuItem.Text = "工艺4"
        '
        '工艺5ToolStripMenuItem
        '
        Me.工艺5ToolStripMenuItem.Checked = True
        Me.工艺5ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.工艺5ToolStripMenuItem.Name = "工艺5ToolStripMenuItem"
        Me.工艺5ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.工艺5ToolStripMenuItem.Text = "工艺5"
        '
        'chkdisp_pic
        '
        Me.chkdisp_pic.AutoSize = True
        Me.chkdisp_pic.Location = New System.Drawing.Point(568, 128)
        Me.chkdisp_pic.Margin = New System.Windows.Forms.Padding(2)
        Me.chkdisp_pic.Name = "chkdisp_pic"
        Me.chkdisp_pic.Size = New System.Drawing.Size(150, 16)
        Me.chkdisp_pic.TabIndex = 785
        Me.chkdisp_pic.Text = "点击表格产品,显示图片"
        Me.chkdisp_pic.UseVisualStyleBackColor = True
        '
        'frmyw_scjhb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(962, 494)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Panmain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_scjhb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生产计划表"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_find.ResumeLayout(False)
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.ContextMenuStrip_dispitem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As lanrinia.RowMergeView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents Btnchgscgx As System.Windows.Forms.Button
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents cmbgxzt As System.Windows.Forms.ComboBox
    Friend WithEvents cmbscgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Btnfind As System.Windows.Forms.Button
    Friend WithEvents lbend As System.Windows.Forms.Label
    Friend WithEvents lbscing As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_cpbh As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_scrwd_djbh As System.Windows.Forms.Button
    Friend WithEvents txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtscrwd_djbh As System.Windows.Forms.TextBox
    Friend WithEvents CmbCur_scgx As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkjhrq As System.Windows.Forms.CheckBox
    Friend WithEvents dtpjhrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpjhrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lbnouse As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents chkfixcol_cp As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip_dispitem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 生产状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 到达合格数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 到达不合格数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 到达时间ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 完成合格数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 完成不合格数量ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 完成时间ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bntdispitem As System.Windows.Forms.Button
    Friend WithEvents 单据编号ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 交货日期ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 规格型号ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkzdrq As System.Windows.Forms.CheckBox
    Friend WithEvents chkfixcol_gx As System.Windows.Forms.CheckBox
    Friend WithEvents chkhide_nouse_or_wc As System.Windows.Forms.CheckBox
    Friend WithEvents txtcpmc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents 类别ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工艺1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工艺2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工艺3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工艺4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工艺5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkdisp_pic As System.Windows.Forms.CheckBox
End Class
