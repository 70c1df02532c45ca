<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset_ywdj_state_and_set
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmb_state_scrwd_set_zcd_sh = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_cgdd_qbrk = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_zcd_dsh = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_state_cgdd_set_cgrkd_qbrk = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_state_cgdd_set_cgrkd_bfrk = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_state_cgdd_set_newadd = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_scrkd_qbrk = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_scrwd_qbrk = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_scrwd_bfrk = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_scrkd_bfrk = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_llckd_sh = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_cgdd_sh = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_state_scrwd_set_newadd = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_xsckd_qbck = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_xsckd_bfck = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_scrwd_sh = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_state_xsdd_set_newadd = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(562, 40)
        Me.Panel2.TabIndex = 0
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(4, 5)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 30)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "&S 保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(240, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "业务单据的状态更新设置"
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel2)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(900, 44)
        Me.Pan_btn.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 35)
        Me.Panel1.TabIndex = 16
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_zcd_sh)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_cgdd_qbrk)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_zcd_dsh)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.cmb_state_cgdd_set_cgrkd_qbrk)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.cmb_state_cgdd_set_cgrkd_bfrk)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.cmb_state_cgdd_set_newadd)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_scrkd_qbrk)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_scrwd_qbrk)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_scrwd_bfrk)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_scrkd_bfrk)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_llckd_sh)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_cgdd_sh)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.cmb_state_scrwd_set_newadd)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_xsckd_qbck)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_xsckd_bfck)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_scrwd_sh)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.cmb_state_xsdd_set_newadd)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 79)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(900, 848)
        Me.Panel3.TabIndex = 17
        '
        'cmb_state_scrwd_set_zcd_sh
        '
        Me.cmb_state_scrwd_set_zcd_sh.FormattingEnabled = True
        Me.cmb_state_scrwd_set_zcd_sh.Location = New System.Drawing.Point(468, 640)
        Me.cmb_state_scrwd_set_zcd_sh.Name = "cmb_state_scrwd_set_zcd_sh"
        Me.cmb_state_scrwd_set_zcd_sh.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_zcd_sh.TabIndex = 43
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(55, 648)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(401, 12)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "5.转仓单下达，并审核后时的单据状态（转仓单里填写了此任务单编号）："
        '
        'cmb_state_scrwd_set_cgdd_qbrk
        '
        Me.cmb_state_scrwd_set_cgdd_qbrk.FormattingEnabled = True
        Me.cmb_state_scrwd_set_cgdd_qbrk.Location = New System.Drawing.Point(600, 570)
        Me.cmb_state_scrwd_set_cgdd_qbrk.Name = "cmb_state_scrwd_set_cgdd_qbrk"
        Me.cmb_state_scrwd_set_cgdd_qbrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_cgdd_qbrk.TabIndex = 41
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(55, 578)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(533, 12)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "3.采购订单的产品数量已全部采购入库后，任务单的单据状态（采购订单里填写了此任务单编号）："
        '
        'cmb_state_scrwd_set_zcd_dsh
        '
        Me.cmb_state_scrwd_set_zcd_dsh.FormattingEnabled = True
        Me.cmb_state_scrwd_set_zcd_dsh.Location = New System.Drawing.Point(519, 605)
        Me.cmb_state_scrwd_set_zcd_dsh.Name = "cmb_state_scrwd_set_zcd_dsh"
        Me.cmb_state_scrwd_set_zcd_dsh.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_zcd_dsh.TabIndex = 39
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(55, 613)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(449, 12)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "4.转仓单下达，保存为待审核单后时的单据状态（转仓单里填写了此任务单编号）："
        '
        'cmb_state_cgdd_set_cgrkd_qbrk
        '
        Me.cmb_state_cgdd_set_cgrkd_qbrk.FormattingEnabled = True
        Me.cmb_state_cgdd_set_cgrkd_qbrk.Location = New System.Drawing.Point(564, 392)
        Me.cmb_state_cgdd_set_cgrkd_qbrk.Name = "cmb_state_cgdd_set_cgrkd_qbrk"
        Me.cmb_state_cgdd_set_cgrkd_qbrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_cgdd_set_cgrkd_qbrk.TabIndex = 33
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(55, 400)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(485, 12)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "3.采购入库了订单里全部产品数量，订单的状态更新为（采购入单里填写了此订单编号）："
        '
        'cmb_state_cgdd_set_cgrkd_bfrk
        '
        Me.cmb_state_cgdd_set_cgrkd_bfrk.FormattingEnabled = True
        Me.cmb_state_cgdd_set_cgrkd_bfrk.Location = New System.Drawing.Point(474, 357)
        Me.cmb_state_cgdd_set_cgrkd_bfrk.Name = "cmb_state_cgdd_set_cgrkd_bfrk"
        Me.cmb_state_cgdd_set_cgrkd_bfrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_cgdd_set_cgrkd_bfrk.TabIndex = 31
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(55, 365)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(401, 12)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "2.采购入库了订单里的部分产品数量（采购入库单里填写了此订单编号）："
        '
        'cmb_state_cgdd_set_newadd
        '
        Me.cmb_state_cgdd_set_newadd.FormattingEnabled = True
        Me.cmb_state_cgdd_set_newadd.Location = New System.Drawing.Point(197, 322)
        Me.cmb_state_cgdd_set_newadd.Name = "cmb_state_cgdd_set_newadd"
        Me.cmb_state_cgdd_set_newadd.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_cgdd_set_newadd.TabIndex = 27
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(55, 330)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 12)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "1.新增时的默认状态："
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label20.Location = New System.Drawing.Point(37, 296)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(161, 12)
        Me.Label20.TabIndex = 25
        Me.Label20.Text = "采购订单的状态变化设置："
        '
        'cmb_state_scrwd_set_scrkd_qbrk
        '
        Me.cmb_state_scrwd_set_scrkd_qbrk.FormattingEnabled = True
        Me.cmb_state_scrwd_set_scrkd_qbrk.Location = New System.Drawing.Point(630, 745)
        Me.cmb_state_scrwd_set_scrkd_qbrk.Name = "cmb_state_scrwd_set_scrkd_qbrk"
        Me.cmb_state_scrwd_set_scrkd_qbrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_scrkd_qbrk.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(55, 753)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(569, 12)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "8.生产入库了此任务单里所有的产品数量，更新任务单的单据状态（生产入库单里填写了此任务单编号）："
        '
        'cmb_state_xsdd_set_scrwd_qbrk
        '
        Me.cmb_state_xsdd_set_scrwd_qbrk.FormattingEnabled = True
        Me.cmb_state_xsdd_set_scrwd_qbrk.Location = New System.Drawing.Point(614, 154)
        Me.cmb_state_xsdd_set_scrwd_qbrk.Name = "cmb_state_xsdd_set_scrwd_qbrk"
        Me.cmb_state_xsdd_set_scrwd_qbrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_scrwd_qbrk.TabIndex = 22
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(55, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(545, 12)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "4.生产任务单的所有产品已全部生产入库，更新订单的单据状态（生产任务单里填写了此订单编号）："
        '
        'cmb_state_xsdd_set_scrwd_bfrk
        '
        Me.cmb_state_xsdd_set_scrwd_bfrk.FormattingEnabled = True
        Me.cmb_state_xsdd_set_scrwd_bfrk.Location = New System.Drawing.Point(590, 119)
        Me.cmb_state_xsdd_set_scrwd_bfrk.Name = "cmb_state_xsdd_set_scrwd_bfrk"
        Me.cmb_state_xsdd_set_scrwd_bfrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_scrwd_bfrk.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(521, 12)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "3.生产任务单的部分产品已生产入库，更新订单的单据状态（生产任务单里填写了此订单编号）："
        '
        'cmb_state_scrwd_set_scrkd_bfrk
        '
        Me.cmb_state_scrwd_set_scrkd_bfrk.FormattingEnabled = True
        Me.cmb_state_scrwd_set_scrkd_bfrk.Location = New System.Drawing.Point(630, 710)
        Me.cmb_state_scrwd_set_scrkd_bfrk.Name = "cmb_state_scrwd_set_scrkd_bfrk"
        Me.cmb_state_scrwd_set_scrkd_bfrk.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_scrkd_bfrk.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(55, 718)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(557, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "7.生产入库了任务单里部分的产品数量，更新任务单的单据状态（生产入库单里填写了此任务单编号）："
        '
        'cmb_state_scrwd_set_llckd_sh
        '
        Me.cmb_state_scrwd_set_llckd_sh.FormattingEnabled = True
        Me.cmb_state_scrwd_set_llckd_sh.Location = New System.Drawing.Point(468, 675)
        Me.cmb_state_scrwd_set_llckd_sh.Name = "cmb_state_scrwd_set_llckd_sh"
        Me.cmb_state_scrwd_set_llckd_sh.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_llckd_sh.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(55, 683)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(401, 12)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "6.领料单下达，并审核后时的单据状态（领料单里填写了此任务单编号）："
        '
        'cmb_state_scrwd_set_cgdd_sh
        '
        Me.cmb_state_scrwd_set_cgdd_sh.FormattingEnabled = True
        Me.cmb_state_scrwd_set_cgdd_sh.Location = New System.Drawing.Point(519, 535)
        Me.cmb_state_scrwd_set_cgdd_sh.Name = "cmb_state_scrwd_set_cgdd_sh"
        Me.cmb_state_scrwd_set_cgdd_sh.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_cgdd_sh.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(55, 543)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(449, 12)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "2.采购订单下达并审核后，任务单的单据状态（采购订单里填写了此任务单编号）："
        '
        'cmb_state_scrwd_set_newadd
        '
        Me.cmb_state_scrwd_set_newadd.FormattingEnabled = True
        Me.cmb_state_scrwd_set_newadd.Location = New System.Drawing.Point(197, 500)
        Me.cmb_state_scrwd_set_newadd.Name = "cmb_state_scrwd_set_newadd"
        Me.cmb_state_scrwd_set_newadd.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_scrwd_set_newadd.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(55, 508)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 12)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "1.新增时的默认状态："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(37, 468)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(174, 12)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "生产任务单的状态变化设置："
        '
        'cmb_state_xsdd_set_xsckd_qbck
        '
        Me.cmb_state_xsdd_set_xsckd_qbck.FormattingEnabled = True
        Me.cmb_state_xsdd_set_xsckd_qbck.Location = New System.Drawing.Point(566, 224)
        Me.cmb_state_xsdd_set_xsckd_qbck.Name = "cmb_state_xsdd_set_xsckd_qbck"
        Me.cmb_state_xsdd_set_xsckd_qbck.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_xsckd_qbck.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(55, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(497, 12)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "6.销售出库了订单里全部产品数量，订单的状态更新为（销售出库单里填写了此订单编号）："
        '
        'cmb_state_xsdd_set_xsckd_bfck
        '
        Me.cmb_state_xsdd_set_xsckd_bfck.FormattingEnabled = True
        Me.cmb_state_xsdd_set_xsckd_bfck.Location = New System.Drawing.Point(470, 189)
        Me.cmb_state_xsdd_set_xsckd_bfck.Name = "cmb_state_xsdd_set_xsckd_bfck"
        Me.cmb_state_xsdd_set_xsckd_bfck.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_xsckd_bfck.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(401, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "5.销售出库了订单里的部分产品数量（销售出库单里填写了此订单编号）："
        '
        'cmb_state_xsdd_set_scrwd_sh
        '
        Me.cmb_state_xsdd_set_scrwd_sh.FormattingEnabled = True
        Me.cmb_state_xsdd_set_scrwd_sh.Location = New System.Drawing.Point(500, 84)
        Me.cmb_state_xsdd_set_scrwd_sh.Name = "cmb_state_xsdd_set_scrwd_sh"
        Me.cmb_state_xsdd_set_scrwd_sh.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_scrwd_sh.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(55, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(431, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "2.生产任务单下达,并审核后时的单据状态（生产任务单里填写了此订单编号）："
        '
        'cmb_state_xsdd_set_newadd
        '
        Me.cmb_state_xsdd_set_newadd.FormattingEnabled = True
        Me.cmb_state_xsdd_set_newadd.Location = New System.Drawing.Point(194, 49)
        Me.cmb_state_xsdd_set_newadd.Name = "cmb_state_xsdd_set_newadd"
        Me.cmb_state_xsdd_set_newadd.Size = New System.Drawing.Size(215, 20)
        Me.cmb_state_xsdd_set_newadd.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(55, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "1.新增时的默认状态："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "销售订单的状态变化设置："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(55, 817)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(11, 12)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(886, 718)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(11, 12)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "."
        '
        'frmset_ywdj_state_and_set
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(900, 927)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmset_ywdj_state_and_set"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "业务单据的状态更新设置"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_xsckd_qbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_xsckd_bfck As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_scrwd_sh As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_newadd As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_scrkd_bfrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_llckd_sh As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_cgdd_sh As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_newadd As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_scrwd_qbrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_xsdd_set_scrwd_bfrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_cgdd_set_cgrkd_qbrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_cgdd_set_cgrkd_bfrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_cgdd_set_newadd As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_scrkd_qbrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_cgdd_qbrk As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_zcd_dsh As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmb_state_scrwd_set_zcd_sh As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
