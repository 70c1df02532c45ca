Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmmain))
        lkbgsszmxb.Name = "lkbgsszmxb"
        lkbgsszmxb.Size = New System.Drawing.Size(77, 12)
        lkbgsszmxb.TabIndex = 63
        lkbgsszmxb.TabStop = True
        lkbgsszmxb.Text = "公司收支明细"
        '
        'lkbxjyhszmx
        '
        lkbxjyhszmx.AutoSize = True
        lkbxjyhszmx.Location = New System.Drawing.Point(435, 410)
        lkbxjyhszmx.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbxjyhszmx.Name = "lkbxjyhszmx"
        lkbxjyhszmx.Size = New System.Drawing.Size(101, 12)
        lkbxjyhszmx.TabIndex = 62
        lkbxjyhszmx.TabStop = True
        lkbxjyhszmx.Text = "现金银行收支明细"
        '
        'lkbxjyhszb
        '
        lkbxjyhszb.AutoSize = True
        lkbxjyhszb.Location = New System.Drawing.Point(435, 374)
        lkbxjyhszb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbxjyhszb.Name = "lkbxjyhszb"
        lkbxjyhszb.Size = New System.Drawing.Size(89, 12)
        lkbxjyhszb.TabIndex = 61
        lkbxjyhszb.TabStop = True
        lkbxjyhszb.Text = "现金银行收支表"
        '
        'btngysjs8
        '
        btngysjs8.AutoSize = True
        btngysjs8.BackColor = System.Drawing.Color.Gainsboro
        btngysjs8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btngysjs8.Cursor = System.Windows.Forms.Cursors.Hand
        btngysjs8.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btngysjs8.FlatAppearance.BorderSize = 0
        btngysjs8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btngysjs8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btngysjs8.FlatStyle = System.Windows.Forms.FlatStyle.System
        btngysjs8.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btngysjs8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btngysjs8.Location = New System.Drawing.Point(538, 56)
        btngysjs8.Margin = New System.Windows.Forms.Padding(0)
        btngysjs8.Name = "btngysjs8"
        btngysjs8.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btngysjs8.Size = New System.Drawing.Size(152, 57)
        btngysjs8.TabIndex = 60
        btngysjs8.Text = "供应商预付款"
        btngysjs8.UseVisualStyleBackColor = False
        '
        'btnkhjs8
        '
        btnkhjs8.AutoSize = True
        btnkhjs8.BackColor = System.Drawing.Color.Gainsboro
        btnkhjs8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnkhjs8.Cursor = System.Windows.Forms.Cursors.Hand
        btnkhjs8.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btnkhjs8.FlatAppearance.BorderSize = 0
        btnkhjs8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btnkhjs8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btnkhjs8.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnkhjs8.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btnkhjs8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnkhjs8.Location = New System.Drawing.Point(309, 56)
        btnkhjs8.Margin = New System.Windows.Forms.Padding(0)
        btnkhjs8.Name = "btnkhjs8"
        btnkhjs8.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btnkhjs8.Size = New System.Drawing.Size(136, 57)
        btnkhjs8.TabIndex = 59
        btnkhjs8.Text = "客户预收款"
        btnkhjs8.UseVisualStyleBackColor = False
        '
        'lkbgysyfzb7
        '
        lkbgysyfzb7.AutoSize = True
        lkbgysyfzb7.Location = New System.Drawing.Point(78, 410)
        lkbgysyfzb7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbgysyfzb7.Name = "lkbgysyfzb7"
        lkbgysyfzb7.Size = New System.Drawing.Size(89, 12)
        lkbgysyfzb7.TabIndex = 58
        lkbgysyfzb7.TabStop = True
        lkbgysyfzb7.Text = "供应商应付帐簿"
        '
        'lkbgyswlmx7
        '
        lkbgyswlmx7.AutoSize = True
        lkbgyswlmx7.Location = New System.Drawing.Point(199, 410)
        lkbgyswlmx7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbgyswlmx7.Name = "lkbgyswlmx7"
        lkbgyswlmx7.Size = New System.Drawing.Size(89, 12)
        lkbgyswlmx7.TabIndex = 57
        lkbgyswlmx7.TabStop = True
        lkbgyswlmx7.Text = "供应商往来明细"
        '
        'lkbkhwlmx7
        '
        lkbkhwlmx7.AutoSize = True
        lkbkhwlmx7.Location = New System.Drawing.Point(199, 374)
        lkbkhwlmx7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbkhwlmx7.Name = "lkbkhwlmx7"
        lkbkhwlmx7.Size = New System.Drawing.Size(77, 12)
        lkbkhwlmx7.TabIndex = 56
        lkbkhwlmx7.TabStop = True
        lkbkhwlmx7.Text = "客户往来明细"
        '
        'lkbckskd7
        '
        lkbckskd7.AutoSize = True
        lkbckskd7.Location = New System.Drawing.Point(329, 374)
        lkbckskd7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbckskd7.Name = "lkbckskd7"
        lkbckskd7.Size = New System.Drawing.Size(65, 12)
        lkbckskd7.TabIndex = 55
        lkbckskd7.TabStop = True
        lkbckskd7.Text = "查询收款单"
        '
        'lkbckfkd7
        '
        lkbckfkd7.AutoSize = True
        lkbckfkd7.Location = New System.Drawing.Point(329, 410)
        lkbckfkd7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbckfkd7.Name = "lkbckfkd7"
        lkbckfkd7.Size = New System.Drawing.Size(65, 12)
        lkbckfkd7.TabIndex = 54
        lkbckfkd7.TabStop = True
        lkbckfkd7.Text = "查询付款单"
        '
        'btngysjs7
        '
        btngysjs7.AutoSize = True
        btngysjs7.BackColor = System.Drawing.Color.Gainsboro
        btngysjs7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btngysjs7.Cursor = System.Windows.Forms.Cursors.Hand
        btngysjs7.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btngysjs7.FlatAppearance.BorderSize = 0
        btngysjs7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btngysjs7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btngysjs7.FlatStyle = System.Windows.Forms.FlatStyle.System
        btngysjs7.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btngysjs7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btngysjs7.Location = New System.Drawing.Point(538, 127)
        btngysjs7.Margin = New System.Windows.Forms.Padding(0)
        btngysjs7.Name = "btngysjs7"
        btngysjs7.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btngysjs7.Size = New System.Drawing.Size(152, 57)
        btngysjs7.TabIndex = 53
        btngysjs7.Text = "供应商付款结算"
        btngysjs7.UseVisualStyleBackColor = False
        '
        'btnkhjs7
        '
        btnkhjs7.AutoSize = True
        btnkhjs7.BackColor = System.Drawing.Color.Gainsboro
        btnkhjs7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnkhjs7.Cursor = System.Windows.Forms.Cursors.Hand
        btnkhjs7.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btnkhjs7.FlatAppearance.BorderSize = 0
        btnkhjs7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btnkhjs7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btnkhjs7.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnkhjs7.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btnkhjs7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnkhjs7.Location = New System.Drawing.Point(309, 127)
        btnkhjs7.Margin = New System.Windows.Forms.Padding(0)
        btnkhjs7.Name = "btnkhjs7"
        btnkhjs7.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btnkhjs7.Size = New System.Drawing.Size(136, 57)
        btnkhjs7.TabIndex = 52
        btnkhjs7.Text = "客户收款结算"
        btnkhjs7.UseVisualStyleBackColor = False
        '
        'lkbgysxx7
        '
        lkbgysxx7.AutoSize = True
        lkbgysxx7.Location = New System.Drawing.Point(199, 290)
        lkbgysxx7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbgysxx7.Name = "lkbgysxx7"
        lkbgysxx7.Size = New System.Drawing.Size(65, 12)
        lkbgysxx7.TabIndex = 51
        lkbgysxx7.TabStop = True
        lkbgysxx7.Text = "供应商信息"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Label12.Location = New System.Drawing.Point(42, 341)
        Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(35, 14)
        Label12.TabIndex = 50
        Label12.Text = "报表"
        '
        'lkbkhxx7
        '
        lkbkhxx7.AutoSize = True
        lkbkhxx7.Location = New System.Drawing.Point(78, 290)
        lkbkhxx7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbkhxx7.Name = "lkbkhxx7"
        lkbkhxx7.Size = New System.Drawing.Size(53, 12)
        lkbkhxx7.TabIndex = 49
        lkbkhxx7.TabStop = True
        lkbkhxx7.Text = "客户信息"
        '
        'lkbjsfs7
        '
        lkbjsfs7.AutoSize = True
        lkbjsfs7.Location = New System.Drawing.Point(322, 254)
        lkbjsfs7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbjsfs7.Name = "lkbjsfs7"
        lkbjsfs7.Size = New System.Drawing.Size(53, 12)
        lkbjsfs7.TabIndex = 48
        lkbjsfs7.TabStop = True
        lkbjsfs7.Text = "结算方式"
        '
        'lkbfylb7
        '
        lkbfylb7.AutoSize = True
        lkbfylb7.Location = New System.Drawing.Point(199, 254)
        lkbfylb7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbfylb7.Name = "lkbfylb7"
        lkbfylb7.Size = New System.Drawing.Size(53, 12)
        lkbfylb7.TabIndex = 47
        lkbfylb7.TabStop = True
        lkbfylb7.Text = "费用类别"
        '
        'lkbsrlb7
        '
        lkbsrlb7.AutoSize = True
        lkbsrlb7.Location = New System.Drawing.Point(78, 254)
        lkbsrlb7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbsrlb7.Name = "lkbsrlb7"
        lkbsrlb7.Size = New System.Drawing.Size(53, 12)
        lkbsrlb7.TabIndex = 46
        lkbsrlb7.TabStop = True
        lkbsrlb7.Text = "收入类别"
        '
        'lkbkhyszb7
        '
        lkbkhyszb7.AutoSize = True
        lkbkhyszb7.Location = New System.Drawing.Point(78, 374)
        lkbkhyszb7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbkhyszb7.Name = "lkbkhyszb7"
        lkbkhyszb7.Size = New System.Drawing.Size(77, 12)
        lkbkhyszb7.TabIndex = 40
        lkbkhyszb7.TabStop = True
        lkbkhyszb7.Text = "客户应收帐簿"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Label13.Location = New System.Drawing.Point(42, 29)
        Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(63, 14)
        Label13.TabIndex = 39
        Label13.Text = "录入结算"
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Label17.Location = New System.Drawing.Point(42, 218)
        Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(91, 14)
        Label17.TabIndex = 38
        Label17.Text = "定义基础资料"
        '
        'btnfyzc7
        '
        btnfyzc7.AutoSize = True
        btnfyzc7.BackColor = System.Drawing.Color.Gainsboro
        btnfyzc7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnfyzc7.Cursor = System.Windows.Forms.Cursors.Hand
        btnfyzc7.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btnfyzc7.FlatAppearance.BorderSize = 0
        btnfyzc7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btnfyzc7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btnfyzc7.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnfyzc7.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btnfyzc7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnfyzc7.Location = New System.Drawing.Point(80, 127)
        btnfyzc7.Margin = New System.Windows.Forms.Padding(0)
        btnfyzc7.Name = "btnfyzc7"
        btnfyzc7.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btnfyzc7.Size = New System.Drawing.Size(136, 57)
        btnfyzc7.TabIndex = 37
        btnfyzc7.Text = "费用支出"
        btnfyzc7.UseVisualStyleBackColor = False
        '
        'btnqtsr7
        '
        btnqtsr7.AutoSize = True
        btnqtsr7.BackColor = System.Drawing.Color.Gainsboro
        btnqtsr7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnqtsr7.Cursor = System.Windows.Forms.Cursors.Hand
        btnqtsr7.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        btnqtsr7.FlatAppearance.BorderSize = 0
        btnqtsr7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        btnqtsr7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        btnqtsr7.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnqtsr7.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        btnqtsr7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnqtsr7.Location = New System.Drawing.Point(80, 56)
        btnqtsr7.Margin = New System.Windows.Forms.Padding(0)
        btnqtsr7.Name = "btnqtsr7"
        btnqtsr7.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        btnqtsr7.Size = New System.Drawing.Size(136, 57)
        btnqtsr7.TabIndex = 36
        btnqtsr7.Text = "其它收入"
        btnqtsr7.UseVisualStyleBackColor = False
        '
        'Panbtn_xtgj
        '
        Panbtn_xtgj.BackColor = System.Drawing.Color.Transparent
        Panbtn_xtgj.Controls.Add(lkbinold8)
        Panbtn_xtgj.Controls.Add(lkbindata8)
        Panbtn_xtgj.Controls.Add(lkbclsall8)
        Panbtn_xtgj.Controls.Add(lkbxtcj8)
        Panbtn_xtgj.Controls.Add(lkbscdj8)
        Panbtn_xtgj.Controls.Add(lkbscgysdj8)
        Panbtn_xtgj.Controls.Add(lkbsckhdj8)
        Panbtn_xtgj.Controls.Add(lkbscbgsz8)
        Panbtn_xtgj.Controls.Add(lkbabout8)
        Panbtn_xtgj.Controls.Add(lkbggczy8)
        Panbtn_xtgj.Controls.Add(lkbdysz8)
        Panbtn_xtgj.Controls.Add(lkbygxx8)
        Panbtn_xtgj.Controls.Add(lkbxtsz8)
        Panbtn_xtgj.Controls.Add(lkbgsxx8)
        Panbtn_xtgj.Controls.Add(lkbqcjz8)
        Panbtn_xtgj.Controls.Add(lkbhelp8)
        Panbtn_xtgj.Controls.Add(lkbxtrz8)
        Panbtn_xtgj.Controls.Add(lkbjz8)
        Panbtn_xtgj.Controls.Add(Label19)
        Panbtn_xtgj.Controls.Add(Label21)
        Panbtn_xtgj.Location = New System.Drawing.Point(321, 118)
        Panbtn_xtgj.Margin = New System.Windows.Forms.Padding(2)
        Panbtn_xtgj.Name = "Panbtn_xtgj"
        Panbtn_xtgj.Size = New System.Drawing.Size(641, 598)
        Panbtn_xtgj.TabIndex = 56
        Panbtn_xtgj.Visible = False
        '
        'lkbinold8
        '
        lkbinold8.AutoSize = True
        lkbinold8.Location = New System.Drawing.Point(377, 307)
        lkbinold8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbinold8.Name = "lkbinold8"
        lkbinold8.Size = New System.Drawing.Size(173, 12)
        lkbinold8.TabIndex = 85
        lkbinold8.TabStop = True
        lkbinold8.Text = "导入早期8.xx旧版软件里的数据"
        '
        'lkbindata8
        '
        lkbindata8.AutoSize = True
        lkbindata8.Location = New System.Drawing.Point(377, 271)
        lkbindata8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbindata8.Name = "lkbindata8"
        lkbindata8.Size = New System.Drawing.Size(89, 12)
        lkbindata8.TabIndex = 84
        lkbindata8.TabStop = True
        lkbindata8.Text = "批量导入数据▼"
        '
        'lkbclsall8
        '
        lkbclsall8.AutoSize = True
        lkbclsall8.Location = New System.Drawing.Point(274, 343)
        lkbclsall8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbclsall8.Name = "lkbclsall8"
        lkbclsall8.Size = New System.Drawing.Size(77, 12)
        lkbclsall8.TabIndex = 83
        lkbclsall8.TabStop = True
        lkbclsall8.Text = "清空所有数据"
        '
        'lkbxtcj8
        '
        lkbxtcj8.AutoSize = True
        lkbxtcj8.Location = New System.Drawing.Point(274, 307)
        lkbxtcj8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbxtcj8.Name = "lkbxtcj8"
        lkbxtcj8.Size = New System.Drawing.Size(53, 12)
        lkbxtcj8.TabIndex = 82
        lkbxtcj8.TabStop = True
        lkbxtcj8.Text = "系统重建"
        '
        'lkbscdj8
        '
        lkbscdj8.AutoSize = True
        lkbscdj8.Location = New System.Drawing.Point(274, 271)
        lkbscdj8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbscdj8.Name = "lkbscdj8"
        lkbscdj8.Size = New System.Drawing.Size(53, 12)
        lkbscdj8.TabIndex = 81
        lkbscdj8.TabStop = True
        lkbscdj8.Text = "删除单据"
        '
        'lkbscgysdj8
        '
        lkbscgysdj8.AutoSize = True
        lkbscgysdj8.Location = New System.Drawing.Point(78, 343)
        lkbscgysdj8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbscgysdj8.Name = "lkbscgysdj8"
        lkbscgysdj8.Size = New System.Drawing.Size(173, 12)
        lkbscgysdj8.TabIndex = 80
        lkbscgysdj8.TabStop = True
        lkbscgysdj8.Text = "删除所有记忆的供应商采购单价"
        '
        'lkbsckhdj8
        '
        lkbsckhdj8.AutoSize = True
        lkbsckhdj8.Location = New System.Drawing.Point(78, 307)
        lkbsckhdj8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbsckhdj8.Name = "lkbsckhdj8"
        lkbsckhdj8.Size = New System.Drawing.Size(161, 12)
        lkbsckhdj8.TabIndex = 79
        lkbsckhdj8.TabStop = True
        lkbsckhdj8.Text = "删除所有记忆的客户销售单价"
        '
        'lkbscbgsz8
        '
        lkbscbgsz8.AutoSize = True
        lkbscbgsz8.Location = New System.Drawing.Point(78, 271)
        lkbscbgsz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbscbgsz8.Name = "lkbscbgsz8"
        lkbscbgsz8.Size = New System.Drawing.Size(137, 12)
        lkbscbgsz8.TabIndex = 77
        lkbscbgsz8.TabStop = True
        lkbscbgsz8.Text = "清除所有表格的格式设置"
        '
        'lkbabout8
        '
        lkbabout8.AutoSize = True
        lkbabout8.Location = New System.Drawing.Point(442, 199)
        lkbabout8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbabout8.Name = "lkbabout8"
        lkbabout8.Size = New System.Drawing.Size(53, 12)
        lkbabout8.TabIndex = 74
        lkbabout8.TabStop = True
        lkbabout8.Text = "关于系统"
        '
        'lkbggczy8
        '
        lkbggczy8.AutoSize = True
        lkbggczy8.Location = New System.Drawing.Point(442, 62)
        lkbggczy8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbggczy8.Name = "lkbggczy8"
        lkbggczy8.Size = New System.Drawing.Size(65, 12)
        lkbggczy8.TabIndex = 71
        lkbggczy8.TabStop = True
        lkbggczy8.Text = "更换操作员"
        '
        'lkbdysz8
        '
        lkbdysz8.AutoSize = True
        lkbdysz8.Location = New System.Drawing.Point(78, 98)
        lkbdysz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbdysz8.Name = "lkbdysz8"
        lkbdysz8.Size = New System.Drawing.Size(53, 12)
        lkbdysz8.TabIndex = 0
        lkbdysz8.TabStop = True
        lkbdysz8.Text = "打印设置"
        '
        'lkbygxx8
        '
        lkbygxx8.AutoSize = True
        lkbygxx8.Location = New System.Drawing.Point(322, 62)
        lkbygxx8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbygxx8.Name = "lkbygxx8"
        lkbygxx8.Size = New System.Drawing.Size(89, 12)
        lkbygxx8.TabIndex = 61
        lkbygxx8.TabStop = True
        lkbygxx8.Text = "员工信息与权限"
        '
        'lkbxtsz8
        '
        lkbxtsz8.AutoSize = True
        lkbxtsz8.Location = New System.Drawing.Point(199, 62)
        lkbxtsz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbxtsz8.Name = "lkbxtsz8"
        lkbxtsz8.Size = New System.Drawing.Size(53, 12)
        lkbxtsz8.TabIndex = 60
        lkbxtsz8.TabStop = True
        lkbxtsz8.Text = "系统设置"
        '
        'lkbgsxx8
        '
        lkbgsxx8.AutoSize = True
        lkbgsxx8.Location = New System.Drawing.Point(78, 62)
        lkbgsxx8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbgsxx8.Name = "lkbgsxx8"
        lkbgsxx8.Size = New System.Drawing.Size(53, 12)
        lkbgsxx8.TabIndex = 59
        lkbgsxx8.TabStop = True
        lkbgsxx8.Text = "公司信息"
        '
        'lkbqcjz8
        '
        lkbqcjz8.AutoSize = True
        lkbqcjz8.Location = New System.Drawing.Point(78, 235)
        lkbqcjz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbqcjz8.Name = "lkbqcjz8"
        lkbqcjz8.Size = New System.Drawing.Size(65, 12)
        lkbqcjz8.TabIndex = 49
        lkbqcjz8.TabStop = True
        lkbqcjz8.Text = "期初建帐▼"
        '
        'lkbhelp8
        '
        lkbhelp8.AutoSize = True
        lkbhelp8.Location = New System.Drawing.Point(322, 199)
        lkbhelp8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbhelp8.Name = "lkbhelp8"
        lkbhelp8.Size = New System.Drawing.Size(53, 12)
        lkbhelp8.TabIndex = 48
        lkbhelp8.TabStop = True
        lkbhelp8.Text = "使用帮助"
        '
        'lkbxtrz8
        '
        lkbxtrz8.AutoSize = True
        lkbxtrz8.Location = New System.Drawing.Point(199, 199)
        lkbxtrz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbxtrz8.Name = "lkbxtrz8"
        lkbxtrz8.Size = New System.Drawing.Size(53, 12)
        lkbxtrz8.TabIndex = 47
        lkbxtrz8.TabStop = True
        lkbxtrz8.Text = "系统日志"
        '
        'lkbjz8
        '
        lkbjz8.AutoSize = True
        lkbjz8.Location = New System.Drawing.Point(78, 199)
        lkbjz8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lkbjz8.Name = "lkbjz8"
        lkbjz8.Size = New System.Drawing.Size(29, 12)
        lkbjz8.TabIndex = 46
        lkbjz8.TabStop = True
        lkbjz8.Text = "结帐"
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Label19.Location = New System.Drawing.Point(42, 29)
        Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(63, 14)
        Label19.TabIndex = 39
        Label19.Text = "设置项目"
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Label21.Location = New System.Drawing.Point(42, 162)
        Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(63, 14)
        Label21.TabIndex = 38
        Label21.Text = "工具项目"
        '
        'Panbtn_exit
        '
        Panbtn_exit.Location = New System.Drawing.Point(199, 119)
        Panbtn_exit.Margin = New System.Windows.Forms.Padding(2)
        Panbtn_exit.Name = "Panbtn_exit"
        Panbtn_exit.Size = New System.Drawing.Size(47, 48)
        Panbtn_exit.TabIndex = 57
        '
        'ContextMenuStrip_jq
        '
        Me.ContextMenuStrip_jq.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.借入ToolStripMenuItem1, Me.借入还回ToolStripMenuItem1, Me.ToolStripMenuItem27, Me.借出ToolStripMenuItem1, Me.借出还回ToolStripMenuItem1})
        Me.ContextMenuStrip_jq.Name = "ContextMenuStrip_jq"
        Me.ContextMenuStrip_jq.Size = New System.Drawing.Size(125, 98)
        '
        '借入ToolStripMenuItem1
        '
        Me.借入ToolStripMenuItem1.Name = "借入ToolStripMenuItem1"
        Me.借入ToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.借入ToolStripMenuItem1.Text = "借入"
        '
        '借入还回ToolStripMenuItem1
        '
        Me.借入还回ToolStripMenuItem1.Name = "借入还回ToolStripMenuItem1"
        Me.借入还回ToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.借入还回ToolStripMenuItem1.Text = "借入还回"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(121, 6)
        '
        '借出ToolStripMenuItem1
        '
        Me.借出ToolStripMenuItem1.Name = "借出ToolStripMenuItem1"
        Me.借出ToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.借出ToolStripMenuItem1.Text = "借出"
        '
        '借出还回ToolStripMenuItem1
        '
        Me.借出还回ToolStripMenuItem1.Name = "借出还回ToolStripMenuItem1"
        Me.借出还回ToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.借出还回ToolStripMenuItem1.Text = "借出还回"
        '
        'ContextMenuStrip_indata
        '
        Me.ContextMenuStrip_indata.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.从excel文件导入产品信息ToolStripMenuItem1, Me.从excel文件导入产品组装关系ToolStripMenuItem1, Me.ToolStripMenuItem31, Me.从excel文件导入客户信息ToolStripMenuItem1, Me.从excel文件导入供应商信息ToolStripMenuItem1})
        Me.ContextMenuStrip_indata.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_indata.Size = New System.Drawing.Size(238, 98)
        '
        '从excel文件导入产品信息ToolStripMenuItem1
        '
        Me.从excel文件导入产品信息ToolStripMenuItem1.Name = "从excel文件导入产品信息ToolStripMenuItem1"
        Me.从excel文件导入产品信息ToolStripMenuItem1.Size = New System.Drawing.Size(237, 22)
        Me.从excel文件导入产品信息ToolStripMenuItem1.Text = "从excel文件导入产品信息"
        '
        '从excel文件导入产品组装关系ToolStripMenuItem1
        '
        Me.从excel文件导入产品组装关系ToolStripMenuItem1.Name = "从excel文件导入产品组装关系ToolStripMenuItem1"
        Me.从excel文件导入产品组装关系ToolStripMenuItem1.Size = New System.Drawing.Size(237, 22)
        Me.从excel文件导入产品组装关系ToolStripMenuItem1.Text = "从excel文件导入产品组装关系"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(234, 6)
        '
        '从excel文件导入客户信息ToolStripMenuItem1
        '
        Me.从excel文件导入客户信息ToolStripMenuItem1.Name = "从excel文件导入客户信息ToolStripMenuItem1"
        Me.从excel文件导入客户信息ToolStripMenuItem1.Size = New System.Drawing.Size(237, 22)
        Me.从excel文件导入客户信息ToolStripMenuItem1.Text = "从excel文件导入客户信息"
        '
        '从excel文件导入供应商信息ToolStripMenuItem1
        '
        Me.从excel文件导入供应商信息ToolStripMenuItem1.Name = "从excel文件导入供应商信息ToolStripMenuItem1"
        Me.从excel文件导入供应商信息ToolStripMenuItem1.Size = New System.Drawing.Size(237, 22)
        Me.从excel文件导入供应商信息ToolStripMenuItem1.Text = "从excel文件导入供应商信息"
        '
        'ContextMenuStrip_qcjz
        '
        Me.ContextMenuStrip_qcjz.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.录入商品的期初库存成本单价ToolStripMenuItem1, Me.录入客户的期初应收款ToolStripMenuItem1, Me.录入供应商的期初应付款ToolStripMenuItem1, Me.ToolStripMenuItem32, Me.结束期初ToolStripMenuItem1})
        Me.ContextMenuStrip_qcjz.Name = "ContextMenuStrip_qcjz"
        Me.ContextMenuStrip_qcjz.Size = New System.Drawing.Size(245, 98)
        '
        '录入商品的期初库存成本单价ToolStripMenuItem1
        '
        Me.录入商品的期初库存成本单价ToolStripMenuItem1.Name = "录入商品的期初库存成本单价ToolStripMenuItem1"
        Me.录入商品的期初库存成本单价ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.录入商品的期初库存成本单价ToolStripMenuItem1.Text = "录入商品的期初库存、成本单价"
        '
        '录入客户的期初应收款ToolStripMenuItem1
        '
        Me.录入客户的期初应收款ToolStripMenuItem1.Name = "录入客户的期初应收款ToolStripMenuItem1"
        Me.录入客户的期初应收款ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.录入客户的期初应收款ToolStripMenuItem1.Text = "录入客户的期初应收款"
        '
        '录入供应商的期初应付款ToolStripMenuItem1
        '
        Me.录入供应商的期初应付款ToolStripMenuItem1.Name = "录入供应商的期初应付款ToolStripMenuItem1"
        Me.录入供应商的期初应付款ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.录入供应商的期初应付款ToolStripMenuItem1.Text = "录入供应商的期初应付款"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(241, 6)
        '
        '结束期初ToolStripMenuItem1
        '
        Me.结束期初ToolStripMenuItem1.Name = "结束期初ToolStripMenuItem1"
        Me.结束期初ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.结束期初ToolStripMenuItem1.Text = "结束期初"
        '
        'Button1
        '
        Button1.AutoSize = True
        Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button1.Location = New System.Drawing.Point(191, 33)
        Button1.Margin = New System.Windows.Forms.Padding(4)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(99, 72)
        Button1.TabIndex = 0
        Button1.Text = "生产任务"
        Button1.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip_cwjs
        '
        Me.ContextMenuStrip_cwjs.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_cwjs.Size = New System.Drawing.Size(61, 4)
        '
        'Pan_Left
        '
        Pan_Left.BackgroundImage = CType(resources.GetObject("Pan_Left.BackgroundImage"), System.Drawing.Image)
        Pan_Left.Controls.Add(UcLeft_Exit)
        Pan_Left.Controls.Add(Panel48)
        Pan_Left.Controls.Add(UcLeft_xtgj)
        Pan_Left.Controls.Add(Panel47)
        Pan_Left.Controls.Add(UcLeft_cwjs)
        Pan_Left.Controls.Add(Panel45)
        Pan_Left.Controls.Add(UcLeft_ygjj)
        Pan_Left.Controls.Add(Panel44)
        Pan_Left.Controls.Add(UcLeft_ckkc)
        Pan_Left.Controls.Add(Panel43)
        Pan_Left.Controls.Add(UcLeft_xsyw)
        Pan_Left.Controls.Add(Panel42)
        Pan_Left.Controls.Add(UcLeft_scgl)
        Pan_Left.Controls.Add(Panel41)
        Pan_Left.Controls.Add(UcLeft_cgyw)
        Pan_Left.Controls.Add(Panel40)
        Pan_Left.Controls.Add(UcLeft_base)
        Pan_Left.Controls.Add(Panel46)
        Pan_Left.Controls.Add(Panel39)
        Pan_Left.Controls.Add(lbver)
        Pan_Left.Controls.Add(lbgstel)
        Pan_Left.Controls.Add(lbhttp)
        Pan_Left.Controls.Add(lbreginfo)
        Pan_Left.Dock = System.Windows.Forms.DockStyle.Left
        Pan_Left.Location = New System.Drawing.Point(0, 94)
        Pan_Left.Margin = New System.Windows.Forms.Padding(0)
        Pan_Left.Name = "Pan_Left"
        Pan_Left.Size = New System.Drawing.Size(185, 740)
        Pan_Left.TabIndex = 49
        '
        'UcLeft_Exit
        '
        UcLeft_Exit.BackColor = System.Drawing.Color.Transparent
        UcLeft_Exit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_Exit.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_Exit.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_Exit.FlatAppearance.BorderSize = 0
        UcLeft_Exit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_Exit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_Exit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_Exit.Image = CType(resources.GetObject("UcLeft_Exit.Image"), System.Drawing.Image)
        UcLeft_Exit.Location = New System.Drawing.Point(0, 409)
        UcLeft_Exit.Name = "UcLeft_Exit"
        UcLeft_Exit.Size = New System.Drawing.Size(185, 44)
        UcLeft_Exit.TabIndex = 79
        UcLeft_Exit.UseVisualStyleBackColor = False
        '
        'Panel48
        '
        Panel48.BackColor = System.Drawing.Color.Transparent
        Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Panel48.Location = New System.Drawing.Point(0, 404)
        Panel48.Name = "Panel48"
        Panel48.Size = New System.Drawing.Size(185, 5)
        Panel48.TabIndex = 78
        '
        'UcLeft_xtgj
        '
        UcLeft_xtgj.BackColor = System.Drawing.Color.Transparent
        UcLeft_xtgj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_xtgj.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_xtgj.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_xtgj.FlatAppearance.BorderSize = 0
        UcLeft_xtgj.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_xtgj.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_xtgj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_xtgj.Image = CType(resources.GetObject("UcLeft_xtgj.Image"), System.Drawing.Image)
        UcLeft_xtgj.Location = New System.Drawing.Point(0, 360)
        UcLeft_xtgj.Name = "UcLeft_xtgj"
        UcLeft_xtgj.Size = New System.Drawing.Size(185, 44)
        UcLeft_xtgj.TabIndex = 77
        UcLeft_xtgj.UseVisualStyleBackColor = False
        '
        'Panel47
        '
        Panel47.BackColor = System.Drawing.Color.Transparent
        Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Panel47.Location = New System.Drawing.Point(0, 355)
        Panel47.Name = "Panel47"
        Panel47.Size = New System.Drawing.Size(185, 5)
        Panel47.TabIndex = 76
        '
        'UcLeft_cwjs
        '
        UcLeft_cwjs.BackColor = System.Drawing.Color.Transparent
        UcLeft_cwjs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_cwjs.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_cwjs.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_cwjs.FlatAppearance.BorderSize = 0
        UcLeft_cwjs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_cwjs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_cwjs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_cwjs.Image = CType(resources.GetObject("UcLeft_cwjs.Image"), System.Drawing.Image)
        UcLeft_cwjs.Location = New System.Drawing.Point(0, 311)
        UcLeft_cwjs.Name = "UcLeft_cwjs"
        UcLeft_cwjs.Size = New System.Drawing.Size(185, 44)
        UcLeft_cwjs.TabIndex = 75
        UcLeft_cwjs.UseVisualStyleBackColor = False
        '
        'Panel45
        '
        Panel45.BackColor = System.Drawing.Color.Transparent
        Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Panel45.Location = New System.Drawing.Point(0, 306)
        Panel45.Name = "Panel45"
        Panel45.Size = New System.Drawing.Size(185, 5)
        Panel45.TabIndex = 74
        '
        'UcLeft_ygjj
        '
        UcLeft_ygjj.BackColor = System.Drawing.Color.Transparent
        UcLeft_ygjj.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_ygjj.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_ygjj.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_ygjj.FlatAppearance.BorderSize = 0
        UcLeft_ygjj.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_ygjj.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_ygjj.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_ygjj.Image = CType(resources.GetObject("UcLeft_ygjj.Image"), System.Drawing.Image)
        UcLeft_ygjj.Location = New System.Drawing.Point(0, 262)
        UcLeft_ygjj.Name = "UcLeft_ygjj"
        UcLeft_ygjj.Size = New System.Drawing.Size(185, 44)
        UcLeft_ygjj.TabIndex = 73
        UcLeft_ygjj.UseVisualStyleBackColor = False
        '
        'Panel44
        '
        Panel44.BackColor = System.Drawing.Color.Transparent
        Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Panel44.Location = New System.Drawing.Point(0, 257)
        Panel44.Name = "Panel44"
        Panel44.Size = New System.Drawing.Size(185, 5)
        Panel44.TabIndex = 72
        '
        'UcLeft_ckkc
        '
        UcLeft_ckkc.BackColor = System.Drawing.Color.Transparent
        UcLeft_ckkc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_ckkc.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_ckkc.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_ckkc.FlatAppearance.BorderSize = 0
        UcLeft_ckkc.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_ckkc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_ckkc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_ckkc.Image = CType(resources.GetObject("UcLeft_ckkc.Image"), System.Drawing.Image)
        UcLeft_ckkc.Location = New System.Drawing.Point(0, 213)
        UcLeft_ckkc.Name = "UcLeft_ckkc"
        UcLeft_ckkc.Size = New System.Drawing.Size(185, 44)
        UcLeft_ckkc.TabIndex = 71
        UcLeft_ckkc.UseVisualStyleBackColor = False
        '
        'Panel43
        '
        Panel43.BackColor = System.Drawing.Color.Transparent
        Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Panel43.Location = New System.Drawing.Point(0, 208)
        Panel43.Name = "Panel43"
        Panel43.Size = New System.Drawing.Size(185, 5)
        Panel43.TabIndex = 70
        '
        'UcLeft_xsyw
        '
        UcLeft_xsyw.BackColor = System.Drawing.Color.Transparent
        UcLeft_xsyw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_xsyw.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_xsyw.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_xsyw.FlatAppearance.BorderSize = 0
        UcLeft_xsyw.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_xsyw.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_xsyw.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_xsyw.Image = CType(resources.GetObject("UcLeft_xsyw.Image"), System.Drawing.Image)
        UcLeft_xsyw.Location = New System.Drawing.Point(0, 164)
        UcLeft_xsyw.Name = "UcLeft_xsyw"
        UcLeft_xsyw.Size = New System.Drawing.Size(185, 44)
        UcLeft_xsyw.TabIndex = 69
        UcLeft_xsyw.UseVisualStyleBackColor = False
        '
        'Panel42
        '
        Panel42.BackColor = System.Drawing.Color.Transparent
        Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Panel42.Location = New System.Drawing.Point(0, 159)
        Panel42.Name = "Panel42"
        Panel42.Size = New System.Drawing.Size(185, 5)
        Panel42.TabIndex = 68
        '
        'UcLeft_scgl
        '
        UcLeft_scgl.BackColor = System.Drawing.Color.Transparent
        UcLeft_scgl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_scgl.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_scgl.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_scgl.FlatAppearance.BorderSize = 0
        UcLeft_scgl.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_scgl.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_scgl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_scgl.Image = CType(resources.GetObject("UcLeft_scgl.Image"), System.Drawing.Image)
        UcLeft_scgl.Location = New System.Drawing.Point(0, 115)
        UcLeft_scgl.Name = "UcLeft_scgl"
        UcLeft_scgl.Size = New System.Drawing.Size(185, 44)
        UcLeft_scgl.TabIndex = 67
        UcLeft_scgl.UseVisualStyleBackColor = False
        '
        'Panel41
        '
        Panel41.BackColor = System.Drawing.Color.Transparent
        Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Panel41.Location = New System.Drawing.Point(0, 110)
        Panel41.Name = "Panel41"
        Panel41.Size = New System.Drawing.Size(185, 5)
        Panel41.TabIndex = 66
        '
        'UcLeft_cgyw
        '
        UcLeft_cgyw.BackColor = System.Drawing.Color.Transparent
        UcLeft_cgyw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        UcLeft_cgyw.Cursor = System.Windows.Forms.Cursors.Hand
        UcLeft_cgyw.Dock = System.Windows.Forms.DockStyle.Top
        UcLeft_cgyw.FlatAppearance.BorderSize = 0
        UcLeft_cgyw.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        UcLeft_cgyw.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        UcLeft_cgyw.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        UcLeft_cgyw.Image = CType(resources.GetObject("UcLeft_cgyw.Image"), System.Drawing.Image)
        UcLeft_cgyw.Location = New System.Drawing.Point(0, 66)
        UcLeft_cgyw.Name = "UcLeft_cgyw"
        UcLeft_cgyw.Size = New System.Drawing.Size(185, 44)
        UcLeft_cgyw.TabIndex = 65
        UcLeft_cgyw.UseVisualStyleBackColor = False
        '
        'Panel40
        '
        Panel40.BackColor = System.Drawing.Color.Transparent
        Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Panel40.Location = New System.Drawing.Point(0, 61)
        Panel40.Name = "Panel40"
        Panel40.Size = New System.Drawing.Size(185, 5)
        Panel40.TabIndex = 64
        '
        'UcLeft_base
        '
        UcLeft_base.BackColor = System.Drawing.Color.Transparent
        UcLeft_base.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    End Sub
End Class
