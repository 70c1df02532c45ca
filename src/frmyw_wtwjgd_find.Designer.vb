Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_wtwjgd_find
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_wtwjgd_find))
        Me.CmbDjState = New System.Windows.Forms.ComboBox()
        Me.BtnChg = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CmbJhfs = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbFkfs = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkyxrq = New System.Windows.Forms.CheckBox()
        Me.dtpyxrq1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpyxrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnfind_sp = New System.Windows.Forms.Button()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Optdispmode_tj = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_mx = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_dj = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkzt_ZFDJ = New System.Windows.Forms.CheckBox()
        Me.chkzt_YXDJ = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip更改 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改单据状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optdjtype_ydd = New System.Windows.Forms.RadioButton()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.Pandj = New System.Windows.Forms.Panel()
        Me.Uc_Gys1 = New lanrinia.Uc_Gys()
        Me.optdjtype_zsd = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.BtnDjsh = New System.Windows.Forms.Button()
        Me.BtnCxsh = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.btnprn_mult = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btndj_cxzf = New System.Windows.Forms.Button()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.btndj_zf = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.btndelydd = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Panel5.SuspendLayout()
        Me.ContextMenuStrip更改.SuspendLayout()
        Me.Panmain.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.Pandj.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmbDjState
        '
        Me.CmbDjState.FormattingEnabled = True
        Me.CmbDjState.Location = New System.Drawing.Point(631, 87)
        Me.CmbDjState.Name = "CmbDjState"
        Me.CmbDjState.Size = New System.Drawing.Size(207, 23)
        Me.CmbDjState.TabIndex = 9
        '
        'BtnChg
        '
        Me.BtnChg.AutoSize = True
        Me.BtnChg.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnChg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg.Location = New System.Drawing.Point(189, 6)
        Me.BtnChg.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnChg.Name = "BtnChg"
        Me.BtnChg.Size = New System.Drawing.Size(90, 38)
        Me.BtnChg.TabIndex = 2
        Me.BtnChg.Text = "更改▼"
        Me.BtnChg.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(548, 92)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 15)
        Me.Label11.TabIndex = 761
        Me.Label11.Text = "单据状态:"
        '
        'CmbJhfs
        '
        Me.CmbJhfs.FormattingEnabled = True
        Me.CmbJhfs.Location = New System.Drawing.Point(631, 58)
        Me.CmbJhfs.Name = "CmbJhfs"
        Me.CmbJhfs.Size = New System.Drawing.Size(207, 23)
        Me.CmbJhfs.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(548, 63)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 15)
        Me.Label9.TabIndex = 759
        Me.Label9.Text = "交货方式:"
        '
        'cmbFkfs
        '
        Me.cmbFkfs.FormattingEnabled = True
        Me.cmbFkfs.Location = New System.Drawing.Point(631, 28)
        Me.cmbFkfs.Name = "cmbFkfs"
        Me.cmbFkfs.Size = New System.Drawing.Size(207, 23)
        Me.cmbFkfs.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(548, 33)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 15)
        Me.Label8.TabIndex = 757
        Me.Label8.Text = "付款方式:"
        '
        'chkyxrq
        '
        Me.chkyxrq.AutoSize = True
        Me.chkyxrq.Location = New System.Drawing.Point(481, 188)
        Me.chkyxrq.Name = "chkyxrq"
        Me.chkyxrq.Size = New System.Drawing.Size(89, 19)
        Me.chkyxrq.TabIndex = 676
        Me.chkyxrq.Text = "有效日期"
        Me.chkyxrq.UseVisualStyleBackColor = True
        '
        'dtpyxrq1
        '
        Me.dtpyxrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpyxrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpyxrq1.Location = New System.Drawing.Point(631, 182)
        Me.dtpyxrq1.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpyxrq1.Name = "dtpyxrq1"
        Me.dtpyxrq1.Size = New System.Drawing.Size(207, 25)
        Me.dtpyxrq1.TabIndex = 12
        '
        'dtpyxrq2
        '
        Me.dtpyxrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpyxrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpyxrq2.Location = New System.Drawing.Point(631, 214)
        Me.dtpyxrq2.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpyxrq2.Name = "dtpyxrq2"
        Me.dtpyxrq2.Size = New System.Drawing.Size(207, 25)
        Me.dtpyxrq2.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(578, 221)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 15)
        Me.Label5.TabIndex = 675
        Me.Label5.Text = "终止:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(578, 189)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 15)
        Me.Label6.TabIndex = 674
        Me.Label6.Text = "起始:"
        '
        'btnfind_sp
        '
        Me.btnfind_sp.Location = New System.Drawing.Point(27, 216)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(178, 28)
        Me.btnfind_sp.TabIndex = 14
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(631, 117)
        Me.DTPrq1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq1.TabIndex = 10
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(631, 149)
        Me.DTPrq2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(207, 25)
        Me.DTPrq2.TabIndex = 11
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Optdispmode_tj)
        Me.Panel5.Controls.Add(Me.Optdispmode_mx)
        Me.Panel5.Controls.Add(Me.Optdispmode_dj)
        Me.Panel5.Location = New System.Drawing.Point(108, 62)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(367, 30)
        Me.Panel5.TabIndex = 2
        '
        'Optdispmode_tj
        '
        Me.Optdispmode_tj.AutoSize = True
        Me.Optdispmode_tj.Location = New System.Drawing.Point(251, 8)
        Me.Optdispmode_tj.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_tj.Name = "Optdispmode_tj"
        Me.Optdispmode_tj.Size = New System.Drawing.Size(88, 19)
        Me.Optdispmode_tj.TabIndex = 2
        Me.Optdispmode_tj.Text = "商品汇总"
        Me.Optdispmode_tj.UseVisualStyleBackColor = True
        '
        'Optdispmode_mx
        '
        Me.Optdispmode_mx.AutoSize = True
        Me.Optdispmode_mx.Location = New System.Drawing.Point(113, 8)
        Me.Optdispmode_mx.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_mx.Name = "Optdispmode_mx"
        Me.Optdispmode_mx.Size = New System.Drawing.Size(118, 19)
        Me.Optdispmode_mx.TabIndex = 1
        Me.Optdispmode_mx.Text = "显示商品明细"
        Me.Optdispmode_mx.UseVisualStyleBackColor = True
        '
        'Optdispmode_dj
        '
        Me.Optdispmode_dj.AutoSize = True
        Me.Optdispmode_dj.Checked = True
        Me.Optdispmode_dj.Location = New System.Drawing.Point(7, 8)
        Me.Optdispmode_dj.Margin = New System.Windows.Forms.Padding(4)
        Me.Optdispmode_dj.Name = "Optdispmode_dj"
        Me.Optdispmode_dj.Size = New System.Drawing.Size(58, 19)
        Me.Optdispmode_dj.TabIndex = 0
        Me.Optdispmode_dj.TabStop = True
        Me.Optdispmode_dj.Text = "单据"
        Me.Optdispmode_dj.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 72)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 671
        Me.Label4.Text = "显示方式:"
        '
        'chkzt_ZFDJ
        '
        Me.chkzt_ZFDJ.AutoSize = True
        Me.chkzt_ZFDJ.Checked = True
        Me.chkzt_ZFDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_ZFDJ.Location = New System.Drawing.Point(221, 98)
        Me.chkzt_ZFDJ.Margin = New System.Windows.Forms.Padding(4)
        Me.chkzt_ZFDJ.Name = "chkzt_ZFDJ"
        Me.chkzt_ZFDJ.Size = New System.Drawing.Size(89, 19)
        Me.chkzt_ZFDJ.TabIndex = 4
        Me.chkzt_ZFDJ.Text = "作废单据"
        Me.chkzt_ZFDJ.UseVisualStyleBackColor = True
        '
        'chkzt_YXDJ
        '
        Me.chkzt_YXDJ.AutoSize = True
        Me.chkzt_YXDJ.Checked = True
        Me.chkzt_YXDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_YXDJ.Location = New System.Drawing.Point(114, 98)
        Me.chkzt_YXDJ.Margin = New System.Windows.Forms.Padding(4)
        Me.chkzt_YXDJ.Name = "chkzt_YXDJ"
        Me.chkzt_YXDJ.Size = New System.Drawing.Size(89, 19)
        Me.chkzt_YXDJ.TabIndex = 3
        Me.chkzt_YXDJ.Text = "有效单据"
        Me.chkzt_YXDJ.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip更改
        '
        Me.ContextMenuStrip更改.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据备注ToolStripMenuItem, Me.更改单据状态ToolStripMenuItem})
        Me.ContextMenuStrip更改.Name = "ContextMenuStrip更改"
        Me.ContextMenuStrip更改.Size = New System.Drawing.Size(169, 52)
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        '更改单据状态ToolStripMenuItem
        '
        Me.更改单据状态ToolStripMenuItem.Name = "更改单据状态ToolStripMenuItem"
        Me.更改单据状态ToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.更改单据状态ToolStripMenuItem.Text = "更改单据状态"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 99)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 663
        Me.Label3.Text = "单据状态:"
        '
        'optdjtype_ydd
        '
        Me.optdjtype_ydd.AutoSize = True
        Me.optdjtype_ydd.Location = New System.Drawing.Point(221, 41)
        Me.optdjtype_ydd.Margin = New System.Windows.Forms.Padding(4)
        Me.optdjtype_ydd.Name = "optdjtype_ydd"
        Me.optdjtype_ydd.Size = New System.Drawing.Size(88, 19)
        Me.optdjtype_ydd.TabIndex = 1
        Me.optdjtype_ydd.Text = "待审核单"
        Me.optdjtype_ydd.UseVisualStyleBackColor = True
        '
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Margin = New System.Windows.Forms.Padding(4)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(1363, 44)
        Me.Panmain.TabIndex = 27
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(13, 9)
        Me.LBmain.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(220, 25)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "查询委托外加工单"
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(9, 266)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(5)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(745, 168)
        Me.UC_find_windows_sp1.TabIndex = 1
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 98)
        Me.Pan_find.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1363, 441)
        Me.Pan_find.TabIndex = 26
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.Uc_Gys1)
        Me.Pandj.Controls.Add(Me.Panel5)
        Me.Pandj.Controls.Add(Me.chkzt_ZFDJ)
        Me.Pandj.Controls.Add(Me.chkzt_YXDJ)
        Me.Pandj.Controls.Add(Me.optdjtype_ydd)
        Me.Pandj.Controls.Add(Me.optdjtype_zsd)
        Me.Pandj.Controls.Add(Me.CmbDjState)
        Me.Pandj.Controls.Add(Me.Label11)
        Me.Pandj.Controls.Add(Me.CmbJhfs)
        Me.Pandj.Controls.Add(Me.Label9)
        Me.Pandj.Controls.Add(Me.cmbFkfs)
        Me.Pandj.Controls.Add(Me.Label8)
        Me.Pandj.Controls.Add(Me.chkyxrq)
        Me.Pandj.Controls.Add(Me.dtpyxrq1)
        Me.Pandj.Controls.Add(Me.dtpyxrq2)
        Me.Pandj.Controls.Add(Me.Label5)
        Me.Pandj.Controls.Add(Me.Label6)
        Me.Pandj.Controls.Add(Me.btnfind_sp)
        Me.Pandj.Controls.Add(Me.DTPrq1)
        Me.Pandj.Controls.Add(Me.DTPrq2)
        Me.Pandj.Controls.Add(Me.Label4)
        Me.Pandj.Controls.Add(Me.Label3)
        Me.Pandj.Controls.Add(Me.Label2)
        Me.Pandj.Controls.Add(Me.Label7)
        Me.Pandj.Controls.Add(Me.Label1)
        Me.Pandj.Controls.Add(Me.Label10)
        Me.Pandj.Controls.Add(Me.Txtdjbh)
        Me.Pandj.Controls.Add(Me.Label29)
        Me.Pandj.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pandj.Location = New System.Drawing.Point(0, 0)
        Me.Pandj.Margin = New System.Windows.Forms.Padding(4)
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(1363, 247)
        Me.Pandj.TabIndex = 0
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_Gys1.Location = New System.Drawing.Point(35, 123)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(416, 29)
        Me.Uc_Gys1.TabIndex = 5
        '
        'optdjtype_zsd
        '
        Me.optdjtype_zsd.AutoSize = True
        Me.optdjtype_zsd.Checked = True
        Me.optdjtype_zsd.Location = New System.Drawing.Point(114, 42)
        Me.optdjtype_zsd.Margin = New System.Windows.Forms.Padding(4)
        Me.optdjtype_zsd.Name = "optdjtype_zsd"
        Me.optdjtype_zsd.Size = New System.Drawing.Size(73, 19)
        Me.optdjtype_zsd.TabIndex = 0
        Me.optdjtype_zsd.TabStop = True
        Me.optdjtype_zsd.Text = "正式单"
        Me.optdjtype_zsd.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 45)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 15)
        Me.Label2.TabIndex = 662
        Me.Label2.Text = "单据类型:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(23, 11)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 15)
        Me.Label7.TabIndex = 661
        Me.Label7.Text = "单据条件"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(578, 156)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 167)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 15)
        Me.Label10.TabIndex = 658
        Me.Label10.Text = "单据编号:"
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtdjbh.Location = New System.Drawing.Point(110, 159)
        Me.Txtdjbh.Margin = New System.Windows.Forms.Padding(4)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.Size = New System.Drawing.Size(207, 25)
        Me.Txtdjbh.TabIndex = 6
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(502, 124)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(121, 15)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "制单日期  起始:"
        '
        'BtnDjsh
        '
        Me.BtnDjsh.AutoSize = True
        Me.BtnDjsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDjsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDjsh.Location = New System.Drawing.Point(476, 6)
        Me.BtnDjsh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDjsh.Name = "BtnDjsh"
        Me.BtnDjsh.Size = New System.Drawing.Size(90, 38)
        Me.BtnDjsh.TabIndex = 5
        Me.BtnDjsh.Text = "审核单据"
        Me.BtnDjsh.UseVisualStyleBackColor = True
        '
        'BtnCxsh
        '
        Me.BtnCxsh.AutoSize = True
        Me.BtnCxsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnCxsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCxsh.Location = New System.Drawing.Point(386, 6)
        Me.BtnCxsh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnCxsh.Name = "BtnCxsh"
        Me.BtnCxsh.Size = New System.Drawing.Size(90, 38)
        Me.BtnCxsh.TabIndex = 4
        Me.BtnCxsh.Text = "撤消审核"
        Me.BtnCxsh.UseVisualStyleBackColor = True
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
        Me.DGV.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1363, 324)
        Me.DGV.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 539)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1363, 324)
        Me.Panel4.TabIndex = 28
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(1141, 6)
        Me.Btnclose.Margin = New System.Windows.Forms.Padding(4)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 38)
        Me.Btnclose.TabIndex = 11
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'btnprn_mult
        '
        Me.btnprn_mult.AutoSize = True
        Me.btnprn_mult.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnprn_mult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnprn_mult.Location = New System.Drawing.Point(944, 6)
        Me.btnprn_mult.Margin = New System.Windows.Forms.Padding(4)
        Me.btnprn_mult.Name = "btnprn_mult"
        Me.btnprn_mult.Size = New System.Drawing.Size(107, 38)
        Me.btnprn_mult.TabIndex = 10
        Me.btnprn_mult.Text = "批量打印单据"
        Me.btnprn_mult.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(1051, 6)
        Me.BtnDgvSet.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(90, 38)
        Me.BtnDgvSet.TabIndex = 10
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(836, 6)
        Me.BtnPrn.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(108, 38)
        Me.BtnPrn.TabIndex = 9
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btndj_cxzf
        '
        Me.btndj_cxzf.AutoSize = True
        Me.btndj_cxzf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_cxzf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_cxzf.Location = New System.Drawing.Point(746, 6)
        Me.btndj_cxzf.Margin = New System.Windows.Forms.Padding(4)
        Me.btndj_cxzf.Name = "btndj_cxzf"
        Me.btndj_cxzf.Size = New System.Drawing.Size(90, 38)
        Me.btndj_cxzf.TabIndex = 8
        Me.btndj_cxzf.Text = "撤消作废"
        Me.btndj_cxzf.UseVisualStyleBackColor = True
        Me.btndj_cxzf.Visible = False
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Btnclose)
        Me.Pan_btn.Controls.Add(Me.BtnDgvSet)
        Me.Pan_btn.Controls.Add(Me.btnprn_mult)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btndj_cxzf)
        Me.Pan_btn.Controls.Add(Me.btndj_zf)
        Me.Pan_btn.Controls.Add(Me.BtnSelect_djbh)
        Me.Pan_btn.Controls.Add(Me.BtnDjsh)
        Me.Pan_btn.Controls.Add(Me.BtnCxsh)
        Me.Pan_btn.Controls.Add(Me.btndelydd)
        Me.Pan_btn.Controls.Add(Me.BtnChg)
        Me.Pan_btn.Controls.Add(Me.btnlook)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 44)
        Me.Pan_btn.Margin = New System.Windows.Forms.Padding(4)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(6)
        Me.Pan_btn.Size = New System.Drawing.Size(1363, 54)
        Me.Pan_btn.TabIndex = 25
        '
        'btndj_zf
        '
        Me.btndj_zf.AutoSize = True
        Me.btndj_zf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_zf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_zf.Location = New System.Drawing.Point(656, 6)
        Me.btndj_zf.Margin = New System.Windows.Forms.Padding(4)
        Me.btndj_zf.Name = "btndj_zf"
        Me.btndj_zf.Size = New System.Drawing.Size(90, 38)
        Me.btndj_zf.TabIndex = 7
        Me.btndj_zf.Text = "作废单据"
        Me.btndj_zf.UseVisualStyleBackColor = True
        Me.btndj_zf.Visible = False
        '
        'BtnSelect_djbh
        '
        Me.BtnSelect_djbh.AutoSize = True
        Me.BtnSelect_djbh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_djbh.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnSelect_djbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(566, 6)
        Me.BtnSelect_djbh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(90, 38)
        Me.BtnSelect_djbh.TabIndex = 6
        Me.BtnSelect_djbh.Text = "选择单据"
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        Me.BtnSelect_djbh.Visible = False
        '
        'btndelydd
        '
        Me.btndelydd.AutoSize = True
        Me.btndelydd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndelydd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelydd.Location = New System.Drawing.Point(279, 6)
        Me.btndelydd.Margin = New System.Windows.Forms.Padding(4)
        Me.btndelydd.Name = "btndelydd"
        Me.btndelydd.Size = New System.Drawing.Size(107, 38)
        Me.btndelydd.TabIndex = 3
        Me.btndelydd.Text = "删除待审核单"
        Me.btndelydd.UseVisualStyleBackColor = True
        '
        'btnlook
        '
        Me.btnlook.AutoSize = True
        Me.btnlook.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnlook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook.Location = New System.Drawing.Point(96, 6)
        Me.btnlook.Margin = New System.Windows.Forms.Padding(4)
        Me.btnlook.Name = "btnlook"
        Me.btnlook.Size = New System.Drawing.Size(93, 38)
        Me.btnlook.TabIndex = 1
        Me.btnlook.Text = "&L 查看单据"
        Me.btnlook.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(6, 6)
        Me.BtnFind.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(90, 38)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'frmyw_wtwjgd_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1363, 863)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmyw_wtwjgd_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "查询委托外加工单"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ContextMenuStrip更改.ResumeLayout(False)
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmbDjState As System.Windows.Forms.ComboBox
    Friend WithEvents BtnChg As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CmbJhfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbFkfs As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkyxrq As System.Windows.Forms.CheckBox
    Friend WithEvents dtpyxrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpyxrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Optdispmode_tj As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_mx As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_dj As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkzt_ZFDJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkzt_YXDJ As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip更改 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改单据状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optdjtype_ydd As System.Windows.Forms.RadioButton
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents optdjtype_zsd As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents BtnDjsh As System.Windows.Forms.Button
    Friend WithEvents BtnCxsh As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents btnprn_mult As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btndj_cxzf As System.Windows.Forms.Button
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents btndj_zf As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents btndelydd As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Uc_Gys1 As Uc_Gys

End Class
