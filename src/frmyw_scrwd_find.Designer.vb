<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_scrwd_find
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmyw_scrwd_find))
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.btnprn_mult = New System.Windows.Forms.Button()
        Me.btndj_cxzf = New System.Windows.Forms.Button()
        Me.btndj_zf = New System.Windows.Forms.Button()
        Me.BtnSelect_djbh = New System.Windows.Forms.Button()
        Me.btndelydd = New System.Windows.Forms.Button()
        Me.btnlook = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.Panmain = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_find = New System.Windows.Forms.Panel()
        Me.UC_find_windows_sp1 = New lanrinia.UC_find_windows_sp()
        Me.Pandj = New System.Windows.Forms.Panel()
        Me.txtxsdddh = New System.Windows.Forms.TextBox()
        Me.BtnSelect_xsdd_djbh = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.panlookinfo = New System.Windows.Forms.Panel()
        Me.btnlook_scrkinfo = New System.Windows.Forms.Button()
        Me.btnlook_llckinfo = New System.Windows.Forms.Button()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.BtnSelect_yggh = New System.Windows.Forms.Button()
        Me.cmbjsr = New lanrinia.comboboxYG()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Optdispmode_tj = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_mx = New System.Windows.Forms.RadioButton()
        Me.Optdispmode_dj = New System.Windows.Forms.RadioButton()
        Me.chkzt_ZFDJ = New System.Windows.Forms.CheckBox()
        Me.chkzt_YXDJ = New System.Windows.Forms.CheckBox()
        Me.optdjtype_ydd = New System.Windows.Forms.RadioButton()
        Me.optdjtype_zsd = New System.Windows.Forms.RadioButton()
        Me.cmbSc_State = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkjhrq = New System.Windows.Forms.CheckBox()
        Me.dtpjhrq1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpjhrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnfind_sp = New System.Windows.Forms.Button()
        Me.DTPrq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPrq2 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Txtdjbh = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.BtnDjsh = New System.Windows.Forms.Button()
        Me.BtnCxsh = New System.Windows.Forms.Button()
        Me.BtnHide_Row = New System.Windows.Forms.Button()
        Me.BtnChg = New System.Windows.Forms.Button()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip_hiderow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.隐藏包含指定工序的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.隐藏不包含指定工序的行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip更改 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.更改单据备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.更改生产状态ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panmain.SuspendLayout()
        Me.Pan_find.SuspendLayout()
        Me.Pandj.SuspendLayout()
        Me.panlookinfo.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_hiderow.SuspendLayout()
        Me.ContextMenuStrip更改.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(961, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(68, 30)
        Me.BtnDgvSet.TabIndex = 13
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(787, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 11
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(1029, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(68, 30)
        Me.Btnclose.TabIndex = 14
        Me.Btnclose.Text = "&X 关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'btnprn_mult
        '
        Me.btnprn_mult.AutoSize = True
        Me.btnprn_mult.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnprn_mult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnprn_mult.Location = New System.Drawing.Point(874, 5)
        Me.btnprn_mult.Name = "btnprn_mult"
        Me.btnprn_mult.Size = New System.Drawing.Size(87, 30)
        Me.btnprn_mult.TabIndex = 12
        Me.btnprn_mult.Text = "批量打印单据"
        Me.btnprn_mult.UseVisualStyleBackColor = True
        '
        'btndj_cxzf
        '
        Me.btndj_cxzf.AutoSize = True
        Me.btndj_cxzf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_cxzf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_cxzf.Location = New System.Drawing.Point(719, 5)
        Me.btndj_cxzf.Name = "btndj_cxzf"
        Me.btndj_cxzf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_cxzf.TabIndex = 10
        Me.btndj_cxzf.Text = "撤消作废"
        Me.btndj_cxzf.UseVisualStyleBackColor = True
        Me.btndj_cxzf.Visible = False
        '
        'btndj_zf
        '
        Me.btndj_zf.AutoSize = True
        Me.btndj_zf.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndj_zf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndj_zf.Location = New System.Drawing.Point(651, 5)
        Me.btndj_zf.Name = "btndj_zf"
        Me.btndj_zf.Size = New System.Drawing.Size(68, 30)
        Me.btndj_zf.TabIndex = 9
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
        Me.BtnSelect_djbh.Location = New System.Drawing.Point(583, 5)
        Me.BtnSelect_djbh.Name = "BtnSelect_djbh"
        Me.BtnSelect_djbh.Size = New System.Drawing.Size(68, 30)
        Me.BtnSelect_djbh.TabIndex = 8
        Me.BtnSelect_djbh.Text = "选择单据"
        Me.BtnSelect_djbh.UseVisualStyleBackColor = True
        Me.BtnSelect_djbh.Visible = False
        '
        'btndelydd
        '
        Me.btndelydd.AutoSize = True
        Me.btndelydd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btndelydd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndelydd.Location = New System.Drawing.Point(360, 5)
        Me.btndelydd.Name = "btndelydd"
        Me.btndelydd.Size = New System.Drawing.Size(87, 30)
        Me.btndelydd.TabIndex = 5
        Me.btndelydd.Text = "删除待审核单"
        Me.btndelydd.UseVisualStyleBackColor = True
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
        'Panmain
        '
        Me.Panmain.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panmain.Controls.Add(Me.LBmain)
        Me.Panmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panmain.Location = New System.Drawing.Point(0, 0)
        Me.Panmain.Name = "Panmain"
        Me.Panmain.Size = New System.Drawing.Size(1245, 35)
        Me.Panmain.TabIndex = 18
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "生产任务单管理"
        '
        'Pan_find
        '
        Me.Pan_find.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Pan_find.Controls.Add(Me.UC_find_windows_sp1)
        Me.Pan_find.Controls.Add(Me.Pandj)
        Me.Pan_find.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_find.Location = New System.Drawing.Point(0, 79)
        Me.Pan_find.Name = "Pan_find"
        Me.Pan_find.Size = New System.Drawing.Size(1245, 334)
        Me.Pan_find.TabIndex = 0
        '
        'UC_find_windows_sp1
        '
        Me.UC_find_windows_sp1.Cur_Focus_Object = Nothing
        Me.UC_find_windows_sp1.Disp_State_Flag = False
        Me.UC_find_windows_sp1.Location = New System.Drawing.Point(7, 190)
        Me.UC_find_windows_sp1.Margin = New System.Windows.Forms.Padding(4)
        Me.UC_find_windows_sp1.Name = "UC_find_windows_sp1"
        Me.UC_find_windows_sp1.Size = New System.Drawing.Size(559, 134)
        Me.UC_find_windows_sp1.TabIndex = 1
        '
        'Pandj
        '
        Me.Pandj.Controls.Add(Me.txtxsdddh)
        Me.Pandj.Controls.Add(Me.BtnSelect_xsdd_djbh)
        Me.Pandj.Controls.Add(Me.Label11)
        Me.Pandj.Controls.Add(Me.panlookinfo)
        Me.Pandj.Controls.Add(Me.Uc_kh1)
        Me.Pandj.Controls.Add(Me.BtnSelect_yggh)
        Me.Pandj.Controls.Add(Me.cmbjsr)
        Me.Pandj.Controls.Add(Me.Label9)
        Me.Pandj.Controls.Add(Me.Panel5)
        Me.Pandj.Controls.Add(Me.chkzt_ZFDJ)
        Me.Pandj.Controls.Add(Me.chkzt_YXDJ)
        Me.Pandj.Controls.Add(Me.optdjtype_ydd)
        Me.Pandj.Controls.Add(Me.optdjtype_zsd)
        Me.Pandj.Controls.Add(Me.cmbSc_State)
        Me.Pandj.Controls.Add(Me.Label8)
        Me.Pandj.Controls.Add(Me.chkjhrq)
        Me.Pandj.Controls.Add(Me.dtpjhrq1)
        Me.Pandj.Controls.Add(Me.dtpjhrq2)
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
        Me.Pandj.Name = "Pandj"
        Me.Pandj.Size = New System.Drawing.Size(1245, 188)
        Me.Pandj.TabIndex = 0
        '
        'txtxsdddh
        '
        Me.txtxsdddh.Location = New System.Drawing.Point(460, 162)
        Me.txtxsdddh.Margin = New System.Windows.Forms.Padding(2)
        Me.txtxsdddh.Name = "txtxsdddh"
        Me.txtxsdddh.Size = New System.Drawing.Size(155, 21)
        Me.txtxsdddh.TabIndex = 14
        '
        'BtnSelect_xsdd_djbh
        '
        Me.BtnSelect_xsdd_djbh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_xsdd_djbh.Location = New System.Drawing.Point(618, 161)
        Me.BtnSelect_xsdd_djbh.Name = "BtnSelect_xsdd_djbh"
        Me.BtnSelect_xsdd_djbh.Size = New System.Drawing.Size(28, 21)
        Me.BtnSelect_xsdd_djbh.TabIndex = 15
        Me.BtnSelect_xsdd_djbh.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(376, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 12)
        Me.Label11.TabIndex = 874
        Me.Label11.Text = "销售订单单号:"
        '
        'panlookinfo
        '
        Me.panlookinfo.Controls.Add(Me.btnlook_scrkinfo)
        Me.panlookinfo.Controls.Add(Me.btnlook_llckinfo)
        Me.panlookinfo.Location = New System.Drawing.Point(674, 91)
        Me.panlookinfo.Margin = New System.Windows.Forms.Padding(2)
        Me.panlookinfo.Name = "panlookinfo"
        Me.panlookinfo.Size = New System.Drawing.Size(182, 83)
        Me.panlookinfo.TabIndex = 16
        '
        'btnlook_scrkinfo
        '
        Me.btnlook_scrkinfo.AutoSize = True
        Me.btnlook_scrkinfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook_scrkinfo.Location = New System.Drawing.Point(5, 44)
        Me.btnlook_scrkinfo.Name = "btnlook_scrkinfo"
        Me.btnlook_scrkinfo.Size = New System.Drawing.Size(159, 30)
        Me.btnlook_scrkinfo.TabIndex = 797
        Me.btnlook_scrkinfo.Text = "查看任务单的生产入库情况"
        Me.btnlook_scrkinfo.UseVisualStyleBackColor = True
        '
        'btnlook_llckinfo
        '
        Me.btnlook_llckinfo.AutoSize = True
        Me.btnlook_llckinfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnlook_llckinfo.Location = New System.Drawing.Point(5, 7)
        Me.btnlook_llckinfo.Name = "btnlook_llckinfo"
        Me.btnlook_llckinfo.Size = New System.Drawing.Size(135, 30)
        Me.btnlook_llckinfo.TabIndex = 796
        Me.btnlook_llckinfo.Text = "查看任务单的领料情况"
        Me.btnlook_llckinfo.UseVisualStyleBackColor = True
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(35, 99)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(272, 25)
        Me.Uc_kh1.TabIndex = 5
        '
        'BtnSelect_yggh
        '
        Me.BtnSelect_yggh.Image = My.Resources.Resources.放大镜
        Me.BtnSelect_yggh.Location = New System.Drawing.Point(256, 130)
        Me.BtnSelect_yggh.Name = "BtnSelect_yggh"
        Me.BtnSelect_yggh.Size = New System.Drawing.Size(27, 19)
        Me.BtnSelect_yggh.TabIndex = 7
        Me.BtnSelect_yggh.UseVisualStyleBackColor = True
        '
        'cmbjsr
        '
        Me.cmbjsr.FormattingEnabled = True
        Me.cmbjsr.Location = New System.Drawing.Point(82, 130)
        Me.cmbjsr.Name = "cmbjsr"
        Me.cmbjsr.Size = New System.Drawing.Size(169, 20)
        Me.cmbjsr.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(29, 137)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 788
        Me.Label9.Text = "经手人:"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Optdispmode_tj)
        Me.Panel5.Controls.Add(Me.Optdispmode_mx)
        Me.Panel5.Controls.Add(Me.Optdispmode_dj)
        Me.Panel5.Location = New System.Drawing.Point(80, 50)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(260, 24)
        Me.Panel5.TabIndex = 2
        '
        'Optdispmode_tj
        '
        Me.Optdispmode_tj.AutoSize = True
        Me.Optdispmode_tj.Location = New System.Drawing.Point(173, 6)
        Me.Optdispmode_tj.Name = "Optdispmode_tj"
        Me.Optdispmode_tj.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_tj.TabIndex = 2
        Me.Optdispmode_tj.Text = "商品汇总"
        Me.Optdispmode_tj.UseVisualStyleBackColor = True
        '
        'Optdispmode_mx
        '
        Me.Optdispmode_mx.AutoSize = True
        Me.Optdispmode_mx.Location = New System.Drawing.Point(85, 6)
        Me.Optdispmode_mx.Name = "Optdispmode_mx"
        Me.Optdispmode_mx.Size = New System.Drawing.Size(71, 16)
        Me.Optdispmode_mx.TabIndex = 1
        Me.Optdispmode_mx.Text = "商品明细"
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
        'chkzt_ZFDJ
        '
        Me.chkzt_ZFDJ.AutoSize = True
        Me.chkzt_ZFDJ.Checked = True
        Me.chkzt_ZFDJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkzt_ZFDJ.Location = New System.Drawing.Point(164, 78)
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
        Me.chkzt_YXDJ.Location = New System.Drawing.Point(84, 78)
        Me.chkzt_YXDJ.Name = "chkzt_YXDJ"
        Me.chkzt_YXDJ.Size = New System.Drawing.Size(72, 16)
        Me.chkzt_YXDJ.TabIndex = 3
        Me.chkzt_YXDJ.Text = "有效单据"
        Me.chkzt_YXDJ.UseVisualStyleBackColor = True
        '
        'optdjtype_ydd
        '
        Me.optdjtype_ydd.AutoSize = True
        Me.optdjtype_ydd.Location = New System.Drawing.Point(164, 33)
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
        Me.optdjtype_zsd.Location = New System.Drawing.Point(84, 34)
        Me.optdjtype_zsd.Name = "optdjtype_zsd"
        Me.optdjtype_zsd.Size = New System.Drawing.Size(59, 16)
        Me.optdjtype_zsd.TabIndex = 0
        Me.optdjtype_zsd.TabStop = True
        Me.optdjtype_zsd.Text = "正式单"
        Me.optdjtype_zsd.UseVisualStyleBackColor = True
        '
        'cmbSc_State
        '
        Me.cmbSc_State.FormattingEnabled = True
        Me.cmbSc_State.Location = New System.Drawing.Point(460, 138)
        Me.cmbSc_State.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbSc_State.Name = "cmbSc_State"
        Me.cmbSc_State.Size = New System.Drawing.Size(155, 20)
        Me.cmbSc_State.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(398, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 757
        Me.Label8.Text = "单据状态:"
        '
        'chkjhrq
        '
        Me.chkjhrq.AutoSize = True
        Me.chkjhrq.Location = New System.Drawing.Point(348, 90)
        Me.chkjhrq.Margin = New System.Windows.Forms.Padding(2)
        Me.chkjhrq.Name = "chkjhrq"
        Me.chkjhrq.Size = New System.Drawing.Size(72, 16)
        Me.chkjhrq.TabIndex = 10
        Me.chkjhrq.Text = "交货日期"
        Me.chkjhrq.UseVisualStyleBackColor = True
        '
        'dtpjhrq1
        '
        Me.dtpjhrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpjhrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpjhrq1.Location = New System.Drawing.Point(460, 86)
        Me.dtpjhrq1.Name = "dtpjhrq1"
        Me.dtpjhrq1.Size = New System.Drawing.Size(155, 21)
        Me.dtpjhrq1.TabIndex = 11
        '
        'dtpjhrq2
        '
        Me.dtpjhrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpjhrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpjhrq2.Location = New System.Drawing.Point(460, 111)
        Me.dtpjhrq2.Name = "dtpjhrq2"
        Me.dtpjhrq2.Size = New System.Drawing.Size(155, 21)
        Me.dtpjhrq2.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(421, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 675
        Me.Label5.Text = "终止:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(421, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 674
        Me.Label6.Text = "起始:"
        '
        'btnfind_sp
        '
        Me.btnfind_sp.Location = New System.Drawing.Point(15, 158)
        Me.btnfind_sp.Margin = New System.Windows.Forms.Padding(2)
        Me.btnfind_sp.Name = "btnfind_sp"
        Me.btnfind_sp.Size = New System.Drawing.Size(134, 22)
        Me.btnfind_sp.TabIndex = 17
        Me.btnfind_sp.Text = "增加商品筛选条件▼"
        Me.btnfind_sp.UseVisualStyleBackColor = True
        '
        'DTPrq1
        '
        Me.DTPrq1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq1.Location = New System.Drawing.Point(460, 34)
        Me.DTPrq1.Name = "DTPrq1"
        Me.DTPrq1.Size = New System.Drawing.Size(155, 21)
        Me.DTPrq1.TabIndex = 9
        '
        'DTPrq2
        '
        Me.DTPrq2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPrq2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPrq2.Location = New System.Drawing.Point(460, 59)
        Me.DTPrq2.Name = "DTPrq2"
        Me.DTPrq2.Size = New System.Drawing.Size(155, 21)
        Me.DTPrq2.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 671
        Me.Label4.Text = "显示方式:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 663
        Me.Label3.Text = "单据状态:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 662
        Me.Label2.Text = "单据类型:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(17, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 12)
        Me.Label7.TabIndex = 661
        Me.Label7.Text = "单据条件"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(421, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 660
        Me.Label1.Text = "终止:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(398, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 658
        Me.Label10.Text = "单据编号:"
        '
        'Txtdjbh
        '
        Me.Txtdjbh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtdjbh.Location = New System.Drawing.Point(460, 6)
        Me.Txtdjbh.Name = "Txtdjbh"
        Me.Txtdjbh.Size = New System.Drawing.Size(154, 21)
        Me.Txtdjbh.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(364, 39)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(95, 12)
        Me.Label29.TabIndex = 656
        Me.Label29.Text = "制单日期  起始:"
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
        Me.Pan_btn.Controls.Add(Me.BtnHide_Row)
        Me.Pan_btn.Controls.Add(Me.BtnChg)
        Me.Pan_btn.Controls.Add(Me.btnadd)
        Me.Pan_btn.Controls.Add(Me.btnlook)
        Me.Pan_btn.Controls.Add(Me.BtnFind)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Pan_btn.Size = New System.Drawing.Size(1245, 44)
        Me.Pan_btn.TabIndex = 1
        '
        'BtnDjsh
        '
        Me.BtnDjsh.AutoSize = True
        Me.BtnDjsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDjsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDjsh.Location = New System.Drawing.Point(515, 5)
        Me.BtnDjsh.Name = "BtnDjsh"
        Me.BtnDjsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnDjsh.TabIndex = 7
        Me.BtnDjsh.Text = "审核单据"
        Me.BtnDjsh.UseVisualStyleBackColor = True
        '
        'BtnCxsh
        '
        Me.BtnCxsh.AutoSize = True
        Me.BtnCxsh.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnCxsh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCxsh.Location = New System.Drawing.Point(447, 5)
        Me.BtnCxsh.Name = "BtnCxsh"
        Me.BtnCxsh.Size = New System.Drawing.Size(68, 30)
        Me.BtnCxsh.TabIndex = 6
        Me.BtnCxsh.Text = "撤消审核"
        Me.BtnCxsh.UseVisualStyleBackColor = True
        '
        'BtnHide_Row
        '
        Me.BtnHide_Row.AutoSize = True
        Me.BtnHide_Row.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHide_Row.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHide_Row.Location = New System.Drawing.Point(285, 5)
        Me.BtnHide_Row.Name = "BtnHide_Row"
        Me.BtnHide_Row.Size = New System.Drawing.Size(75, 30)
        Me.BtnHide_Row.TabIndex = 4
        Me.BtnHide_Row.Text = "显示隐藏▼"
        Me.BtnHide_Row.UseVisualStyleBackColor = True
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
        Me.DGV.Location = New System.Drawing.Point(0, 413)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(1245, 132)
        Me.DGV.TabIndex = 0
        '
        'ContextMenuStrip_hiderow
        '
        Me.ContextMenuStrip_hiderow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.隐藏包含指定工序的行ToolStripMenuItem, Me.隐藏不包含指定工序的行ToolStripMenuItem})
        Me.ContextMenuStrip_hiderow.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_hiderow.Size = New System.Drawing.Size(209, 48)
        '
        '隐藏包含指定工序的行ToolStripMenuItem
        '
        Me.隐藏包含指定工序的行ToolStripMenuItem.Name = "隐藏包含指定工序的行ToolStripMenuItem"
        Me.隐藏包含指定工序的行ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.隐藏包含指定工序的行ToolStripMenuItem.Text = "隐藏包含指定工序的行"
        '
        '隐藏不包含指定工序的行ToolStripMenuItem
        '
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Name = "隐藏不包含指定工序的行ToolStripMenuItem"
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.隐藏不包含指定工序的行ToolStripMenuItem.Text = "隐藏不包含指定工序的行"
        '
        'ContextMenuStrip更改
        '
        Me.ContextMenuStrip更改.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.更改单据备注ToolStripMenuItem, Me.更改生产状态ToolStripMenuItem})
        Me.ContextMenuStrip更改.Name = "ContextMenuStrip更改"
        Me.ContextMenuStrip更改.Size = New System.Drawing.Size(153, 70)
        '
        '更改单据备注ToolStripMenuItem
        '
        Me.更改单据备注ToolStripMenuItem.Name = "更改单据备注ToolStripMenuItem"
        Me.更改单据备注ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.更改单据备注ToolStripMenuItem.Text = "更改单据备注"
        '
        '更改生产状态ToolStripMenuItem
        '
        Me.更改生产状态ToolStripMenuItem.Name = "更改生产状态ToolStripMenuItem"
        Me.更改生产状态ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.更改生产状态ToolStripMenuItem.Text = "更改单据状态"
        '
        'frmyw_scrwd_find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(1245, 545)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_find)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panmain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmyw_scrwd_find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生产任务单管理"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panmain.ResumeLayout(False)
        Me.Panmain.PerformLayout()
        Me.Pan_find.ResumeLayout(False)
        Me.Pandj.ResumeLayout(False)
        Me.Pandj.PerformLayout()
        Me.panlookinfo.ResumeLayout(False)
        Me.panlookinfo.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Pan_btn.PerformLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_hiderow.ResumeLayout(False)
        Me.ContextMenuStrip更改.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents btndj_cxzf As System.Windows.Forms.Button
    Friend WithEvents btndj_zf As System.Windows.Forms.Button
    Friend WithEvents BtnSelect_djbh As System.Windows.Forms.Button
    Friend WithEvents btndelydd As System.Windows.Forms.Button
    Friend WithEvents btnlook As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panmain As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_find As System.Windows.Forms.Panel
    Friend WithEvents Pandj As System.Windows.Forms.Panel
    Friend WithEvents chkzt_ZFDJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkzt_YXDJ As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optdjtype_ydd As System.Windows.Forms.RadioButton
    Friend WithEvents optdjtype_zsd As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTPrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtdjbh As System.Windows.Forms.TextBox
    Friend WithEvents DTPrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Optdispmode_mx As System.Windows.Forms.RadioButton
    Friend WithEvents Optdispmode_dj As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UC_find_windows_sp1 As lanrinia.UC_find_windows_sp
    Friend WithEvents btnfind_sp As System.Windows.Forms.Button
    Friend WithEvents Optdispmode_tj As System.Windows.Forms.RadioButton
    Friend WithEvents btnprn_mult As System.Windows.Forms.Button
    Friend WithEvents BtnDjsh As System.Windows.Forms.Button
    Friend WithEvents dtpjhrq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpjhrq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkjhrq As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSc_State As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtnCxsh As System.Windows.Forms.Button
    Friend WithEvents BtnChg As System.Windows.Forms.Button
    Friend WithEvents BtnHide_Row As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_hiderow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 隐藏包含指定工序的行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 隐藏不包含指定工序的行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip更改 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 更改单据备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更改生产状态ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnSelect_yggh As System.Windows.Forms.Button
    Friend WithEvents cmbjsr As lanrinia.comboboxYG
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Uc_kh1 As Uc_kh
    Friend WithEvents panlookinfo As System.Windows.Forms.Panel
    Friend WithEvents btnlook_scrkinfo As System.Windows.Forms.Button
    Friend WithEvents btnlook_llckinfo As System.Windows.Forms.Button
    Friend WithEvents btnadd As System.Windows.Forms.Button
    Friend WithEvents txtxsdddh As System.Windows.Forms.TextBox
    Friend WithEvents BtnSelect_xsdd_djbh As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
