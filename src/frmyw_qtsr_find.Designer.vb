<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_qtsr_find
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
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.Pandj = New System.Windows.Forms.Panel()
        Me.Optdwtype_all = New System.Windows.Forms.RadioButton()
        Me.Uc_Gys1 = New lanrinia.Uc_Gys()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.Optdwtype_gs = New System.Windows.Forms.RadioButton()
        Me.Optdwtype_gys = New System.Windows.Forms.RadioButton()
        Me.Optdwtype_kh = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbdk_flag = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.Chkinsublb = New System.Windows.Forms.CheckBox()
        Me.cmblb = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Optdispmode_tj = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_mx = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_dj = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkzt_ZFDJ = New System.Windows.Forms.CheckBox()
        Me.chkzt_YXDJ = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.optdjtype_ydd = New System.Windows.Forms.RadioButton()
        Me.optdjtype_zsd = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbdjbz = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbDj_State = New System.Windows.Forms.ComboBox()
        Me.cmbjsr = New lanrinia.comboboxYG()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbjsfs = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtfpdh = New System.Windows.Forms.TextBox()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.btndj_cxzf = New System.Windows.Forms.Button()
        Me.btndj_zf = New System.Windows.Forms.Button()
        Me.BtnDjsh = New System.Windows.Forms.Button()
        Me.BtnCxsh = New System.Windows.Forms.Button()
        Me.btndelydd = New System.Windows.Forms.Button()
        Me.BtnChg = New System.Windows.Forms.Button()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip更改 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Pan_find.SuspendLayout()
        Me.Pandj.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panmain.SuspendLayout()
        Me.ContextMenuStrip更改.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 79)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(984, 252)
        Me.Pan_find.TabIndex = 0
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.Panel1)
        Me.Pandj.Controls.Add(Me.cmbdk_flag)
        Me.Pandj.Controls.Add(Me.Label13)
        Me.Pandj.Controls.Add(Me.BtnSelect_yggh)
        Me.Pandj.Controls.Add(Me.Chkinsublb)
        Me.Pandj.Controls.Add(Me.cmblb)
        Me.Pandj.Controls.Add(Me.Label12)
        Me.Pandj.Controls.Add(Me.Panel5)
        Me.Pandj.Controls.Add(Me.Label8)
        Me.Pandj.Controls.Add(Me.chkzt_ZFDJ)
        Me.Pandj.Controls.Add(Me.chkzt_YXDJ)
        Me.Pandj.Controls.Add(Me.Label9)
        Me.Pandj.Controls.Add(Me.optdjtype_ydd)
        Me.Pandj.Controls.Add(Me.optdjtype_zsd)
        Me.Pandj.Controls.Add(Me.Label11)
        Me.Pandj.Controls.Add(Me.cmbdjbz)
        Me.Pandj.Controls.Add(Me.Label3)
        Me.Pandj.Controls.Add(Me.cmbDj_State)
        Me.Pandj.Controls.Add(Me.cmbjsr)
        Me.Pandj.Controls.Add(Me.Label6)
        Me.Pandj.Controls.Add(Me.Label5)
        Me.Pandj.Controls.Add(Me.cmbjsfs)
        Me.Pandj.Controls.Add(Me.Label4)
        Me.Pandj.Controls.Add(Me.Label2)
        Me.Pandj.Controls.Add(Me.txtfpdh)
        Me.Pandj.Controls.Add(Me.DTPrq2)
        Me.Pandj.Controls.Add(Me.DTPrq1)
        Me.Pandj.Controls.Add(Me.Label7)
        Me.Pandj.Controls.Add(Me.Label1)
        Me.Pandj.Controls.Add(Me.Label10)
        Me.Pandj.Controls.Add(Me.Txtdjbh)
        Me.Pandj.Controls.Add(Me.Label29)
        Me.Pandj.Location = New System.Drawing.Point(0, 0)
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(893, 247)
        Me.Pandj.TabIndex = 0
        '
        'Optdwtype_all
        '
        Me.Optdwtype_all.AutoSize = True
        Me.Optdwtype_all.Checked = True
        Me.Optdwtype_all.Location = New System.Drawing.Point(269, 6)
        Me.Optdwtype_all.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_all.Name = "Optdwtype_all"
        Me.Optdwtype_all.Size = New System.Drawing.Size(47, 16)
        Me.Optdwtype_all.TabIndex = 874
        Me.Optdwtype_all.TabStop = True
        Me.Optdwtype_all.Text = "所有"
        Me.Optdwtype_all.UseVisualStyleBackColor = True
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(76, 33)
        Me.Uc_Gys1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(249, 28)
        Me.Uc_Gys1.TabIndex = 873
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(76, 32)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(249, 28)
        Me.Uc_kh1.TabIndex = 872
        '
        'Optdwtype_gs
        '
        Me.Optdwtype_gs.AutoSize = True
        Me.Optdwtype_gs.Location = New System.Drawing.Point(201, 6)
        Me.Optdwtype_gs.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_gs.Name = "Optdwtype_gs"
        Me.Optdwtype_gs.Size = New System.Drawing.Size(47, 16)
        Me.Optdwtype_gs.TabIndex = 870
        Me.Optdwtype_gs.Text = "公司"
        Me.Optdwtype_gs.UseVisualStyleBackColor = True
        '
        'Optdwtype_gys
        '
        Me.Optdwtype_gys.AutoSize = True
        Me.Optdwtype_gys.Location = New System.Drawing.Point(131, 6)
        Me.Optdwtype_gys.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_gys.Name = "Optdwtype_gys"
        Me.Optdwtype_gys.Size = New System.Drawing.Size(59, 16)
        Me.Optdwtype_gys.TabIndex = 869
        Me.Optdwtype_gys.Text = "供应商"
        Me.Optdwtype_gys.UseVisualStyleBackColor = True
        '
        'Optdwtype_kh
        '
        Me.Optdwtype_kh.AutoSize = True
        Me.Optdwtype_kh.Location = New System.Drawing.Point(76, 6)
        Me.Optdwtype_kh.Margin = New System.Windows.Forms.Padding(2)
        Me.Optdwtype_kh.Name = "Optdwtype_kh"
        Me.Optdwtype_kh.Size = New System.Drawing.Size(47, 16)
        Me.Optdwtype_kh.TabIndex = 868
        Me.Optdwtype_kh.Text = "客户"
        Me.Optdwtype_kh.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 871
        Me.Label14.Text = "单位类型:"
        '
        'cmbdk_flag
        '
        Me.cmbdk_flag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbdk_flag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbdk_flag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdk_flag.FormattingEnabled = True
        Me.cmbdk_flag.Location = New System.Drawing.Point(741, 18)
        Me.cmbdk_flag.Name = "cmbdk_flag"
        Me.cmbdk_flag.Size = New System.Drawing.Size(117, 20)
        Me.cmbdk_flag.TabIndex = 866
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(678, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 867
        Me.Label13.Text = "结款状态:"
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(634, 97)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(25, 19)
        Me.BtnSelect_yggh.TabIndex = 13
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'Chkinsublb
        '
        Me.Chkinsublb.AutoSize = True
        Me.Chkinsublb.Checked = True
        Me.Chkinsublb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chkinsublb.Location = New System.Drawing.Point(245, 151)
        Me.Chkinsublb.Name = "Chkinsublb"
        Me.Chkinsublb.Size = New System.Drawing.Size(72, 16)
        Me.Chkinsublb.TabIndex = 8
        Me.Chkinsublb.Text = "含子类别"
        Me.Chkinsublb.UseVisualStyleBackColor = True
        '
        'cmblb
        '
        Me.cmblb.FormattingEnabled = True
        Me.cmblb.Location = New System.Drawing.Point(82, 150)
        Me.cmblb.Margin = New System.Windows.Forms.Padding(2)
        Me.cmblb.Name = "cmblb"
        Me.cmblb.Size = New System.Drawing.Size(159, 20)
        Me.cmblb.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 154)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 688
        Me.Label12.Text = "收入类别:"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Optdispmode_tj)
        Me.Panel5.Controls.Add(Me.Optdispmode_mx)
        Me.Panel5.Controls.Add(Me.Optdispmode_dj)
        Me.Panel5.Location = New System.Drawing.Point(77, 48)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(263, 24)
        Me.Panel5.TabIndex = 2
        '
        'Optdispmode_tj
        '
        Me.Optdispmode_tj.AutoSize = True
        Me.Optdispmode_tj.Location = New System.Drawing.Point(179, 6)
        Me.Optdispmode_tj.Name = "Optdispmode_tj"
        Me.Optdispmode_tj.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_tj.TabIndex = 2
        Me.Optdispmode_tj.Text = "类别汇总"
        Me.Optdispmode_tj.UseVisualStyleBackColor = True
        '
        'Optdispmode_mx
        '
        Me.Optdispmode_mx.AutoSize = True
        Me.Optdispmode_mx.Location = New System.Drawing.Point(85, 6)
        Me.Optdispmode_mx.Name = "Optdispmode_mx"
        Me.Optdispmode_mx.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_mx.TabIndex = 1
        Me.Optdispmode_mx.Text = "显示明细"
        Me.Optdispmode_mx.UseVisualStyleBackColor = True
        '
        'Optdispmode_dj
        '
        Me.Optdispmode_dj.AutoSize = True
        Me.Optdispmode_dj.Checked = True
        Me.Optdispmode_dj.Location = New System.Drawing.Point(5, 6)
        Me.Optdispmode_dj.Name = "Optdispmode_dj"
        Me.Optdispmode_dj.Size = New System.Drawing.Size(47, 16)
        Me.Optdispmode_dj.TabIndex = 0
        Me.Optdispmode_dj.TabStop = True
        Me.Optdispmode_dj.Text = "单据"
        Me.Optdispmode_dj.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 686
        Me.Label8.Text = "显示方式:"
        '
        'chkzt_ZFDJ
        '
        Me.chkzt_ZFDJ.AutoSize = True
        Me.chkzt_ZFDJ.Checked = True
        Me.chkzt_ZFDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_ZFDJ.Location = New System.Drawing.Point(162, 77)
        Me.chkzt_ZFDJ.Name = "chkzt_ZFDJ"
        Me.chkzt_ZFDJ.Size = New System.Drawing.Size(72, 16)
        Me.chkzt_ZFDJ.TabIndex = 4
        Me.chkzt_ZFDJ.Text = "作废单据"
        Me.chkzt_ZFDJ.UseVisualStyleBackColor = True
        '
        'chkzt_YXDJ
        '
        Me.chkzt_YXDJ.AutoSize = True
        Me.chkzt_YXDJ.Checked = True
        Me.chkzt_YXDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_YXDJ.Location = New System.Drawing.Point(82, 77)
        Me.chkzt_YXDJ.Name = "chkzt_YXDJ"
        Me.chkzt_YXDJ.Size = New System.Drawing.Size(72, 16)
        Me.chkzt_YXDJ.TabIndex = 3
        Me.chkzt_YXDJ.Text = "有效单据"
        Me.chkzt_YXDJ.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 685
        Me.Label9.Text = "单据状态:"
        '
        'optdjtype_ydd
        '
        Me.optdjtype_ydd.AutoSize = True
        Me.optdjtype_ydd.Location = New System.Drawing.Point(162, 31)
        Me.optdjtype_ydd.Name = "optdjtype_ydd"
        Me.optdjtype_ydd.Size = New System.Drawing.Size(71, 16)
        Me.optdjtype_ydd.TabIndex = 1
        Me.optdjtype_ydd.Text = "待审核单"
        Me.optdjtype_ydd.UseVisualStyleBackColor = True
        '
        'optdjtype_zsd
        '
        Me.optdjtype_zsd.AutoSize = True
        Me.optdjtype_zsd.Checked = True
        Me.optdjtype_zsd.Location = New System.Drawing.Point(82, 32)
        Me.optdjtype_zsd.Name = "optdjtype_zsd"
        Me.optdjtype_zsd.Size = New System.Drawing.Size(59, 16)
        Me.optdjtype_zsd.TabIndex = 0
        Me.optdjtype_zsd.TabStop = True
        Me.optdjtype_zsd.Text = "正式单"
        Me.optdjtype_zsd.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 684
        Me.Label11.Text = "单据类型:"
        '
        'cmbdjbz
        '
        Me.cmbdjbz.FormattingEnabled = True
        Me.cmbdjbz.Location = New System.Drawing.Point(82, 124)
        Me.cmbdjbz.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbdjbz.Name = "cmbdjbz"
        Me.cmbdjbz.Size = New System.Drawing.Size(158, 20)
        Me.cmbdjbz.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 678
        Me.Label3.Text = "单据备注:"
        '
        'cmbDj_State
        '
        Me.cmbDj_State.FormattingEnabled = True
        Me.cmbDj_State.Location = New System.Drawing.Point(444, 71)
        Me.cmbDj_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbDj_State.Name = "cmbDj_State"
        Me.cmbDj_State.Size = New System.Drawing.Size(185, 20)
        Me.cmbDj_State.TabIndex = 11
        '
        'cmbjsr
        '
        Me.cmbjsr.FormattingEnabled = True
        Me.cmbjsr.Location = New System.Drawing.Point(444, 98)
        Me.cmbjsr.Name = "cmbjsr"
        Me.cmbjsr.Size = New System.Drawing.Size(185, 20)
        Me.cmbjsr.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(390, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 672
        Me.Label6.Text = "经手人:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(379, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 670
        Me.Label5.Text = "单据状态:"
        '
        'cmbjsfs
        '
        Me.cmbjsfs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbjsfs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbjsfs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbjsfs.FormattingEnabled = True
        Me.cmbjsfs.Location = New System.Drawing.Point(82, 98)
        Me.cmbjsfs.Name = "cmbjsfs"
        Me.cmbjsfs.Size = New System.Drawing.Size(158, 20)
        Me.cmbjsfs.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 668
        Me.Label4.Text = "结算方式:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(379, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 666
        Me.Label2.Text = "发票单号:"
        '
        'txtfpdh
        '
        Me.txtfpdh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfpdh.Location = New System.Drawing.Point(444, 43)
        Me.txtfpdh.Name = "txtfpdh"
        Me.txtfpdh.Size = New System.Drawing.Size(184, 21)
        Me.txtfpdh.TabIndex = 10
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(444, 149)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(185, 21)
        Me.DTPrq2.TabIndex = 15
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(444, 122)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(185, 21)
        Me.DTPrq1.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(16, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 12)
        Me.Label7.TabIndex = 661
        Me.Label7.Text = "单据条件"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(401, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(379, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 658
        Me.Label10.Text = "单据编号:"
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtdjbh.Location = New System.Drawing.Point(444, 17)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.Size = New System.Drawing.Size(184, 21)
        Me.Txtdjbh.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(367, 128)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(71, 12)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "日期  起始:"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(984, 44)
        Me.Pan_btn.TabIndex = 26
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Btnclose)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.BtnSelect_djbh)
        Me.Panel2.Controls.Add(Me.btndj_cxzf)
        Me.Panel2.Controls.Add(Me.btndj_zf)
        Me.Panel2.Controls.Add(Me.BtnDjsh)
        Me.Panel2.Controls.Add(Me.BtnCxsh)
        Me.Panel2.Controls.Add(Me.btndelydd)
        Me.Panel2.Controls.Add(Me.BtnChg)
        Me.Panel2.Controls.Add(Me.btnadd)
        Me.Panel2.Controls.Add(Me.btnlook)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(976, 40)
        Me.Panel2.TabIndex = 0
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(867, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 12
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(799, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 11
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(712, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 10
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.AutoSize = True
        Me.BtnSelect_djbh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_djbh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnSelect_djbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(644, 5)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(68, 30)
        Me.BtnSelect_djbh.TabIndex = 9
        Me.BtnSelect_djbh.Text = "选择单据"
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        Me.BtnSelect_djbh.Visible = False
        '
        'btndj_cxzf
        '
        Me.btndj_cxzf.AutoSize = True
        Me.btndj_cxzf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_cxzf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_cxzf.Location = New System.Drawing.Point(576, 5)
        Me.btndj_cxzf.Name = "btndj_cxzf"
        Me.btndj_cxzf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_cxzf.TabIndex = 8
        Me.btndj_cxzf.Text = "撤消作废"
        Me.btndj_cxzf.UseVisualStyleBackColor = True
        Me.btndj_cxzf.Visible = False
        '
        'btndj_zf
        '
        Me.btndj_zf.AutoSize = True
        Me.btndj_zf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_zf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_zf.Location = New System.Drawing.Point(508, 5)
        Me.btndj_zf.Name = "btndj_zf"
        Me.btndj_zf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_zf.TabIndex = 7
        Me.btndj_zf.Text = "作废单据"
        Me.btndj_zf.UseVisualStyleBackColor = True
        Me.btndj_zf.Visible = False
        '
        'BtnDjsh
        '
        Me.BtnDjsh.AutoSize = True
        Me.BtnDjsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDjsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDjsh.Location = New System.Drawing.Point(440, 5)
        Me.BtnDjsh.Name = "BtnDjsh"
        Me.BtnDjsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnDjsh.TabIndex = 6
        Me.BtnDjsh.Text = "审核单据"
        Me.BtnDjsh.UseVisualStyleBackColor = True
        '
        'BtnCxsh
        '
        Me.BtnCxsh.AutoSize = True
        Me.BtnCxsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnCxsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCxsh.Location = New System.Drawing.Point(372, 5)
        Me.BtnCxsh.Name = "BtnCxsh"
        Me.BtnCxsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnCxsh.TabIndex = 5
        Me.BtnCxsh.Text = "撤消审核"
        Me.BtnCxsh.UseVisualStyleBackColor = True
        '
        'btndelydd
        '
        Me.btndelydd.AutoSize = True
        Me.btndelydd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndelydd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelydd.Location = New System.Drawing.Point(285, 5)
        Me.btndelydd.Name = "btndelydd"
        Me.btndelydd.Size = New System.Drawing.Size(87, 30)
        Me.btndelydd.TabIndex = 4
        Me.btndelydd.Text = "删除待审核单"
        Me.btndelydd.UseVisualStyleBackColor = True
        '
        'BtnChg
        '
        Me.BtnChg.AutoSize = True
        Me.BtnChg.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnChg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg.Location = New System.Drawing.Point(217, 5)
        Me.BtnChg.Name = "BtnChg"
        Me.BtnChg.Size = New System.Drawing.Size(68, 30)
        Me.BtnChg.TabIndex = 3
        Me.BtnChg.Text = "更改▼"
        Me.BtnChg.UseVisualStyleBackColor = True
        '
        'btnadd
        '
        Me.btnadd.AutoSize = True
        Me.btnadd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnadd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnadd.Location = New System.Drawing.Point(147, 5)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(70, 30)
        Me.btnadd.TabIndex = 2
        Me.btnadd.Text = "&A 新增"
        Me.btnadd.UseVisualStyleBackColor = True
        '
        'btnlook
        '
        Me.btnlook.AutoSize = True
        Me.btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook.Location = New System.Drawing.Point(72, 5)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(75, 30)
        Me.btnlook.TabIndex = 1
        Me.btnlook.Text = "&L 查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(4, 5)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(68, 30)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 331)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(984, 285)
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
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(984, 285)
        Me.DGV.TabIndex = 0
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(135, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "查询其它收入"
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(984, 35)
        Me.Panmain.TabIndex = 27
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        'ContextMenuStrip更改
        '
        Me.ContextMenuStrip更改.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据备注ToolStripMenuItem, Me.更改单据状态ToolStripMenuItem})
        Me.ContextMenuStrip更改.Name = "ContextMenuStrip更改"
        Me.ContextMenuStrip更改.Size = New System.Drawing.Size(149, 48)
        '
        '更改单据状态ToolStripMenuItem
        '
        Me.更改单据状态ToolStripMenuItem.Name = "更改单据状态ToolStripMenuItem"
        Me.更改单据状态ToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.更改单据状态ToolStripMenuItem.Text = "更改单据状态"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Optdwtype_all)
        Me.Panel1.Controls.Add(Me.Uc_Gys1)
        Me.Panel1.Controls.Add(Me.Uc_kh1)
        Me.Panel1.Controls.Add(Me.Optdwtype_gs)
        Me.Panel1.Controls.Add(Me.Optdwtype_gys)
        Me.Panel1.Controls.Add(Me.Optdwtype_kh)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Location = New System.Drawing.Point(11, 179)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 64)
        Me.Panel1.TabIndex = 875
        '
        'frmyw_qtsr_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 616)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmyw_qtsr_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "查询其它收入"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pan_find.ResumeLayout(False)
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.ContextMenuStrip更改.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents Chkinsublb As System.Windows.Forms.CheckBox
    Friend WithEvents cmblb As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Optdispmode_tj As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_mx As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_dj As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkzt_ZFDJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkzt_YXDJ As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents optdjtype_ydd As System.Windows.Forms.RadioButton
    Friend WithEvents optdjtype_zsd As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbdjbz As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbDj_State As System.Windows.Forms.ComboBox
    Friend WithEvents cmbjsr As comboboxYG
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbjsfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtfpdh As System.Windows.Forms.TextBox
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents btndj_cxzf As System.Windows.Forms.Button
    Friend WithEvents btndj_zf As System.Windows.Forms.Button
    Friend WithEvents BtnDjsh As System.Windows.Forms.Button
    Friend WithEvents BtnCxsh As System.Windows.Forms.Button
    Friend WithEvents btndelydd As System.Windows.Forms.Button
    Friend WithEvents BtnChg As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip更改 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents cmbdk_flag As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Optdwtype_gs As System.Windows.Forms.RadioButton
    Friend WithEvents Optdwtype_gys As System.Windows.Forms.RadioButton
    Friend WithEvents Optdwtype_kh As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Uc_kh1 As lanrinia.Uc_kh
    Friend WithEvents Uc_Gys1 As lanrinia.Uc_Gys
    Friend WithEvents Optdwtype_all As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
