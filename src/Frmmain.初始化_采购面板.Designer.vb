Partial Class Frmmain : Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'lkbywdjbz2
        '
        Me.lkbywdjbz2.Location = New System.Drawing.Point(365, 118)
        Me.lkbywdjbz2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbywdjbz2.Name = "lkbywdjbz2"
        Me.lkbywdjbz2.Size = New System.Drawing.Size(89, 12)
        Me.lkbywdjbz2.TabIndex = 112
        Me.lkbywdjbz2.TabStop = True
        Me.lkbywdjbz2.Text = "业务单据的备注"
        '
        'lkbclzdzzs2
        '
        Me.lkbclzdzzs2.AutoSize = True
        Me.lkbclzdzzs2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbclzdzzs2.Location = New System.Drawing.Point(508, 164)
        Me.lkbclzdzzs2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbclzdzzs2.Name = "lkbclzdzzs2"
        Me.lkbclzdzzs2.Size = New System.Drawing.Size(149, 12)
        Me.lkbclzdzzs2.TabIndex = 109
        Me.lkbclzdzzs2.TabStop = True
        Me.lkbclzdzzs2.Text = "计算材料库存最多可组装数"
        '
        'lkbbb2
        '
        Me.lkbbb2.AutoSize = True
        Me.lkbbb2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbbb2.Location = New System.Drawing.Point(364, 212)
        Me.lkbbb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbbb2.Name = "lkbbb2"
        Me.lkbbb2.Size = New System.Drawing.Size(65, 12)
        Me.lkbbb2.TabIndex = 83
        Me.lkbbb2.TabStop = True
        Me.lkbbb2.Text = "所有报表▼"
        '
        'lkbcpcgmx2
        '
        Me.lkbcpcgmx2.AutoSize = True
        Me.lkbcpcgmx2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcpcgmx2.Location = New System.Drawing.Point(252, 211)
        Me.lkbcpcgmx2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpcgmx2.Name = "lkbcpcgmx2"
        Me.lkbcpcgmx2.Size = New System.Drawing.Size(77, 12)
        Me.lkbcpcgmx2.TabIndex = 85
        Me.lkbcpcgmx2.TabStop = True
        Me.lkbcpcgmx2.Text = "产品采购明细"
        '
        'lkbcpcghz2
        '
        Me.lkbcpcghz2.AutoSize = True
        Me.lkbcpcghz2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcpcghz2.Location = New System.Drawing.Point(142, 211)
        Me.lkbcpcghz2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpcghz2.Name = "lkbcpcghz2"
        Me.lkbcpcghz2.Size = New System.Drawing.Size(77, 12)
        Me.lkbcpcghz2.TabIndex = 84
        Me.lkbcpcghz2.TabStop = True
        Me.lkbcpcghz2.Text = "产品采购汇总"
        '
        'lkbgysghhz2
        '
        Me.lkbgysghhz2.AutoSize = True
        Me.lkbgysghhz2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbgysghhz2.Location = New System.Drawing.Point(38, 211)
        Me.lkbgysghhz2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgysghhz2.Name = "lkbgysghhz2"
        Me.lkbgysghhz2.Size = New System.Drawing.Size(89, 12)
        Me.lkbgysghhz2.TabIndex = 82
        Me.lkbgysghhz2.TabStop = True
        Me.lkbgysghhz2.Text = "供应商供货汇总"
        '
        'lkbgysyfzb2
        '
        Me.lkbgysyfzb2.AutoSize = True
        Me.lkbgysyfzb2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbgysyfzb2.Location = New System.Drawing.Point(364, 190)
        Me.lkbgysyfzb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgysyfzb2.Name = "lkbgysyfzb2"
        Me.lkbgysyfzb2.Size = New System.Drawing.Size(89, 12)
        Me.lkbgysyfzb2.TabIndex = 78
        Me.lkbgysyfzb2.TabStop = True
        Me.lkbgysyfzb2.Text = "供应商应付帐簿"
        '
        'lkbkcrbdb2
        '
        Me.lkbkcrbdb2.AutoSize = True
        Me.lkbkcrbdb2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbkcrbdb2.Location = New System.Drawing.Point(252, 189)
        Me.lkbkcrbdb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcrbdb2.Name = "lkbkcrbdb2"
        Me.lkbkcrbdb2.Size = New System.Drawing.Size(77, 12)
        Me.lkbkcrbdb2.TabIndex = 80
        Me.lkbkcrbdb2.TabStop = True
        Me.lkbkcrbdb2.Text = "库存日变动表"
        '
        'lkbcpkchzb2
        '
        Me.lkbcpkchzb2.AutoSize = True
        Me.lkbcpkchzb2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcpkchzb2.Location = New System.Drawing.Point(142, 189)
        Me.lkbcpkchzb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpkchzb2.Name = "lkbcpkchzb2"
        Me.lkbcpkchzb2.Size = New System.Drawing.Size(89, 12)
        Me.lkbcpkchzb2.TabIndex = 79
        Me.lkbcpkchzb2.TabStop = True
        Me.lkbcpkchzb2.Text = "产品库存汇总表"
        '
        'lkbkcbj2
        '
        Me.lkbkcbj2.AutoSize = True
        Me.lkbkcbj2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbkcbj2.Location = New System.Drawing.Point(38, 189)
        Me.lkbkcbj2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcbj2.Name = "lkbkcbj2"
        Me.lkbkcbj2.Size = New System.Drawing.Size(53, 12)
        Me.lkbkcbj2.TabIndex = 78
        Me.lkbkcbj2.TabStop = True
        Me.lkbkcbj2.Text = "库存报警"
        '
        'lkbcpbzz2
        '
        Me.lkbcpbzz2.AutoSize = True
        Me.lkbcpbzz2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcpbzz2.Location = New System.Drawing.Point(364, 166)
        Me.lkbcpbzz2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpbzz2.Name = "lkbcpbzz2"
        Me.lkbcpbzz2.Size = New System.Drawing.Size(113, 12)
        Me.lkbcpbzz2.TabIndex = 77
        Me.lkbcpbzz2.TabStop = True
        Me.lkbcpbzz2.Text = "产品被组装使用情况"
        '
        'lkbzzcb2
        '
        Me.lkbzzcb2.AutoSize = True
        Me.lkbzzcb2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbzzcb2.Location = New System.Drawing.Point(252, 166)
        Me.lkbzzcb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzzcb2.Name = "lkbzzcb2"
        Me.lkbzzcb2.Size = New System.Drawing.Size(53, 12)
        Me.lkbzzcb2.TabIndex = 76
        Me.lkbzzcb2.TabStop = True
        Me.lkbzzcb2.Text = "组装成本"
        '
        'lkbkccx2
        '
        Me.lkbkccx2.AutoSize = True
        Me.lkbkccx2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbkccx2.Location = New System.Drawing.Point(142, 166)
        Me.lkbkccx2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkccx2.Name = "lkbkccx2"
        Me.lkbkccx2.Size = New System.Drawing.Size(53, 12)
        Me.lkbkccx2.TabIndex = 75
        Me.lkbkccx2.TabStop = True
        Me.lkbkccx2.Text = "库存查询"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 141)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 14)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "报表"
        '
        'lkbcpcx2
        '
        Me.lkbcpcx2.AutoSize = True
        Me.lkbcpcx2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcpcx2.Location = New System.Drawing.Point(38, 166)
        Me.lkbcpcx2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpcx2.Name = "lkbcpcx2"
        Me.lkbcpcx2.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpcx2.TabIndex = 73
        Me.lkbcpcx2.TabStop = True
        Me.lkbcpcx2.Text = "产品查询"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 8)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 14)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "相关业务"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.Location = New System.Drawing.Point(2, 72)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(91, 14)
        Me.Label24.TabIndex = 71
        Me.Label24.Text = "定义基础资料"
        '
        'lkbckxx2
        '
        Me.lkbckxx2.AutoSize = True
        Me.lkbckxx2.Location = New System.Drawing.Point(252, 97)
        Me.lkbckxx2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckxx2.Name = "lkbckxx2"
        Me.lkbckxx2.Size = New System.Drawing.Size(53, 12)
        Me.lkbckxx2.TabIndex = 70
        Me.lkbckxx2.TabStop = True
        Me.lkbckxx2.Text = "仓库信息"
        '
        'lkbdjzt2
        '
        Me.lkbdjzt2.AutoSize = True
        Me.lkbdjzt2.Location = New System.Drawing.Point(252, 118)
        Me.lkbdjzt2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbdjzt2.Name = "lkbdjzt2"
        Me.lkbdjzt2.Size = New System.Drawing.Size(53, 12)
        Me.lkbdjzt2.TabIndex = 69
        Me.lkbdjzt2.TabStop = True
        Me.lkbdjzt2.Text = "单据状态"
        '
        'lkbzzgx2
        '
        Me.lkbzzgx2.AutoSize = True
        Me.lkbzzgx2.Location = New System.Drawing.Point(38, 118)
        Me.lkbzzgx2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzzgx2.Name = "lkbzzgx2"
        Me.lkbzzgx2.Size = New System.Drawing.Size(53, 12)
        Me.lkbzzgx2.TabIndex = 68
        Me.lkbzzgx2.TabStop = True
        Me.lkbzzgx2.Text = "组装关系"
        '
        'lkbgyslb2
        '
        Me.lkbgyslb2.AutoSize = True
        Me.lkbgyslb2.Location = New System.Drawing.Point(142, 118)
        Me.lkbgyslb2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgyslb2.Name = "lkbgyslb2"
        Me.lkbgyslb2.Size = New System.Drawing.Size(65, 12)
        Me.lkbgyslb2.TabIndex = 67
        Me.lkbgyslb2.TabStop = True
        Me.lkbgyslb2.Text = "供应商类别"
        '
        'lkbcpzl2
        '
        Me.lkbcpzl2.AutoSize = True
        Me.lkbcpzl2.Location = New System.Drawing.Point(38, 97)
        Me.lkbcpzl2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpzl2.Name = "lkbcpzl2"
        Me.lkbcpzl2.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpzl2.TabIndex = 66
        Me.lkbcpzl2.TabStop = True
        Me.lkbcpzl2.Text = "产品资料"
        '
        'lkbgyszl2
        '
        Me.lkbgyszl2.AutoSize = True
        Me.lkbgyszl2.Location = New System.Drawing.Point(142, 97)
        Me.lkbgyszl2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgyszl2.Name = "lkbgyszl2"
        Me.lkbgyszl2.Size = New System.Drawing.Size(65, 12)
        Me.lkbgyszl2.TabIndex = 65
        Me.lkbgyszl2.TabStop = True
        Me.lkbgyszl2.Text = "供应商资料"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.Panel34)
        Me.Panel32.Controls.Add(Me.Panel11)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(15, 16)
        Me.Panel32.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(980, 308)
        Me.Panel32.TabIndex = 126
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.GroupBox30)
        Me.Panel34.Controls.Add(Me.Panel35)
        Me.Panel34.Controls.Add(Me.GroupBox31)
        Me.Panel34.Controls.Add(Me.Panel36)
        Me.Panel34.Controls.Add(Me.GroupBox32)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel34.Location = New System.Drawing.Point(485, 0)
        Me.Panel34.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(485, 308)
        Me.Panel34.TabIndex = 126
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.Label108)
        Me.GroupBox30.Controls.Add(Me.llbcgrk_sendmessage2)
        Me.GroupBox30.Controls.Add(Me.btncgrk_admin2)
        Me.GroupBox30.Controls.Add(Me.Label109)
        Me.GroupBox30.Controls.Add(Me.llbcgrk_dsh2)
        Me.GroupBox30.Controls.Add(Me.Label110)
        Me.GroupBox30.Controls.Add(Me.llbcgrk_wwc2)
        Me.GroupBox30.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox30.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox30.Location = New System.Drawing.Point(0, 200)
        Me.GroupBox30.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox30.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox30.TabIndex = 118
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "采购入库"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label108.Location = New System.Drawing.Point(159, 32)
        Me.Label108.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(155, 12)
        Me.Label108.TabIndex = 13
        Me.Label108.Text = "上级业务推送的待处理消息:"
        '
        'llbcgrk_sendmessage2
        '
        Me.llbcgrk_sendmessage2.AutoSize = True
        Me.llbcgrk_sendmessage2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_sendmessage2.Location = New System.Drawing.Point(314, 29)
        Me.llbcgrk_sendmessage2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_sendmessage2.Name = "llbcgrk_sendmessage2"
        Me.llbcgrk_sendmessage2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_sendmessage2.TabIndex = 14
        Me.llbcgrk_sendmessage2.TabStop = True
        Me.llbcgrk_sendmessage2.Text = "0"
        '
        'btncgrk_admin2
        '
        Me.btncgrk_admin2.AutoSize = True
        Me.btncgrk_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncgrk_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncgrk_admin2.Name = "btncgrk_admin2"
        Me.btncgrk_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncgrk_admin2.TabIndex = 0
        Me.btncgrk_admin2.Text = "入库单管理"
        Me.btncgrk_admin2.UseVisualStyleBackColor = True
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label109.Location = New System.Drawing.Point(20, 32)
        Me.Label109.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(83, 12)
        Me.Label109.TabIndex = 0
        Me.Label109.Text = "待审核单据数:"
        '
        'llbcgrk_dsh2
        '
        Me.llbcgrk_dsh2.AutoSize = True
        Me.llbcgrk_dsh2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_dsh2.Location = New System.Drawing.Point(107, 29)
        Me.llbcgrk_dsh2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_dsh2.Name = "llbcgrk_dsh2"
        Me.llbcgrk_dsh2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_dsh2.TabIndex = 8
        Me.llbcgrk_dsh2.TabStop = True
        Me.llbcgrk_dsh2.Text = "0"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label110.Location = New System.Drawing.Point(20, 56)
        Me.Label110.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(83, 12)
        Me.Label110.TabIndex = 9
        Me.Label110.Text = "未完成单据数:"
        '
        'llbcgrk_wwc2
        '
        Me.llbcgrk_wwc2.AutoSize = True
        Me.llbcgrk_wwc2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_wwc2.Location = New System.Drawing.Point(107, 53)
        Me.llbcgrk_wwc2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_wwc2.Name = "llbcgrk_wwc2"
        Me.llbcgrk_wwc2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_wwc2.TabIndex = 10
        Me.llbcgrk_wwc2.TabStop = True
        Me.llbcgrk_wwc2.Text = "0"
        '
        'Panel35
        '
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(0, 182)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(485, 18)
        Me.Panel35.TabIndex = 119
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.Label111)
        Me.GroupBox31.Controls.Add(Me.llbcgys_sendmessage2)
        Me.GroupBox31.Controls.Add(Me.btncgys_admin2)
        Me.GroupBox31.Controls.Add(Me.Label112)
        Me.GroupBox31.Controls.Add(Me.llbcgys_dsh2)
        Me.GroupBox31.Controls.Add(Me.Label113)
        Me.GroupBox31.Controls.Add(Me.llbcgys_wwc2)
        Me.GroupBox31.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox31.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox31.Location = New System.Drawing.Point(0, 100)
        Me.GroupBox31.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox31.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox31.TabIndex = 116
        Me.GroupBox31.TabStop = False
        Me.GroupBox31.Text = "采购验收"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label111.Location = New System.Drawing.Point(159, 32)
        Me.Label111.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(155, 12)
        Me.Label111.TabIndex = 13
        Me.Label111.Text = "上级业务推送的待处理消息:"
        '
        'llbcgys_sendmessage2
        '
        Me.llbcgys_sendmessage2.AutoSize = True
        Me.llbcgys_sendmessage2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgys_sendmessage2.Location = New System.Drawing.Point(314, 29)
        Me.llbcgys_sendmessage2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgys_sendmessage2.Name = "llbcgys_sendmessage2"
        Me.llbcgys_sendmessage2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgys_sendmessage2.TabIndex = 14
        Me.llbcgys_sendmessage2.TabStop = True
        Me.llbcgys_sendmessage2.Text = "0"
        '
        'btncgys_admin2
        '
        Me.btncgys_admin2.AutoSize = True
        Me.btncgys_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncgys_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncgys_admin2.Name = "btncgys_admin2"
        Me.btncgys_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncgys_admin2.TabIndex = 0
        Me.btncgys_admin2.Text = "验收单管理"
        Me.btncgys_admin2.UseVisualStyleBackColor = True
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label112.Location = New System.Drawing.Point(20, 32)
        Me.Label112.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(83, 12)
        Me.Label112.TabIndex = 0
        Me.Label112.Text = "待审核单据数:"
        '
        'llbcgys_dsh2
        '
        Me.llbcgys_dsh2.AutoSize = True
        Me.llbcgys_dsh2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgys_dsh2.Location = New System.Drawing.Point(107, 29)
        Me.llbcgys_dsh2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgys_dsh2.Name = "llbcgys_dsh2"
        Me.llbcgys_dsh2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgys_dsh2.TabIndex = 8
        Me.llbcgys_dsh2.TabStop = True
        Me.llbcgys_dsh2.Text = "0"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label113.Location = New System.Drawing.Point(20, 56)
        Me.Label113.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(83, 12)
        Me.Label113.TabIndex = 9
        Me.Label113.Text = "未完成单据数:"
        '
        'llbcgys_wwc2
        '
        Me.llbcgys_wwc2.AutoSize = True
        Me.llbcgys_wwc2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgys_wwc2.Location = New System.Drawing.Point(107, 53)
        Me.llbcgys_wwc2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgys_wwc2.Name = "llbcgys_wwc2"
        Me.llbcgys_wwc2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgys_wwc2.TabIndex = 10
        Me.llbcgys_wwc2.TabStop = True
        Me.llbcgys_wwc2.Text = "0"
        '
        'Panel36
        '
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 82)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(485, 18)
        Me.Panel36.TabIndex = 117
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.Label114)
        Me.GroupBox32.Controls.Add(Me.llbcgdh_sendmessage2)
        Me.GroupBox32.Controls.Add(Me.btncgdh_admin2)
        Me.GroupBox32.Controls.Add(Me.Label115)
        Me.GroupBox32.Controls.Add(Me.llbcgdh_dsh2)
        Me.GroupBox32.Controls.Add(Me.Label116)
        Me.GroupBox32.Controls.Add(Me.llbcgdh_wwc2)
        Me.GroupBox32.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox32.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox32.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox32.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox32.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox32.TabIndex = 114
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "采购到货"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label114.Location = New System.Drawing.Point(158, 32)
        Me.Label114.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(155, 12)
        Me.Label114.TabIndex = 11
        Me.Label114.Text = "上级业务推送的待处理消息:"
        '
        'llbcgdh_sendmessage2
        '
        Me.llbcgdh_sendmessage2.AutoSize = True
        Me.llbcgdh_sendmessage2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdh_sendmessage2.Location = New System.Drawing.Point(314, 29)
        Me.llbcgdh_sendmessage2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdh_sendmessage2.Name = "llbcgdh_sendmessage2"
        Me.llbcgdh_sendmessage2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdh_sendmessage2.TabIndex = 12
        Me.llbcgdh_sendmessage2.TabStop = True
        Me.llbcgdh_sendmessage2.Text = "0"
        '
        'btncgdh_admin2
        '
        Me.btncgdh_admin2.AutoSize = True
        Me.btncgdh_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncgdh_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncgdh_admin2.Name = "btncgdh_admin2"
        Me.btncgdh_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncgdh_admin2.TabIndex = 0
        Me.btncgdh_admin2.Text = "到货单管理"
        Me.btncgdh_admin2.UseVisualStyleBackColor = True
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label115.Location = New System.Drawing.Point(20, 32)
        Me.Label115.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(83, 12)
        Me.Label115.TabIndex = 0
        Me.Label115.Text = "待审核单据数:"
        '
        'llbcgdh_dsh2
        '
        Me.llbcgdh_dsh2.AutoSize = True
        Me.llbcgdh_dsh2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdh_dsh2.Location = New System.Drawing.Point(107, 29)
        Me.llbcgdh_dsh2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdh_dsh2.Name = "llbcgdh_dsh2"
        Me.llbcgdh_dsh2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdh_dsh2.TabIndex = 8
        Me.llbcgdh_dsh2.TabStop = True
        Me.llbcgdh_dsh2.Text = "0"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label116.Location = New System.Drawing.Point(20, 56)
        Me.Label116.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(83, 12)
        Me.Label116.TabIndex = 9
        Me.Label116.Text = "未完成单据数:"
        '
        'llbcgdh_wwc2
        '
        Me.llbcgdh_wwc2.AutoSize = True
        Me.llbcgdh_wwc2.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdh_wwc2.Location = New System.Drawing.Point(107, 53)
        Me.llbcgdh_wwc2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdh_wwc2.Name = "llbcgdh_wwc2"
        Me.llbcgdh_wwc2.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdh_wwc2.TabIndex = 10
        Me.llbcgdh_wwc2.TabStop = True
        Me.llbcgdh_wwc2.Text = "0"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.GroupBox3)
        Me.Panel11.Controls.Add(Me.Panel5)
        Me.Panel11.Controls.Add(Me.GroupBox2)
        Me.Panel11.Controls.Add(Me.Panel4)
        Me.Panel11.Controls.Add(Me.GroupBox1)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(485, 308)
        Me.Panel11.TabIndex = 125
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.llbcgdd_sendmessage)
        Me.GroupBox3.Controls.Add(Me.btncgdd_admin2)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.llbcgdd_dsh)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.llbcgdd_wwc)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 200)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox3.TabIndex = 118
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "采购订单"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label31.Location = New System.Drawing.Point(159, 32)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(155, 12)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "上级业务推送的待处理消息:"
        '
        'llbcgdd_sendmessage
        '
        Me.llbcgdd_sendmessage.AutoSize = True
        Me.llbcgdd_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdd_sendmessage.Location = New System.Drawing.Point(314, 29)
        Me.llbcgdd_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdd_sendmessage.Name = "llbcgdd_sendmessage"
        Me.llbcgdd_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdd_sendmessage.TabIndex = 14
        Me.llbcgdd_sendmessage.TabStop = True
        Me.llbcgdd_sendmessage.Text = "0"
        '
        'btncgdd_admin2
        '
        Me.btncgdd_admin2.AutoSize = True
        Me.btncgdd_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncgdd_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncgdd_admin2.Name = "btncgdd_admin2"
        Me.btncgdd_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncgdd_admin2.TabIndex = 0
        Me.btncgdd_admin2.Text = "订单管理"
        Me.btncgdd_admin2.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label32.Location = New System.Drawing.Point(20, 32)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(83, 12)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "待审核单据数:"
        '
        'llbcgdd_dsh
        '
        Me.llbcgdd_dsh.AutoSize = True
        Me.llbcgdd_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdd_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbcgdd_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdd_dsh.Name = "llbcgdd_dsh"
        Me.llbcgdd_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdd_dsh.TabIndex = 8
        Me.llbcgdd_dsh.TabStop = True
        Me.llbcgdd_dsh.Text = "0"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label33.Location = New System.Drawing.Point(20, 56)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(83, 12)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "未完成单据数:"
        '
        'llbcgdd_wwc
        '
        Me.llbcgdd_wwc.AutoSize = True
        Me.llbcgdd_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgdd_wwc.Location = New System.Drawing.Point(107, 53)
        Me.llbcgdd_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgdd_wwc.Name = "llbcgdd_wwc"
        Me.llbcgdd_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbcgdd_wwc.TabIndex = 10
        Me.llbcgdd_wwc.TabStop = True
        Me.llbcgdd_wwc.Text = "0"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 182)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(485, 18)
        Me.Panel5.TabIndex = 119
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.llbcght_sendmessage)
        Me.GroupBox2.Controls.Add(Me.btncght_admin2)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.llbcght_dsh)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.llbcght_wwc)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(0, 100)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox2.TabIndex = 116
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "采购合同"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label30.Location = New System.Drawing.Point(159, 32)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(155, 12)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "上级业务推送的待处理消息:"
        '
        'llbcght_sendmessage
        '
        Me.llbcght_sendmessage.AutoSize = True
        Me.llbcght_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcght_sendmessage.Location = New System.Drawing.Point(314, 29)
        Me.llbcght_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcght_sendmessage.Name = "llbcght_sendmessage"
        Me.llbcght_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbcght_sendmessage.TabIndex = 14
        Me.llbcght_sendmessage.TabStop = True
        Me.llbcght_sendmessage.Text = "0"
        '
        'btncght_admin2
        '
        Me.btncght_admin2.AutoSize = True
        Me.btncght_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncght_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncght_admin2.Name = "btncght_admin2"
        Me.btncght_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncght_admin2.TabIndex = 0
        Me.btncght_admin2.Text = "合同管理"
        Me.btncght_admin2.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label27.Location = New System.Drawing.Point(20, 32)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(83, 12)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "待审核单据数:"
        '
        'llbcght_dsh
        '
        Me.llbcght_dsh.AutoSize = True
        Me.llbcght_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcght_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbcght_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcght_dsh.Name = "llbcght_dsh"
        Me.llbcght_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbcght_dsh.TabIndex = 8
        Me.llbcght_dsh.TabStop = True
        Me.llbcght_dsh.Text = "0"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label28.Location = New System.Drawing.Point(20, 56)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(83, 12)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "未完成单据数:"
        '
        'llbcght_wwc
        '
        Me.llbcght_wwc.AutoSize = True
        Me.llbcght_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcght_wwc.Location = New System.Drawing.Point(107, 53)
        Me.llbcght_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcght_wwc.Name = "llbcght_wwc"
        Me.llbcght_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbcght_wwc.TabIndex = 10
        Me.llbcght_wwc.TabStop = True
        Me.llbcght_wwc.Text = "0"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 82)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(485, 18)
        Me.Panel4.TabIndex = 117
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.llbcgxj_sendmessage)
        Me.GroupBox1.Controls.Add(Me.btncgxj_admin2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.llbcgxj_dsh)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.llbcgxj_wwc)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(485, 82)
        Me.GroupBox1.TabIndex = 114
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "采购询价"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label29.Location = New System.Drawing.Point(158, 32)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(155, 12)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "上级业务推送的待处理消息:"
        '
        'llbcgxj_sendmessage
        '
        Me.llbcgxj_sendmessage.AutoSize = True
        Me.llbcgxj_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgxj_sendmessage.Location = New System.Drawing.Point(314, 29)
        Me.llbcgxj_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgxj_sendmessage.Name = "llbcgxj_sendmessage"
        Me.llbcgxj_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbcgxj_sendmessage.TabIndex = 12
        Me.llbcgxj_sendmessage.TabStop = True
        Me.llbcgxj_sendmessage.Text = "0"
        '
        'btncgxj_admin2
        '
        Me.btncgxj_admin2.AutoSize = True
        Me.btncgxj_admin2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btncgxj_admin2.Location = New System.Drawing.Point(374, 26)
        Me.btncgxj_admin2.Name = "btncgxj_admin2"
        Me.btncgxj_admin2.Size = New System.Drawing.Size(91, 42)
        Me.btncgxj_admin2.TabIndex = 0
        Me.btncgxj_admin2.Text = "询价单管理"
        Me.btncgxj_admin2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 32)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "待审核单据数:"
        '
        'llbcgxj_dsh
        '
        Me.llbcgxj_dsh.AutoSize = True
        Me.llbcgxj_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgxj_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbcgxj_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgxj_dsh.Name = "llbcgxj_dsh"
        Me.llbcgxj_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbcgxj_dsh.TabIndex = 8
        Me.llbcgxj_dsh.TabStop = True
        Me.llbcgxj_dsh.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(20, 56)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 12)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "未完成单据数:"
        '
        'llbcgxj_wwc
        '
        Me.llbcgxj_wwc.AutoSize = True
        Me.llbcgxj_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgxj_wwc.Location = New System.Drawing.Point(107, 53)
    End Sub
End Class
