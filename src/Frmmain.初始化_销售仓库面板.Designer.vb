Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'lkbkhyszb4
        '
        Me.lkbkhyszb4.Size = New System.Drawing.Size(77, 12)
        Me.lkbkhyszb4.TabIndex = 79
        Me.lkbkhyszb4.TabStop = True
        Me.lkbkhyszb4.Text = "客户应收帐簿"
        '
        'lkbkhxshz4
        '
        Me.lkbkhxshz4.AutoSize = True
        Me.lkbkhxshz4.Location = New System.Drawing.Point(256, 190)
        Me.lkbkhxshz4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkhxshz4.Name = "lkbkhxshz4"
        Me.lkbkhxshz4.Size = New System.Drawing.Size(77, 12)
        Me.lkbkhxshz4.TabIndex = 78
        Me.lkbkhxshz4.TabStop = True
        Me.lkbkhxshz4.Text = "客户销售汇总"
        '
        'lkbkccx4
        '
        Me.lkbkccx4.AutoSize = True
        Me.lkbkccx4.Location = New System.Drawing.Point(146, 190)
        Me.lkbkccx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkccx4.Name = "lkbkccx4"
        Me.lkbkccx4.Size = New System.Drawing.Size(53, 12)
        Me.lkbkccx4.TabIndex = 77
        Me.lkbkccx4.TabStop = True
        Me.lkbkccx4.Text = "库存查询"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 166)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 14)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "报表"
        '
        'lkbcpcx4
        '
        Me.lkbcpcx4.AutoSize = True
        Me.lkbcpcx4.Location = New System.Drawing.Point(41, 190)
        Me.lkbcpcx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpcx4.Name = "lkbcpcx4"
        Me.lkbcpcx4.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpcx4.TabIndex = 75
        Me.lkbcpcx4.TabStop = True
        Me.lkbcpcx4.Text = "产品查询"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 82)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(91, 14)
        Me.Label25.TabIndex = 73
        Me.Label25.Text = "定义基础资料"
        '
        'lkbckxx4
        '
        Me.lkbckxx4.AutoSize = True
        Me.lkbckxx4.Location = New System.Drawing.Point(256, 110)
        Me.lkbckxx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckxx4.Name = "lkbckxx4"
        Me.lkbckxx4.Size = New System.Drawing.Size(53, 12)
        Me.lkbckxx4.TabIndex = 72
        Me.lkbckxx4.TabStop = True
        Me.lkbckxx4.Text = "仓库信息"
        '
        'lkbdjzt4
        '
        Me.lkbdjzt4.AutoSize = True
        Me.lkbdjzt4.Location = New System.Drawing.Point(256, 134)
        Me.lkbdjzt4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbdjzt4.Name = "lkbdjzt4"
        Me.lkbdjzt4.Size = New System.Drawing.Size(53, 12)
        Me.lkbdjzt4.TabIndex = 71
        Me.lkbdjzt4.TabStop = True
        Me.lkbdjzt4.Text = "单据状态"
        '
        'lkbzzgx4
        '
        Me.lkbzzgx4.AutoSize = True
        Me.lkbzzgx4.Location = New System.Drawing.Point(41, 134)
        Me.lkbzzgx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzzgx4.Name = "lkbzzgx4"
        Me.lkbzzgx4.Size = New System.Drawing.Size(53, 12)
        Me.lkbzzgx4.TabIndex = 70
        Me.lkbzzgx4.TabStop = True
        Me.lkbzzgx4.Text = "组装关系"
        '
        'lkbkhlb4
        '
        Me.lkbkhlb4.AutoSize = True
        Me.lkbkhlb4.Location = New System.Drawing.Point(146, 134)
        Me.lkbkhlb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkhlb4.Name = "lkbkhlb4"
        Me.lkbkhlb4.Size = New System.Drawing.Size(53, 12)
        Me.lkbkhlb4.TabIndex = 69
        Me.lkbkhlb4.TabStop = True
        Me.lkbkhlb4.Text = "客户类别"
        '
        'lkbcpzl4
        '
        Me.lkbcpzl4.AutoSize = True
        Me.lkbcpzl4.Location = New System.Drawing.Point(41, 110)
        Me.lkbcpzl4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpzl4.Name = "lkbcpzl4"
        Me.lkbcpzl4.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpzl4.TabIndex = 68
        Me.lkbcpzl4.TabStop = True
        Me.lkbcpzl4.Text = "产品资料"
        '
        'lkbkhzl4
        '
        Me.lkbkhzl4.AutoSize = True
        Me.lkbkhzl4.Location = New System.Drawing.Point(146, 110)
        Me.lkbkhzl4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkhzl4.Name = "lkbkhzl4"
        Me.lkbkhzl4.Size = New System.Drawing.Size(53, 12)
        Me.lkbkhzl4.TabIndex = 67
        Me.lkbkhzl4.TabStop = True
        Me.lkbkhzl4.Text = "客户资料"
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.Label105)
        Me.GroupBox29.Controls.Add(Me.llbxsck_sendmessage4)
        Me.GroupBox29.Controls.Add(Me.btnxsck4)
        Me.GroupBox29.Controls.Add(Me.Label106)
        Me.GroupBox29.Controls.Add(Me.llbxsck_dsh4)
        Me.GroupBox29.Controls.Add(Me.Label107)
        Me.GroupBox29.Controls.Add(Me.llbxsck_wwc4)
        Me.GroupBox29.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox29.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox29.Location = New System.Drawing.Point(15, 316)
        Me.GroupBox29.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox29.Size = New System.Drawing.Size(687, 82)
        Me.GroupBox29.TabIndex = 132
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "销售出库"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label105.Location = New System.Drawing.Point(174, 32)
        Me.Label105.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(155, 12)
        Me.Label105.TabIndex = 13
        Me.Label105.Text = "上级业务推送的待处理消息:"
        '
        'llbxsck_sendmessage4
        '
        Me.llbxsck_sendmessage4.AutoSize = True
        Me.llbxsck_sendmessage4.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_sendmessage4.Location = New System.Drawing.Point(329, 29)
        Me.llbxsck_sendmessage4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_sendmessage4.Name = "llbxsck_sendmessage4"
        Me.llbxsck_sendmessage4.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_sendmessage4.TabIndex = 14
        Me.llbxsck_sendmessage4.TabStop = True
        Me.llbxsck_sendmessage4.Text = "0"
        '
        'btnxsck4
        '
        Me.btnxsck4.AutoSize = True
        Me.btnxsck4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnxsck4.Location = New System.Drawing.Point(388, 26)
        Me.btnxsck4.Name = "btnxsck4"
        Me.btnxsck4.Size = New System.Drawing.Size(91, 42)
        Me.btnxsck4.TabIndex = 0
        Me.btnxsck4.Text = "销售出库"
        Me.btnxsck4.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label106.Location = New System.Drawing.Point(20, 32)
        Me.Label106.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(83, 12)
        Me.Label106.TabIndex = 0
        Me.Label106.Text = "待审核单据数:"
        '
        'llbxsck_dsh4
        '
        Me.llbxsck_dsh4.AutoSize = True
        Me.llbxsck_dsh4.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_dsh4.Location = New System.Drawing.Point(107, 29)
        Me.llbxsck_dsh4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_dsh4.Name = "llbxsck_dsh4"
        Me.llbxsck_dsh4.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_dsh4.TabIndex = 8
        Me.llbxsck_dsh4.TabStop = True
        Me.llbxsck_dsh4.Text = "0"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label107.Location = New System.Drawing.Point(20, 56)
        Me.Label107.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(83, 12)
        Me.Label107.TabIndex = 9
        Me.Label107.Text = "未完成单据数:"
        '
        'llbxsck_wwc4
        '
        Me.llbxsck_wwc4.AutoSize = True
        Me.llbxsck_wwc4.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_wwc4.Location = New System.Drawing.Point(107, 53)
        Me.llbxsck_wwc4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_wwc4.Name = "llbxsck_wwc4"
        Me.llbxsck_wwc4.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_wwc4.TabIndex = 10
        Me.llbxsck_wwc4.TabStop = True
        Me.llbxsck_wwc4.Text = "0"
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(15, 298)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(687, 18)
        Me.Panel8.TabIndex = 133
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.llbxsdd_sendmessage)
        Me.GroupBox4.Controls.Add(Me.btnxsdd_admin4)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.llbxsdd_dsh)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.llbxsdd_wwc)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(15, 216)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Size = New System.Drawing.Size(687, 82)
        Me.GroupBox4.TabIndex = 125
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "销售订单"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(174, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "上级业务推送的待处理消息:"
        '
        'llbxsdd_sendmessage
        '
        Me.llbxsdd_sendmessage.AutoSize = True
        Me.llbxsdd_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsdd_sendmessage.Location = New System.Drawing.Point(329, 29)
        Me.llbxsdd_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsdd_sendmessage.Name = "llbxsdd_sendmessage"
        Me.llbxsdd_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbxsdd_sendmessage.TabIndex = 14
        Me.llbxsdd_sendmessage.TabStop = True
        Me.llbxsdd_sendmessage.Text = "0"
        '
        'btnxsdd_admin4
        '
        Me.btnxsdd_admin4.AutoSize = True
        Me.btnxsdd_admin4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnxsdd_admin4.Location = New System.Drawing.Point(388, 26)
        Me.btnxsdd_admin4.Name = "btnxsdd_admin4"
        Me.btnxsdd_admin4.Size = New System.Drawing.Size(91, 42)
        Me.btnxsdd_admin4.TabIndex = 0
        Me.btnxsdd_admin4.Text = "订单管理"
        Me.btnxsdd_admin4.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label34.Location = New System.Drawing.Point(20, 32)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(83, 12)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "待审核单据数:"
        '
        'llbxsdd_dsh
        '
        Me.llbxsdd_dsh.AutoSize = True
        Me.llbxsdd_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsdd_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbxsdd_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsdd_dsh.Name = "llbxsdd_dsh"
        Me.llbxsdd_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbxsdd_dsh.TabIndex = 8
        Me.llbxsdd_dsh.TabStop = True
        Me.llbxsdd_dsh.Text = "0"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label35.Location = New System.Drawing.Point(20, 56)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(83, 12)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "未完成单据数:"
        '
        'llbxsdd_wwc
        '
        Me.llbxsdd_wwc.AutoSize = True
        Me.llbxsdd_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsdd_wwc.Location = New System.Drawing.Point(107, 53)
        Me.llbxsdd_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsdd_wwc.Name = "llbxsdd_wwc"
        Me.llbxsdd_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbxsdd_wwc.TabIndex = 10
        Me.llbxsdd_wwc.TabStop = True
        Me.llbxsdd_wwc.Text = "0"
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(15, 198)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(687, 18)
        Me.Panel6.TabIndex = 126
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.llbxsht_sendmessage)
        Me.GroupBox5.Controls.Add(Me.btnxsht_admin4)
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Controls.Add(Me.llbxsht_dsh)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.llbxsht_wwc)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(15, 116)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Size = New System.Drawing.Size(687, 82)
        Me.GroupBox5.TabIndex = 123
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "销售合同"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label36.Location = New System.Drawing.Point(174, 32)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(155, 12)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "上级业务推送的待处理消息:"
        '
        'llbxsht_sendmessage
        '
        Me.llbxsht_sendmessage.AutoSize = True
        Me.llbxsht_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsht_sendmessage.Location = New System.Drawing.Point(329, 29)
        Me.llbxsht_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsht_sendmessage.Name = "llbxsht_sendmessage"
        Me.llbxsht_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbxsht_sendmessage.TabIndex = 14
        Me.llbxsht_sendmessage.TabStop = True
        Me.llbxsht_sendmessage.Text = "0"
        '
        'btnxsht_admin4
        '
        Me.btnxsht_admin4.AutoSize = True
        Me.btnxsht_admin4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnxsht_admin4.Location = New System.Drawing.Point(388, 26)
        Me.btnxsht_admin4.Name = "btnxsht_admin4"
        Me.btnxsht_admin4.Size = New System.Drawing.Size(91, 42)
        Me.btnxsht_admin4.TabIndex = 0
        Me.btnxsht_admin4.Text = "合同管理"
        Me.btnxsht_admin4.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label37.Location = New System.Drawing.Point(20, 32)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(83, 12)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "待审核单据数:"
        '
        'llbxsht_dsh
        '
        Me.llbxsht_dsh.AutoSize = True
        Me.llbxsht_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsht_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbxsht_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsht_dsh.Name = "llbxsht_dsh"
        Me.llbxsht_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbxsht_dsh.TabIndex = 8
        Me.llbxsht_dsh.TabStop = True
        Me.llbxsht_dsh.Text = "0"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label38.Location = New System.Drawing.Point(20, 56)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(83, 12)
        Me.Label38.TabIndex = 9
        Me.Label38.Text = "未完成单据数:"
        '
        'llbxsht_wwc
        '
        Me.llbxsht_wwc.AutoSize = True
        Me.llbxsht_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsht_wwc.Location = New System.Drawing.Point(107, 53)
        Me.llbxsht_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsht_wwc.Name = "llbxsht_wwc"
        Me.llbxsht_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbxsht_wwc.TabIndex = 10
        Me.llbxsht_wwc.TabStop = True
        Me.llbxsht_wwc.Text = "0"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(15, 98)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(687, 18)
        Me.Panel7.TabIndex = 124
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Controls.Add(Me.llbxsbj_sendmessage)
        Me.GroupBox6.Controls.Add(Me.btnxsbj_admin4)
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Controls.Add(Me.llbxsbj_dsh)
        Me.GroupBox6.Controls.Add(Me.Label41)
        Me.GroupBox6.Controls.Add(Me.llbxsbj_wwc)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(15, 16)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox6.Size = New System.Drawing.Size(687, 82)
        Me.GroupBox6.TabIndex = 121
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "销售报价"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label39.Location = New System.Drawing.Point(173, 32)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(155, 12)
        Me.Label39.TabIndex = 11
        Me.Label39.Text = "上级业务推送的待处理消息:"
        '
        'llbxsbj_sendmessage
        '
        Me.llbxsbj_sendmessage.AutoSize = True
        Me.llbxsbj_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsbj_sendmessage.Location = New System.Drawing.Point(328, 29)
        Me.llbxsbj_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsbj_sendmessage.Name = "llbxsbj_sendmessage"
        Me.llbxsbj_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbxsbj_sendmessage.TabIndex = 12
        Me.llbxsbj_sendmessage.TabStop = True
        Me.llbxsbj_sendmessage.Text = "0"
        '
        'btnxsbj_admin4
        '
        Me.btnxsbj_admin4.AutoSize = True
        Me.btnxsbj_admin4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnxsbj_admin4.Location = New System.Drawing.Point(388, 26)
        Me.btnxsbj_admin4.Name = "btnxsbj_admin4"
        Me.btnxsbj_admin4.Size = New System.Drawing.Size(91, 42)
        Me.btnxsbj_admin4.TabIndex = 0
        Me.btnxsbj_admin4.Text = "报价单管理"
        Me.btnxsbj_admin4.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label40.Location = New System.Drawing.Point(20, 32)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(83, 12)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "待审核单据数:"
        '
        'llbxsbj_dsh
        '
        Me.llbxsbj_dsh.AutoSize = True
        Me.llbxsbj_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsbj_dsh.Location = New System.Drawing.Point(107, 29)
        Me.llbxsbj_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsbj_dsh.Name = "llbxsbj_dsh"
        Me.llbxsbj_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbxsbj_dsh.TabIndex = 8
        Me.llbxsbj_dsh.TabStop = True
        Me.llbxsbj_dsh.Text = "0"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label41.Location = New System.Drawing.Point(20, 56)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(83, 12)
        Me.Label41.TabIndex = 9
        Me.Label41.Text = "未完成单据数:"
        '
        'llbxsbj_wwc
        '
        Me.llbxsbj_wwc.AutoSize = True
        Me.llbxsbj_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsbj_wwc.Location = New System.Drawing.Point(107, 53)
        Me.llbxsbj_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsbj_wwc.Name = "llbxsbj_wwc"
        Me.llbxsbj_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbxsbj_wwc.TabIndex = 10
        Me.llbxsbj_wwc.TabStop = True
        Me.llbxsbj_wwc.Text = "0"
        '
        'Panbtn_ckkc
        '
        Me.Panbtn_ckkc.BackColor = System.Drawing.Color.Transparent
        Me.Panbtn_ckkc.Controls.Add(Me.Panel19)
        Me.Panbtn_ckkc.Controls.Add(Me.Panel12)
        Me.Panbtn_ckkc.Location = New System.Drawing.Point(266, 145)
        Me.Panbtn_ckkc.Margin = New System.Windows.Forms.Padding(2)
        Me.Panbtn_ckkc.Name = "Panbtn_ckkc"
        Me.Panbtn_ckkc.Padding = New System.Windows.Forms.Padding(15, 16, 0, 0)
        Me.Panbtn_ckkc.Size = New System.Drawing.Size(958, 692)
        Me.Panbtn_ckkc.TabIndex = 53
        Me.Panbtn_ckkc.Visible = False
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.lkbclzdzzs5)
        Me.Panel19.Controls.Add(Me.lkbcpjqstj5)
        Me.Panel19.Controls.Add(Me.lkbbb5)
        Me.Panel19.Controls.Add(Me.lkbcpkcmx5)
        Me.Panel19.Controls.Add(Me.lkbygczywcx5)
        Me.Panel19.Controls.Add(Me.lkbkcrbdb5)
        Me.Panel19.Controls.Add(Me.lkbcpkchzb5)
        Me.Panel19.Controls.Add(Me.lkbkcbj5)
        Me.Panel19.Controls.Add(Me.lkbwjgcptj5)
        Me.Panel19.Controls.Add(Me.lkbzzcb5)
        Me.Panel19.Controls.Add(Me.lkbkccx5)
        Me.Panel19.Controls.Add(Me.Label3)
        Me.Panel19.Controls.Add(Me.lkbcpcx5)
        Me.Panel19.Controls.Add(Me.Label26)
        Me.Panel19.Controls.Add(Me.lkbckxx5)
        Me.Panel19.Controls.Add(Me.lkbdjzt5)
        Me.Panel19.Controls.Add(Me.lkbzzgx5)
        Me.Panel19.Controls.Add(Me.lkbgyslb5)
        Me.Panel19.Controls.Add(Me.lkbcpzl5)
        Me.Panel19.Controls.Add(Me.lkbgyszl5)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(15, 462)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(943, 190)
        Me.Panel19.TabIndex = 127
        '
        'lkbclzdzzs5
        '
        Me.lkbclzdzzs5.AutoSize = True
        Me.lkbclzdzzs5.Location = New System.Drawing.Point(366, 101)
        Me.lkbclzdzzs5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbclzdzzs5.Name = "lkbclzdzzs5"
        Me.lkbclzdzzs5.Size = New System.Drawing.Size(149, 12)
        Me.lkbclzdzzs5.TabIndex = 107
        Me.lkbclzdzzs5.TabStop = True
        Me.lkbclzdzzs5.Text = "计算材料库存最多可组装数"
        '
        'lkbcpjqstj5
        '
        Me.lkbcpjqstj5.AutoSize = True
        Me.lkbcpjqstj5.Location = New System.Drawing.Point(366, 126)
        Me.lkbcpjqstj5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpjqstj5.Name = "lkbcpjqstj5"
        Me.lkbcpjqstj5.Size = New System.Drawing.Size(89, 12)
        Me.lkbcpjqstj5.TabIndex = 106
        Me.lkbcpjqstj5.TabStop = True
        Me.lkbcpjqstj5.Text = "产品借取数统计"
        '
        'lkbbb5
        '
        Me.lkbbb5.AutoSize = True
        Me.lkbbb5.Location = New System.Drawing.Point(366, 150)
        Me.lkbbb5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbbb5.Name = "lkbbb5"
        Me.lkbbb5.Size = New System.Drawing.Size(65, 12)
        Me.lkbbb5.TabIndex = 105
        Me.lkbbb5.TabStop = True
        Me.lkbbb5.Text = "所有报表▼"
        '
        'lkbcpkcmx5
        '
        Me.lkbcpkcmx5.AutoSize = True
        Me.lkbcpkcmx5.Location = New System.Drawing.Point(143, 150)
        Me.lkbcpkcmx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpkcmx5.Name = "lkbcpkcmx5"
        Me.lkbcpkcmx5.Size = New System.Drawing.Size(77, 12)
        Me.lkbcpkcmx5.TabIndex = 104
        Me.lkbcpkcmx5.TabStop = True
        Me.lkbcpkcmx5.Text = "产品库存明细"
        '
        'lkbygczywcx5
        '
        Me.lkbygczywcx5.AutoSize = True
        Me.lkbygczywcx5.Location = New System.Drawing.Point(39, 150)
        Me.lkbygczywcx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbygczywcx5.Name = "lkbygczywcx5"
        Me.lkbygczywcx5.Size = New System.Drawing.Size(101, 12)
        Me.lkbygczywcx5.TabIndex = 103
        Me.lkbygczywcx5.TabStop = True
        Me.lkbygczywcx5.Text = "员工操作业务查询"
        '
        'lkbkcrbdb5
        '
        Me.lkbkcrbdb5.AutoSize = True
        Me.lkbkcrbdb5.Location = New System.Drawing.Point(254, 126)
        Me.lkbkcrbdb5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcrbdb5.Name = "lkbkcrbdb5"
        Me.lkbkcrbdb5.Size = New System.Drawing.Size(77, 12)
        Me.lkbkcrbdb5.TabIndex = 102
        Me.lkbkcrbdb5.TabStop = True
        Me.lkbkcrbdb5.Text = "库存日变动表"
        '
        'lkbcpkchzb5
        '
        Me.lkbcpkchzb5.AutoSize = True
        Me.lkbcpkchzb5.Location = New System.Drawing.Point(143, 126)
        Me.lkbcpkchzb5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpkchzb5.Name = "lkbcpkchzb5"
        Me.lkbcpkchzb5.Size = New System.Drawing.Size(89, 12)
        Me.lkbcpkchzb5.TabIndex = 101
        Me.lkbcpkchzb5.TabStop = True
        Me.lkbcpkchzb5.Text = "产品库存汇总表"
        '
        'lkbkcbj5
        '
        Me.lkbkcbj5.AutoSize = True
        Me.lkbkcbj5.Location = New System.Drawing.Point(39, 126)
        Me.lkbkcbj5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcbj5.Name = "lkbkcbj5"
        Me.lkbkcbj5.Size = New System.Drawing.Size(53, 12)
        Me.lkbkcbj5.TabIndex = 100
        Me.lkbkcbj5.TabStop = True
        Me.lkbkcbj5.Text = "库存报警"
        '
        'lkbwjgcptj5
        '
        Me.lkbwjgcptj5.AutoSize = True
        Me.lkbwjgcptj5.Location = New System.Drawing.Point(254, 150)
        Me.lkbwjgcptj5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbwjgcptj5.Name = "lkbwjgcptj5"
        Me.lkbwjgcptj5.Size = New System.Drawing.Size(89, 12)
        Me.lkbwjgcptj5.TabIndex = 99
        Me.lkbwjgcptj5.TabStop = True
        Me.lkbwjgcptj5.Text = "外加工产品统计"
        '
        'lkbzzcb5
        '
        Me.lkbzzcb5.AutoSize = True
        Me.lkbzzcb5.Location = New System.Drawing.Point(254, 101)
        Me.lkbzzcb5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzzcb5.Name = "lkbzzcb5"
        Me.lkbzzcb5.Size = New System.Drawing.Size(77, 12)
        Me.lkbzzcb5.TabIndex = 98
        Me.lkbzzcb5.TabStop = True
        Me.lkbzzcb5.Text = "组装成本查询"
        '
        'lkbkccx5
        '
        Me.lkbkccx5.AutoSize = True
        Me.lkbkccx5.Location = New System.Drawing.Point(143, 101)
        Me.lkbkccx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkccx5.Name = "lkbkccx5"
        Me.lkbkccx5.Size = New System.Drawing.Size(53, 12)
        Me.lkbkccx5.TabIndex = 97
        Me.lkbkccx5.TabStop = True
        Me.lkbkccx5.Text = "库存查询"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 79)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 14)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "报表"
        '
        'lkbcpcx5
        '
        Me.lkbcpcx5.AutoSize = True
        Me.lkbcpcx5.Location = New System.Drawing.Point(39, 101)
        Me.lkbcpcx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpcx5.Name = "lkbcpcx5"
        Me.lkbcpcx5.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpcx5.TabIndex = 95
        Me.lkbcpcx5.TabStop = True
        Me.lkbcpcx5.Text = "产品查询"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label26.Location = New System.Drawing.Point(4, 7)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(91, 14)
        Me.Label26.TabIndex = 93
        Me.Label26.Text = "定义基础资料"
        '
        'lkbckxx5
        '
        Me.lkbckxx5.AutoSize = True
        Me.lkbckxx5.Location = New System.Drawing.Point(254, 33)
        Me.lkbckxx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckxx5.Name = "lkbckxx5"
        Me.lkbckxx5.Size = New System.Drawing.Size(53, 12)
        Me.lkbckxx5.TabIndex = 92
        Me.lkbckxx5.TabStop = True
        Me.lkbckxx5.Text = "仓库信息"
        '
        'lkbdjzt5
        '
        Me.lkbdjzt5.AutoSize = True
        Me.lkbdjzt5.Location = New System.Drawing.Point(254, 53)
        Me.lkbdjzt5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbdjzt5.Name = "lkbdjzt5"
        Me.lkbdjzt5.Size = New System.Drawing.Size(53, 12)
        Me.lkbdjzt5.TabIndex = 91
        Me.lkbdjzt5.TabStop = True
        Me.lkbdjzt5.Text = "单据状态"
        '
        'lkbzzgx5
        '
        Me.lkbzzgx5.AutoSize = True
        Me.lkbzzgx5.Location = New System.Drawing.Point(39, 53)
        Me.lkbzzgx5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzzgx5.Name = "lkbzzgx5"
        Me.lkbzzgx5.Size = New System.Drawing.Size(53, 12)
        Me.lkbzzgx5.TabIndex = 90
        Me.lkbzzgx5.TabStop = True
        Me.lkbzzgx5.Text = "组装关系"
        '
        'lkbgyslb5
        '
        Me.lkbgyslb5.AutoSize = True
        Me.lkbgyslb5.Location = New System.Drawing.Point(143, 53)
        Me.lkbgyslb5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgyslb5.Name = "lkbgyslb5"
        Me.lkbgyslb5.Size = New System.Drawing.Size(65, 12)
        Me.lkbgyslb5.TabIndex = 89
        Me.lkbgyslb5.TabStop = True
        Me.lkbgyslb5.Text = "供应商类别"
        '
        'lkbcpzl5
        '
        Me.lkbcpzl5.AutoSize = True
        Me.lkbcpzl5.Location = New System.Drawing.Point(39, 33)
        Me.lkbcpzl5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpzl5.Name = "lkbcpzl5"
        Me.lkbcpzl5.Size = New System.Drawing.Size(53, 12)
        Me.lkbcpzl5.TabIndex = 88
        Me.lkbcpzl5.TabStop = True
        Me.lkbcpzl5.Text = "产品资料"
        '
        'lkbgyszl5
        '
        Me.lkbgyszl5.AutoSize = True
        Me.lkbgyszl5.Location = New System.Drawing.Point(143, 33)
        Me.lkbgyszl5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgyszl5.Name = "lkbgyszl5"
        Me.lkbgyszl5.Size = New System.Drawing.Size(65, 12)
        Me.lkbgyszl5.TabIndex = 87
        Me.lkbgyszl5.TabStop = True
        Me.lkbgyszl5.Text = "供应商资料"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Panel27)
        Me.Panel12.Controls.Add(Me.Panel22)
        Me.Panel12.Controls.Add(Me.Panel15)
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(15, 16)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(943, 446)
        Me.Panel12.TabIndex = 126
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.GroupBox19)
        Me.Panel27.Controls.Add(Me.Panel28)
        Me.Panel27.Controls.Add(Me.GroupBox20)
        Me.Panel27.Controls.Add(Me.Panel29)
        Me.Panel27.Controls.Add(Me.GroupBox21)
        Me.Panel27.Controls.Add(Me.Panel30)
        Me.Panel27.Controls.Add(Me.GroupBox22)
        Me.Panel27.Controls.Add(Me.Panel31)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel27.Location = New System.Drawing.Point(726, 0)
        Me.Panel27.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(242, 446)
        Me.Panel27.TabIndex = 129
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.btnzzyl5)
        Me.GroupBox19.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox19.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox19.Location = New System.Drawing.Point(0, 319)
        Me.GroupBox19.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox19.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox19.TabIndex = 130
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "组装预览、组装产品"
        '
        'btnzzyl5
        '
        Me.btnzzyl5.AutoSize = True
        Me.btnzzyl5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnzzyl5.Location = New System.Drawing.Point(82, 26)
        Me.btnzzyl5.Name = "btnzzyl5"
        Me.btnzzyl5.Size = New System.Drawing.Size(142, 58)
        Me.btnzzyl5.TabIndex = 0
        Me.btnzzyl5.Text = "组装核算"
        Me.btnzzyl5.UseVisualStyleBackColor = True
        '
        'Panel28
        '
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 309)
        Me.Panel28.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(242, 10)
        Me.Panel28.TabIndex = 131
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Label81)
        Me.GroupBox20.Controls.Add(Me.llbxtzh_sendmessage)
        Me.GroupBox20.Controls.Add(Me.btnnxtzh5)
        Me.GroupBox20.Controls.Add(Me.Label82)
        Me.GroupBox20.Controls.Add(Me.llbxtzh_dsh)
        Me.GroupBox20.Controls.Add(Me.Label83)
        Me.GroupBox20.Controls.Add(Me.llbxtzh_wwc)
        Me.GroupBox20.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox20.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox20.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox20.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox20.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox20.TabIndex = 128
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "形态转换"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label81.Location = New System.Drawing.Point(20, 72)
        Me.Label81.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(83, 12)
        Me.Label81.TabIndex = 11
        Me.Label81.Text = "待处理的消息:"
        '
        'llbxtzh_sendmessage
        '
        Me.llbxtzh_sendmessage.AutoSize = True
        Me.llbxtzh_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxtzh_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbxtzh_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxtzh_sendmessage.Name = "llbxtzh_sendmessage"
        Me.llbxtzh_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbxtzh_sendmessage.TabIndex = 12
        Me.llbxtzh_sendmessage.TabStop = True
        Me.llbxtzh_sendmessage.Text = "0"
        '
        'btnnxtzh5
        '
        Me.btnnxtzh5.AutoSize = True
        Me.btnnxtzh5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnxtzh5.Location = New System.Drawing.Point(151, 26)
        Me.btnnxtzh5.Name = "btnnxtzh5"
        Me.btnnxtzh5.Size = New System.Drawing.Size(74, 58)
        Me.btnnxtzh5.TabIndex = 0
        Me.btnnxtzh5.Text = "形态转换"
        Me.btnnxtzh5.UseVisualStyleBackColor = True
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label82.Location = New System.Drawing.Point(20, 26)
        Me.Label82.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(83, 12)
        Me.Label82.TabIndex = 0
        Me.Label82.Text = "待审核单据数:"
        '
        'llbxtzh_dsh
        '
        Me.llbxtzh_dsh.AutoSize = True
        Me.llbxtzh_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxtzh_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbxtzh_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxtzh_dsh.Name = "llbxtzh_dsh"
        Me.llbxtzh_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbxtzh_dsh.TabIndex = 8
        Me.llbxtzh_dsh.TabStop = True
        Me.llbxtzh_dsh.Text = "0"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
    End Sub

End Class
