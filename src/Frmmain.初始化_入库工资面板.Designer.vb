Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'llbwjgck_wwc
        '
        Me.llbwjgck_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgck_wwc.Name = "llbwjgck_wwc"
        Me.llbwjgck_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgck_wwc.TabIndex = 10
        Me.llbwjgck_wwc.TabStop = True
        Me.llbwjgck_wwc.Text = "0"
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 206)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(242, 10)
        Me.Panel16.TabIndex = 129
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label54)
        Me.GroupBox11.Controls.Add(Me.llbllck_sendmessage)
        Me.GroupBox11.Controls.Add(Me.btnnllck5)
        Me.GroupBox11.Controls.Add(Me.Label55)
        Me.GroupBox11.Controls.Add(Me.llbllck_dsh)
        Me.GroupBox11.Controls.Add(Me.Label56)
        Me.GroupBox11.Controls.Add(Me.llbllck_wwc)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox11.Location = New System.Drawing.Point(0, 113)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox11.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox11.TabIndex = 126
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "领料出库"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label54.Location = New System.Drawing.Point(20, 72)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(83, 12)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "待处理的消息:"
        '
        'llbllck_sendmessage
        '
        Me.llbllck_sendmessage.AutoSize = True
        Me.llbllck_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbllck_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_sendmessage.Name = "llbllck_sendmessage"
        Me.llbllck_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_sendmessage.TabIndex = 12
        Me.llbllck_sendmessage.TabStop = True
        Me.llbllck_sendmessage.Text = "0"
        '
        'btnnllck5
        '
        Me.btnnllck5.AutoSize = True
        Me.btnnllck5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnllck5.Location = New System.Drawing.Point(151, 26)
        Me.btnnllck5.Name = "btnnllck5"
        Me.btnnllck5.Size = New System.Drawing.Size(74, 58)
        Me.btnnllck5.TabIndex = 0
        Me.btnnllck5.Text = "领料出库"
        Me.btnnllck5.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label55.Location = New System.Drawing.Point(20, 26)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(83, 12)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "待审核单据数:"
        '
        'llbllck_dsh
        '
        Me.llbllck_dsh.AutoSize = True
        Me.llbllck_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbllck_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_dsh.Name = "llbllck_dsh"
        Me.llbllck_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_dsh.TabIndex = 8
        Me.llbllck_dsh.TabStop = True
        Me.llbllck_dsh.Text = "0"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label56.Location = New System.Drawing.Point(20, 50)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(83, 12)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "未完成单据数:"
        '
        'llbllck_wwc
        '
        Me.llbllck_wwc.AutoSize = True
        Me.llbllck_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbllck_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_wwc.Name = "llbllck_wwc"
        Me.llbllck_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_wwc.TabIndex = 10
        Me.llbllck_wwc.TabStop = True
        Me.llbllck_wwc.Text = "0"
        '
        'Panel17
        '
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 103)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(242, 10)
        Me.Panel17.TabIndex = 127
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label57)
        Me.GroupBox12.Controls.Add(Me.llbxsck_sendmessage)
        Me.GroupBox12.Controls.Add(Me.btnnxsck5)
        Me.GroupBox12.Controls.Add(Me.Label58)
        Me.GroupBox12.Controls.Add(Me.llbxsck_dsh)
        Me.GroupBox12.Controls.Add(Me.Label59)
        Me.GroupBox12.Controls.Add(Me.llbxsck_wwc)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox12.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox12.Location = New System.Drawing.Point(0, 10)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox12.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox12.TabIndex = 120
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "销售出库"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label57.Location = New System.Drawing.Point(20, 72)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(83, 12)
        Me.Label57.TabIndex = 11
        Me.Label57.Text = "待处理的消息:"
        '
        'llbxsck_sendmessage
        '
        Me.llbxsck_sendmessage.AutoSize = True
        Me.llbxsck_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbxsck_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_sendmessage.Name = "llbxsck_sendmessage"
        Me.llbxsck_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_sendmessage.TabIndex = 12
        Me.llbxsck_sendmessage.TabStop = True
        Me.llbxsck_sendmessage.Text = "0"
        '
        'btnnxsck5
        '
        Me.btnnxsck5.AutoSize = True
        Me.btnnxsck5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnxsck5.Location = New System.Drawing.Point(151, 26)
        Me.btnnxsck5.Name = "btnnxsck5"
        Me.btnnxsck5.Size = New System.Drawing.Size(74, 58)
        Me.btnnxsck5.TabIndex = 0
        Me.btnnxsck5.Text = "销售出库"
        Me.btnnxsck5.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label58.Location = New System.Drawing.Point(20, 26)
        Me.Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(83, 12)
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "待审核单据数:"
        '
        'llbxsck_dsh
        '
        Me.llbxsck_dsh.AutoSize = True
        Me.llbxsck_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbxsck_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_dsh.Name = "llbxsck_dsh"
        Me.llbxsck_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_dsh.TabIndex = 8
        Me.llbxsck_dsh.TabStop = True
        Me.llbxsck_dsh.Text = "0"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label59.Location = New System.Drawing.Point(20, 50)
        Me.Label59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(83, 12)
        Me.Label59.TabIndex = 9
        Me.Label59.Text = "未完成单据数:"
        '
        'llbxsck_wwc
        '
        Me.llbxsck_wwc.AutoSize = True
        Me.llbxsck_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxsck_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbxsck_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxsck_wwc.Name = "llbxsck_wwc"
        Me.llbxsck_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbxsck_wwc.TabIndex = 10
        Me.llbxsck_wwc.TabStop = True
        Me.llbxsck_wwc.Text = "0"
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(242, 10)
        Me.Panel18.TabIndex = 125
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.GroupBox13)
        Me.Panel13.Controls.Add(Me.Panel20)
        Me.Panel13.Controls.Add(Me.GroupBox8)
        Me.Panel13.Controls.Add(Me.Panel14)
        Me.Panel13.Controls.Add(Me.GroupBox7)
        Me.Panel13.Controls.Add(Me.Panel10)
        Me.Panel13.Controls.Add(Me.GroupBox9)
        Me.Panel13.Controls.Add(Me.Panel9)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(242, 446)
        Me.Panel13.TabIndex = 126
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label60)
        Me.GroupBox13.Controls.Add(Me.llbqtrk_sendmessage)
        Me.GroupBox13.Controls.Add(Me.btnnqtrk5)
        Me.GroupBox13.Controls.Add(Me.Label61)
        Me.GroupBox13.Controls.Add(Me.llbqtrk_dsh)
        Me.GroupBox13.Controls.Add(Me.Label62)
        Me.GroupBox13.Controls.Add(Me.llbqtrk_wwc)
        Me.GroupBox13.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox13.Location = New System.Drawing.Point(0, 319)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox13.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox13.TabIndex = 130
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "其它入库"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label60.Location = New System.Drawing.Point(20, 72)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(83, 12)
        Me.Label60.TabIndex = 11
        Me.Label60.Text = "待处理的消息:"
        '
        'llbqtrk_sendmessage
        '
        Me.llbqtrk_sendmessage.AutoSize = True
        Me.llbqtrk_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtrk_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbqtrk_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtrk_sendmessage.Name = "llbqtrk_sendmessage"
        Me.llbqtrk_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbqtrk_sendmessage.TabIndex = 12
        Me.llbqtrk_sendmessage.TabStop = True
        Me.llbqtrk_sendmessage.Text = "0"
        '
        'btnnqtrk5
        '
        Me.btnnqtrk5.AutoSize = True
        Me.btnnqtrk5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnqtrk5.Location = New System.Drawing.Point(151, 26)
        Me.btnnqtrk5.Name = "btnnqtrk5"
        Me.btnnqtrk5.Size = New System.Drawing.Size(74, 58)
        Me.btnnqtrk5.TabIndex = 0
        Me.btnnqtrk5.Text = "其它入库"
        Me.btnnqtrk5.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label61.Location = New System.Drawing.Point(20, 26)
        Me.Label61.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(83, 12)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "待审核单据数:"
        '
        'llbqtrk_dsh
        '
        Me.llbqtrk_dsh.AutoSize = True
        Me.llbqtrk_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtrk_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbqtrk_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtrk_dsh.Name = "llbqtrk_dsh"
        Me.llbqtrk_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbqtrk_dsh.TabIndex = 8
        Me.llbqtrk_dsh.TabStop = True
        Me.llbqtrk_dsh.Text = "0"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label62.Location = New System.Drawing.Point(20, 50)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(83, 12)
        Me.Label62.TabIndex = 9
        Me.Label62.Text = "未完成单据数:"
        '
        'llbqtrk_wwc
        '
        Me.llbqtrk_wwc.AutoSize = True
        Me.llbqtrk_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtrk_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbqtrk_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtrk_wwc.Name = "llbqtrk_wwc"
        Me.llbqtrk_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbqtrk_wwc.TabIndex = 10
        Me.llbqtrk_wwc.TabStop = True
        Me.llbqtrk_wwc.Text = "0"
        '
        'Panel20
        '
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 309)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(242, 10)
        Me.Panel20.TabIndex = 131
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Controls.Add(Me.llbwjgrk_sendmessage)
        Me.GroupBox8.Controls.Add(Me.btnnwjgrk5)
        Me.GroupBox8.Controls.Add(Me.Label46)
        Me.GroupBox8.Controls.Add(Me.llbwjgrk_dsh)
        Me.GroupBox8.Controls.Add(Me.Label47)
        Me.GroupBox8.Controls.Add(Me.llbwjgrk_wwc)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox8.TabIndex = 128
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "外加工入库"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label45.Location = New System.Drawing.Point(20, 72)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(83, 12)
        Me.Label45.TabIndex = 11
        Me.Label45.Text = "待处理的消息:"
        '
        'llbwjgrk_sendmessage
        '
        Me.llbwjgrk_sendmessage.AutoSize = True
        Me.llbwjgrk_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgrk_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbwjgrk_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgrk_sendmessage.Name = "llbwjgrk_sendmessage"
        Me.llbwjgrk_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgrk_sendmessage.TabIndex = 12
        Me.llbwjgrk_sendmessage.TabStop = True
        Me.llbwjgrk_sendmessage.Text = "0"
        '
        'btnnwjgrk5
        '
        Me.btnnwjgrk5.AutoSize = True
        Me.btnnwjgrk5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnwjgrk5.Location = New System.Drawing.Point(151, 26)
        Me.btnnwjgrk5.Name = "btnnwjgrk5"
        Me.btnnwjgrk5.Size = New System.Drawing.Size(80, 58)
        Me.btnnwjgrk5.TabIndex = 0
        Me.btnnwjgrk5.Text = "外加工入库"
        Me.btnnwjgrk5.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label46.Location = New System.Drawing.Point(20, 26)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(83, 12)
        Me.Label46.TabIndex = 0
        Me.Label46.Text = "待审核单据数:"
        '
        'llbwjgrk_dsh
        '
        Me.llbwjgrk_dsh.AutoSize = True
        Me.llbwjgrk_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgrk_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbwjgrk_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgrk_dsh.Name = "llbwjgrk_dsh"
        Me.llbwjgrk_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgrk_dsh.TabIndex = 8
        Me.llbwjgrk_dsh.TabStop = True
        Me.llbwjgrk_dsh.Text = "0"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label47.Location = New System.Drawing.Point(20, 50)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(83, 12)
        Me.Label47.TabIndex = 9
        Me.Label47.Text = "未完成单据数:"
        '
        'llbwjgrk_wwc
        '
        Me.llbwjgrk_wwc.AutoSize = True
        Me.llbwjgrk_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgrk_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbwjgrk_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgrk_wwc.Name = "llbwjgrk_wwc"
        Me.llbwjgrk_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgrk_wwc.TabIndex = 10
        Me.llbwjgrk_wwc.TabStop = True
        Me.llbwjgrk_wwc.Text = "0"
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 206)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(242, 10)
        Me.Panel14.TabIndex = 129
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.llbscrk_sendmessage)
        Me.GroupBox7.Controls.Add(Me.btnnscrk5)
        Me.GroupBox7.Controls.Add(Me.Label42)
        Me.GroupBox7.Controls.Add(Me.llbscrk_dsh)
        Me.GroupBox7.Controls.Add(Me.Label44)
        Me.GroupBox7.Controls.Add(Me.llbscrk_wwc)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(0, 113)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox7.TabIndex = 126
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "生产入库"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 72)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "待处理的消息:"
        '
        'llbscrk_sendmessage
        '
        Me.llbscrk_sendmessage.AutoSize = True
        Me.llbscrk_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbscrk_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_sendmessage.Name = "llbscrk_sendmessage"
        Me.llbscrk_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_sendmessage.TabIndex = 12
        Me.llbscrk_sendmessage.TabStop = True
        Me.llbscrk_sendmessage.Text = "0"
        '
        'btnnscrk5
        '
        Me.btnnscrk5.AutoSize = True
        Me.btnnscrk5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnscrk5.Location = New System.Drawing.Point(151, 26)
        Me.btnnscrk5.Name = "btnnscrk5"
        Me.btnnscrk5.Size = New System.Drawing.Size(74, 58)
        Me.btnnscrk5.TabIndex = 0
        Me.btnnscrk5.Text = "生产入库"
        Me.btnnscrk5.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label42.Location = New System.Drawing.Point(20, 26)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(83, 12)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "待审核单据数:"
        '
        'llbscrk_dsh
        '
        Me.llbscrk_dsh.AutoSize = True
        Me.llbscrk_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbscrk_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_dsh.Name = "llbscrk_dsh"
        Me.llbscrk_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_dsh.TabIndex = 8
        Me.llbscrk_dsh.TabStop = True
        Me.llbscrk_dsh.Text = "0"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label44.Location = New System.Drawing.Point(20, 50)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 12)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "未完成单据数:"
        '
        'llbscrk_wwc
        '
        Me.llbscrk_wwc.AutoSize = True
        Me.llbscrk_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbscrk_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_wwc.Name = "llbscrk_wwc"
        Me.llbscrk_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_wwc.TabIndex = 10
        Me.llbscrk_wwc.TabStop = True
        Me.llbscrk_wwc.Text = "0"
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 103)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(242, 10)
        Me.Panel10.TabIndex = 127
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label48)
        Me.GroupBox9.Controls.Add(Me.llbcgrk_sendmessage)
        Me.GroupBox9.Controls.Add(Me.btnncgrk5)
        Me.GroupBox9.Controls.Add(Me.Label49)
        Me.GroupBox9.Controls.Add(Me.llbcgrk_dsh)
        Me.GroupBox9.Controls.Add(Me.Label50)
        Me.GroupBox9.Controls.Add(Me.llbcgrk_wwc)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(0, 10)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox9.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox9.TabIndex = 120
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "采购入库"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label48.Location = New System.Drawing.Point(20, 72)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(83, 12)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "待处理的消息:"
        '
        'llbcgrk_sendmessage
        '
        Me.llbcgrk_sendmessage.AutoSize = True
        Me.llbcgrk_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbcgrk_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_sendmessage.Name = "llbcgrk_sendmessage"
        Me.llbcgrk_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_sendmessage.TabIndex = 12
        Me.llbcgrk_sendmessage.TabStop = True
        Me.llbcgrk_sendmessage.Text = "0"
        '
        'btnncgrk5
        '
        Me.btnncgrk5.AutoSize = True
        Me.btnncgrk5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnncgrk5.Location = New System.Drawing.Point(151, 26)
        Me.btnncgrk5.Name = "btnncgrk5"
        Me.btnncgrk5.Size = New System.Drawing.Size(74, 58)
        Me.btnncgrk5.TabIndex = 0
        Me.btnncgrk5.Text = "采购入库"
        Me.btnncgrk5.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label49.Location = New System.Drawing.Point(20, 26)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(83, 12)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "待审核单据数:"
        '
        'llbcgrk_dsh
        '
        Me.llbcgrk_dsh.AutoSize = True
        Me.llbcgrk_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbcgrk_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_dsh.Name = "llbcgrk_dsh"
        Me.llbcgrk_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_dsh.TabIndex = 8
        Me.llbcgrk_dsh.TabStop = True
        Me.llbcgrk_dsh.Text = "0"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label50.Location = New System.Drawing.Point(20, 50)
        Me.Label50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(83, 12)
        Me.Label50.TabIndex = 9
        Me.Label50.Text = "未完成单据数:"
        '
        'llbcgrk_wwc
        '
        Me.llbcgrk_wwc.AutoSize = True
        Me.llbcgrk_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbcgrk_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbcgrk_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgrk_wwc.Name = "llbcgrk_wwc"
        Me.llbcgrk_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbcgrk_wwc.TabIndex = 10
        Me.llbcgrk_wwc.TabStop = True
        Me.llbcgrk_wwc.Text = "0"
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(242, 10)
        Me.Panel9.TabIndex = 125
        '
        'Panbtn_ygjj
        '
        Me.Panbtn_ygjj.BackColor = System.Drawing.Color.Transparent
        Me.Panbtn_ygjj.Controls.Add(Me.lkbbb6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbygxx6)
        Me.Panbtn_ygjj.Controls.Add(Me.Label16)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbgxdjb6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbbjsxm6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbjsgzxm6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbzjgzxm6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbckjjgz6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbckgzd6)
        Me.Panbtn_ygjj.Controls.Add(Me.lkbyggztj6)
        Me.Panbtn_ygjj.Controls.Add(Me.Label14)
        Me.Panbtn_ygjj.Controls.Add(Me.Label15)
        Me.Panbtn_ygjj.Controls.Add(Me.btngzd6)
        Me.Panbtn_ygjj.Controls.Add(Me.btnjjgz6)
        Me.Panbtn_ygjj.Location = New System.Drawing.Point(281, 134)
        Me.Panbtn_ygjj.Margin = New System.Windows.Forms.Padding(2)
        Me.Panbtn_ygjj.Name = "Panbtn_ygjj"
        Me.Panbtn_ygjj.Size = New System.Drawing.Size(641, 598)
        Me.Panbtn_ygjj.TabIndex = 54
        Me.Panbtn_ygjj.Visible = False
        '
        'lkbbb6
        '
        Me.lkbbb6.AutoSize = True
        Me.lkbbb6.Location = New System.Drawing.Point(203, 324)
        Me.lkbbb6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbbb6.Name = "lkbbb6"
        Me.lkbbb6.Size = New System.Drawing.Size(65, 12)
        Me.lkbbb6.TabIndex = 52
        Me.lkbbb6.TabStop = True
        Me.lkbbb6.Text = "所有报表▼"
        '
        'lkbygxx6
        '
        Me.lkbygxx6.AutoSize = True
        Me.lkbygxx6.Location = New System.Drawing.Point(203, 238)
        Me.lkbygxx6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbygxx6.Name = "lkbygxx6"
        Me.lkbygxx6.Size = New System.Drawing.Size(77, 12)
        Me.lkbygxx6.TabIndex = 51
        Me.lkbygxx6.TabStop = True
        Me.lkbygxx6.Text = "定义员工信息"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.Location = New System.Drawing.Point(41, 285)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 14)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "报表"
        '
        'lkbgxdjb6
        '
        Me.lkbgxdjb6.AutoSize = True
        Me.lkbgxdjb6.Location = New System.Drawing.Point(76, 238)
        Me.lkbgxdjb6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgxdjb6.Name = "lkbgxdjb6"
        Me.lkbgxdjb6.Size = New System.Drawing.Size(113, 12)
        Me.lkbgxdjb6.TabIndex = 49
        Me.lkbgxdjb6.TabStop = True
        Me.lkbgxdjb6.Text = "定义产品工序单价表"
        '
        'lkbbjsxm6
        '
        Me.lkbbjsxm6.AutoSize = True
        Me.lkbbjsxm6.Location = New System.Drawing.Point(329, 197)
        Me.lkbbjsxm6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbbjsxm6.Name = "lkbbjsxm6"
        Me.lkbbjsxm6.Size = New System.Drawing.Size(113, 12)
        Me.lkbbjsxm6.TabIndex = 48
        Me.lkbbjsxm6.TabStop = True
        Me.lkbbjsxm6.Text = "只录入不计算的项目"
        '
        'lkbjsgzxm6
        '
        Me.lkbjsgzxm6.AutoSize = True
        Me.lkbjsgzxm6.Location = New System.Drawing.Point(203, 197)
        Me.lkbjsgzxm6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbjsgzxm6.Name = "lkbjsgzxm6"
        Me.lkbjsgzxm6.Size = New System.Drawing.Size(89, 12)
        Me.lkbjsgzxm6.TabIndex = 47
        Me.lkbjsgzxm6.TabStop = True
        Me.lkbjsgzxm6.Text = "减少工资的项目"
        '
        'lkbzjgzxm6
        '
        Me.lkbzjgzxm6.AutoSize = True
        Me.lkbzjgzxm6.Location = New System.Drawing.Point(76, 197)
        Me.lkbzjgzxm6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbzjgzxm6.Name = "lkbzjgzxm6"
        Me.lkbzjgzxm6.Size = New System.Drawing.Size(89, 12)
        Me.lkbzjgzxm6.TabIndex = 46
        Me.lkbzjgzxm6.TabStop = True
        Me.lkbzjgzxm6.Text = "增加工资的项目"
        '
        'lkbckjjgz6
        '
        Me.lkbckjjgz6.AutoSize = True
        Me.lkbckjjgz6.Location = New System.Drawing.Point(223, 91)
        Me.lkbckjjgz6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckjjgz6.Name = "lkbckjjgz6"
        Me.lkbckjjgz6.Size = New System.Drawing.Size(77, 12)
        Me.lkbckjjgz6.TabIndex = 44
        Me.lkbckjjgz6.TabStop = True
        Me.lkbckjjgz6.Text = "查询计件工资"
        '
        'lkbckgzd6
        '
        Me.lkbckgzd6.AutoSize = True
        Me.lkbckgzd6.Location = New System.Drawing.Point(505, 91)
        Me.lkbckgzd6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckgzd6.Name = "lkbckgzd6"
        Me.lkbckgzd6.Size = New System.Drawing.Size(89, 12)
        Me.lkbckgzd6.TabIndex = 43
        Me.lkbckgzd6.TabStop = True
        Me.lkbckgzd6.Text = "查询基本工资单"
        '
        'lkbyggztj6
        '
        Me.lkbyggztj6.AutoSize = True
        Me.lkbyggztj6.Location = New System.Drawing.Point(76, 324)
        Me.lkbyggztj6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbyggztj6.Name = "lkbyggztj6"
        Me.lkbyggztj6.Size = New System.Drawing.Size(77, 12)
        Me.lkbyggztj6.TabIndex = 40
        Me.lkbyggztj6.TabStop = True
        Me.lkbyggztj6.Text = "员工工资统计"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.Location = New System.Drawing.Point(41, 30)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 14)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "录入工资"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.Location = New System.Drawing.Point(41, 154)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(119, 14)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "定义工资结算项目"
        '
        'btngzd6
        '
        Me.btngzd6.AutoSize = True
        Me.btngzd6.BackColor = System.Drawing.Color.Gainsboro
        Me.btngzd6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btngzd6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btngzd6.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        Me.btngzd6.FlatAppearance.BorderSize = 0
        Me.btngzd6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btngzd6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        Me.btngzd6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btngzd6.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btngzd6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btngzd6.Location = New System.Drawing.Point(344, 57)
        Me.btngzd6.Margin = New System.Windows.Forms.Padding(0)
        Me.btngzd6.Name = "btngzd6"
        Me.btngzd6.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        Me.btngzd6.Size = New System.Drawing.Size(152, 57)
        Me.btngzd6.TabIndex = 37
        Me.btngzd6.Text = "录入基本工资"
        Me.btngzd6.UseVisualStyleBackColor = False
        '
        'btnjjgz6
        '
        Me.btnjjgz6.AutoSize = True
        Me.btnjjgz6.BackColor = System.Drawing.Color.Gainsboro
        Me.btnjjgz6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnjjgz6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnjjgz6.FlatAppearance.BorderColor = System.Drawing.Color.DarkCyan
        Me.btnjjgz6.FlatAppearance.BorderSize = 0
        Me.btnjjgz6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnjjgz6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        Me.btnjjgz6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnjjgz6.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnjjgz6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnjjgz6.Location = New System.Drawing.Point(79, 57)
        Me.btnjjgz6.Margin = New System.Windows.Forms.Padding(0)
        Me.btnjjgz6.Name = "btnjjgz6"
        Me.btnjjgz6.Padding = New System.Windows.Forms.Padding(10, 0, 6, 0)
        Me.btnjjgz6.Size = New System.Drawing.Size(136, 57)
        Me.btnjjgz6.TabIndex = 36
        Me.btnjjgz6.Text = "录入计件工资"
        Me.btnjjgz6.UseVisualStyleBackColor = False
        '
        'Panbtn_cwjs
        '
        Me.Panbtn_cwjs.BackColor = System.Drawing.Color.Transparent
        Me.Panbtn_cwjs.Controls.Add(Me.lkbgsszmxb)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbxjyhszmx)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbxjyhszb)
        Me.Panbtn_cwjs.Controls.Add(Me.btngysjs8)
        Me.Panbtn_cwjs.Controls.Add(Me.btnkhjs8)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbgysyfzb7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbgyswlmx7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbkhwlmx7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbckskd7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbckfkd7)
        Me.Panbtn_cwjs.Controls.Add(Me.btngysjs7)
        Me.Panbtn_cwjs.Controls.Add(Me.btnkhjs7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbgysxx7)
        Me.Panbtn_cwjs.Controls.Add(Me.Label12)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbkhxx7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbjsfs7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbfylb7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbsrlb7)
        Me.Panbtn_cwjs.Controls.Add(Me.lkbkhyszb7)
        Me.Panbtn_cwjs.Controls.Add(Me.Label13)
        Me.Panbtn_cwjs.Controls.Add(Me.Label17)
        Me.Panbtn_cwjs.Controls.Add(Me.btnfyzc7)
        Me.Panbtn_cwjs.Controls.Add(Me.btnqtsr7)
        Me.Panbtn_cwjs.Location = New System.Drawing.Point(300, 125)
        Me.Panbtn_cwjs.Margin = New System.Windows.Forms.Padding(2)
        Me.Panbtn_cwjs.Name = "Panbtn_cwjs"
        Me.Panbtn_cwjs.Size = New System.Drawing.Size(778, 598)
        Me.Panbtn_cwjs.TabIndex = 55
        Me.Panbtn_cwjs.Visible = False
        '
        'lkbgsszmxb
        '
        Me.lkbgsszmxb.AutoSize = True
        Me.lkbgsszmxb.Location = New System.Drawing.Point(567, 374)
        Me.lkbgsszmxb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)

    End Sub

End Class
