Partial Class Frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        '
        'Label83
        '
        Me.Label83.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label83.Location = New System.Drawing.Point(20, 50)
        Me.Label83.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(83, 12)
        Me.Label83.TabIndex = 9
        Me.Label83.Text = "未完成单据数:"
        '
        'llbxtzh_wwc
        '
        Me.llbxtzh_wwc.AutoSize = True
        Me.llbxtzh_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbxtzh_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbxtzh_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbxtzh_wwc.Name = "llbxtzh_wwc"
        Me.llbxtzh_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbxtzh_wwc.TabIndex = 10
        Me.llbxtzh_wwc.TabStop = True
        Me.llbxtzh_wwc.Text = "0"
        '
        'Panel29
        '
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 206)
        Me.Panel29.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(242, 10)
        Me.Panel29.TabIndex = 129
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label84)
        Me.GroupBox21.Controls.Add(Me.llbjq_sendmessage)
        Me.GroupBox21.Controls.Add(Me.btnnjq5)
        Me.GroupBox21.Controls.Add(Me.Label85)
        Me.GroupBox21.Controls.Add(Me.llbjq_dsh)
        Me.GroupBox21.Controls.Add(Me.Label86)
        Me.GroupBox21.Controls.Add(Me.llbjq_wwc)
        Me.GroupBox21.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox21.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox21.Location = New System.Drawing.Point(0, 113)
        Me.GroupBox21.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox21.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox21.TabIndex = 126
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "借  取"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label84.Location = New System.Drawing.Point(20, 72)
        Me.Label84.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(83, 12)
        Me.Label84.TabIndex = 11
        Me.Label84.Text = "待处理的消息:"
        '
        'llbjq_sendmessage
        '
        Me.llbjq_sendmessage.AutoSize = True
        Me.llbjq_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbjq_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbjq_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbjq_sendmessage.Name = "llbjq_sendmessage"
        Me.llbjq_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbjq_sendmessage.TabIndex = 12
        Me.llbjq_sendmessage.TabStop = True
        Me.llbjq_sendmessage.Text = "0"
        '
        'btnnjq5
        '
        Me.btnnjq5.AutoSize = True
        Me.btnnjq5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnjq5.Location = New System.Drawing.Point(151, 26)
        Me.btnnjq5.Name = "btnnjq5"
        Me.btnnjq5.Size = New System.Drawing.Size(74, 58)
        Me.btnnjq5.TabIndex = 0
        Me.btnnjq5.Text = "借  取"
        Me.btnnjq5.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label85.Location = New System.Drawing.Point(20, 26)
        Me.Label85.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(83, 12)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "待审核单据数:"
        '
        'llbjq_dsh
        '
        Me.llbjq_dsh.AutoSize = True
        Me.llbjq_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbjq_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbjq_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbjq_dsh.Name = "llbjq_dsh"
        Me.llbjq_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbjq_dsh.TabIndex = 8
        Me.llbjq_dsh.TabStop = True
        Me.llbjq_dsh.Text = "0"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label86.Location = New System.Drawing.Point(20, 50)
        Me.Label86.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(83, 12)
        Me.Label86.TabIndex = 9
        Me.Label86.Text = "未完成单据数:"
        '
        'llbjq_wwc
        '
        Me.llbjq_wwc.AutoSize = True
        Me.llbjq_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbjq_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbjq_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbjq_wwc.Name = "llbjq_wwc"
        Me.llbjq_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbjq_wwc.TabIndex = 10
        Me.llbjq_wwc.TabStop = True
        Me.llbjq_wwc.Text = "0"
        '
        'Panel30
        '
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 103)
        Me.Panel30.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(242, 10)
        Me.Panel30.TabIndex = 127
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label87)
        Me.GroupBox22.Controls.Add(Me.llbchtj_sendmessage)
        Me.GroupBox22.Controls.Add(Me.btnnchtj5)
        Me.GroupBox22.Controls.Add(Me.Label88)
        Me.GroupBox22.Controls.Add(Me.llbchtj_dsh)
        Me.GroupBox22.Controls.Add(Me.Label89)
        Me.GroupBox22.Controls.Add(Me.llbchtj_wwc)
        Me.GroupBox22.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox22.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox22.Location = New System.Drawing.Point(0, 10)
        Me.GroupBox22.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox22.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox22.TabIndex = 120
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "存货调价"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label87.Location = New System.Drawing.Point(20, 72)
        Me.Label87.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(83, 12)
        Me.Label87.TabIndex = 11
        Me.Label87.Text = "待处理的消息:"
        '
        'llbchtj_sendmessage
        '
        Me.llbchtj_sendmessage.AutoSize = True
        Me.llbchtj_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbchtj_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbchtj_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbchtj_sendmessage.Name = "llbchtj_sendmessage"
        Me.llbchtj_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbchtj_sendmessage.TabIndex = 12
        Me.llbchtj_sendmessage.TabStop = True
        Me.llbchtj_sendmessage.Text = "0"
        '
        'btnnchtj5
        '
        Me.btnnchtj5.AutoSize = True
        Me.btnnchtj5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnchtj5.Location = New System.Drawing.Point(151, 26)
        Me.btnnchtj5.Name = "btnnchtj5"
        Me.btnnchtj5.Size = New System.Drawing.Size(74, 58)
        Me.btnnchtj5.TabIndex = 0
        Me.btnnchtj5.Text = "存货调价"
        Me.btnnchtj5.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label88.Location = New System.Drawing.Point(20, 26)
        Me.Label88.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(83, 12)
        Me.Label88.TabIndex = 0
        Me.Label88.Text = "待审核单据数:"
        '
        'llbchtj_dsh
        '
        Me.llbchtj_dsh.AutoSize = True
        Me.llbchtj_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbchtj_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbchtj_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbchtj_dsh.Name = "llbchtj_dsh"
        Me.llbchtj_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbchtj_dsh.TabIndex = 8
        Me.llbchtj_dsh.TabStop = True
        Me.llbchtj_dsh.Text = "0"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label89.Location = New System.Drawing.Point(20, 50)
        Me.Label89.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(83, 12)
        Me.Label89.TabIndex = 9
        Me.Label89.Text = "未完成单据数:"
        '
        'llbchtj_wwc
        '
        Me.llbchtj_wwc.AutoSize = True
        Me.llbchtj_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbchtj_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbchtj_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbchtj_wwc.Name = "llbchtj_wwc"
        Me.llbchtj_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbchtj_wwc.TabIndex = 10
        Me.llbchtj_wwc.TabStop = True
        Me.llbchtj_wwc.Text = "0"
        '
        'Panel31
        '
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 0)
        Me.Panel31.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(242, 10)
        Me.Panel31.TabIndex = 125
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.GroupBox15)
        Me.Panel22.Controls.Add(Me.Panel23)
        Me.Panel22.Controls.Add(Me.GroupBox16)
        Me.Panel22.Controls.Add(Me.Panel24)
        Me.Panel22.Controls.Add(Me.GroupBox17)
        Me.Panel22.Controls.Add(Me.Panel25)
        Me.Panel22.Controls.Add(Me.GroupBox18)
        Me.Panel22.Controls.Add(Me.Panel26)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel22.Location = New System.Drawing.Point(484, 0)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(242, 446)
        Me.Panel22.TabIndex = 128
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label66)
        Me.GroupBox15.Controls.Add(Me.llbkczc_sendmessage)
        Me.GroupBox15.Controls.Add(Me.btnnkczc5)
        Me.GroupBox15.Controls.Add(Me.Label67)
        Me.GroupBox15.Controls.Add(Me.llbkczc_dsh)
        Me.GroupBox15.Controls.Add(Me.Label68)
        Me.GroupBox15.Controls.Add(Me.llbkczc_wwc)
        Me.GroupBox15.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(0, 319)
        Me.GroupBox15.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox15.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox15.TabIndex = 130
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "库存转仓"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label66.Location = New System.Drawing.Point(20, 72)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(83, 12)
        Me.Label66.TabIndex = 11
        Me.Label66.Text = "待处理的消息:"
        '
        'llbkczc_sendmessage
        '
        Me.llbkczc_sendmessage.AutoSize = True
        Me.llbkczc_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkczc_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbkczc_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkczc_sendmessage.Name = "llbkczc_sendmessage"
        Me.llbkczc_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbkczc_sendmessage.TabIndex = 12
        Me.llbkczc_sendmessage.TabStop = True
        Me.llbkczc_sendmessage.Text = "0"
        '
        'btnnkczc5
        '
        Me.btnnkczc5.AutoSize = True
        Me.btnnkczc5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnkczc5.Location = New System.Drawing.Point(151, 26)
        Me.btnnkczc5.Name = "btnnkczc5"
        Me.btnnkczc5.Size = New System.Drawing.Size(74, 58)
        Me.btnnkczc5.TabIndex = 0
        Me.btnnkczc5.Text = "库存转仓"
        Me.btnnkczc5.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label67.Location = New System.Drawing.Point(20, 26)
        Me.Label67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(83, 12)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "待审核单据数:"
        '
        'llbkczc_dsh
        '
        Me.llbkczc_dsh.AutoSize = True
        Me.llbkczc_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkczc_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbkczc_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkczc_dsh.Name = "llbkczc_dsh"
        Me.llbkczc_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbkczc_dsh.TabIndex = 8
        Me.llbkczc_dsh.TabStop = True
        Me.llbkczc_dsh.Text = "0"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label68.Location = New System.Drawing.Point(20, 50)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(83, 12)
        Me.Label68.TabIndex = 9
        Me.Label68.Text = "未完成单据数:"
        '
        'llbkczc_wwc
        '
        Me.llbkczc_wwc.AutoSize = True
        Me.llbkczc_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkczc_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbkczc_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkczc_wwc.Name = "llbkczc_wwc"
        Me.llbkczc_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbkczc_wwc.TabIndex = 10
        Me.llbkczc_wwc.TabStop = True
        Me.llbkczc_wwc.Text = "0"
        '
        'Panel23
        '
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 309)
        Me.Panel23.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(242, 10)
        Me.Panel23.TabIndex = 131
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label69)
        Me.GroupBox16.Controls.Add(Me.llbkcbf_sendmessage)
        Me.GroupBox16.Controls.Add(Me.btnnkcbf5)
        Me.GroupBox16.Controls.Add(Me.Label70)
        Me.GroupBox16.Controls.Add(Me.llbkcbf_dsh)
        Me.GroupBox16.Controls.Add(Me.Label71)
        Me.GroupBox16.Controls.Add(Me.llbkcbf_wwc)
        Me.GroupBox16.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox16.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox16.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox16.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox16.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox16.TabIndex = 128
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "库存报废"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label69.Location = New System.Drawing.Point(20, 72)
        Me.Label69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(83, 12)
        Me.Label69.TabIndex = 11
        Me.Label69.Text = "待处理的消息:"
        '
        'llbkcbf_sendmessage
        '
        Me.llbkcbf_sendmessage.AutoSize = True
        Me.llbkcbf_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbf_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbkcbf_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbf_sendmessage.Name = "llbkcbf_sendmessage"
        Me.llbkcbf_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbf_sendmessage.TabIndex = 12
        Me.llbkcbf_sendmessage.TabStop = True
        Me.llbkcbf_sendmessage.Text = "0"
        '
        'btnnkcbf5
        '
        Me.btnnkcbf5.AutoSize = True
        Me.btnnkcbf5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnkcbf5.Location = New System.Drawing.Point(151, 26)
        Me.btnnkcbf5.Name = "btnnkcbf5"
        Me.btnnkcbf5.Size = New System.Drawing.Size(74, 58)
        Me.btnnkcbf5.TabIndex = 0
        Me.btnnkcbf5.Text = "库存报废"
        Me.btnnkcbf5.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label70.Location = New System.Drawing.Point(20, 26)
        Me.Label70.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(83, 12)
        Me.Label70.TabIndex = 0
        Me.Label70.Text = "待审核单据数:"
        '
        'llbkcbf_dsh
        '
        Me.llbkcbf_dsh.AutoSize = True
        Me.llbkcbf_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbf_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbkcbf_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbf_dsh.Name = "llbkcbf_dsh"
        Me.llbkcbf_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbf_dsh.TabIndex = 8
        Me.llbkcbf_dsh.TabStop = True
        Me.llbkcbf_dsh.Text = "0"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label71.Location = New System.Drawing.Point(20, 50)
        Me.Label71.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(83, 12)
        Me.Label71.TabIndex = 9
        Me.Label71.Text = "未完成单据数:"
        '
        'llbkcbf_wwc
        '
        Me.llbkcbf_wwc.AutoSize = True
        Me.llbkcbf_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbf_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbkcbf_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbf_wwc.Name = "llbkcbf_wwc"
        Me.llbkcbf_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbf_wwc.TabIndex = 10
        Me.llbkcbf_wwc.TabStop = True
        Me.llbkcbf_wwc.Text = "0"
        '
        'Panel24
        '
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 206)
        Me.Panel24.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(242, 10)
        Me.Panel24.TabIndex = 129
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label72)
        Me.GroupBox17.Controls.Add(Me.llbkcbs_sendmessage)
        Me.GroupBox17.Controls.Add(Me.btnnkcbs5)
        Me.GroupBox17.Controls.Add(Me.Label73)
        Me.GroupBox17.Controls.Add(Me.llbkcbs_dsh)
        Me.GroupBox17.Controls.Add(Me.Label74)
        Me.GroupBox17.Controls.Add(Me.llbkcbs_wwc)
        Me.GroupBox17.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox17.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox17.Location = New System.Drawing.Point(0, 113)
        Me.GroupBox17.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox17.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox17.TabIndex = 126
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "库存报损"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label72.Location = New System.Drawing.Point(20, 72)
        Me.Label72.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(83, 12)
        Me.Label72.TabIndex = 11
        Me.Label72.Text = "待处理的消息:"
        '
        'llbkcbs_sendmessage
        '
        Me.llbkcbs_sendmessage.AutoSize = True
        Me.llbkcbs_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbs_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbkcbs_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbs_sendmessage.Name = "llbkcbs_sendmessage"
        Me.llbkcbs_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbs_sendmessage.TabIndex = 12
        Me.llbkcbs_sendmessage.TabStop = True
        Me.llbkcbs_sendmessage.Text = "0"
        '
        'btnnkcbs5
        '
        Me.btnnkcbs5.AutoSize = True
        Me.btnnkcbs5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnkcbs5.Location = New System.Drawing.Point(151, 26)
        Me.btnnkcbs5.Name = "btnnkcbs5"
        Me.btnnkcbs5.Size = New System.Drawing.Size(74, 58)
        Me.btnnkcbs5.TabIndex = 0
        Me.btnnkcbs5.Text = "库存报损"
        Me.btnnkcbs5.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label73.Location = New System.Drawing.Point(20, 26)
        Me.Label73.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(83, 12)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "待审核单据数:"
        '
        'llbkcbs_dsh
        '
        Me.llbkcbs_dsh.AutoSize = True
        Me.llbkcbs_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbs_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbkcbs_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbs_dsh.Name = "llbkcbs_dsh"
        Me.llbkcbs_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbs_dsh.TabIndex = 8
        Me.llbkcbs_dsh.TabStop = True
        Me.llbkcbs_dsh.Text = "0"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label74.Location = New System.Drawing.Point(20, 50)
        Me.Label74.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(83, 12)
        Me.Label74.TabIndex = 9
        Me.Label74.Text = "未完成单据数:"
        '
        'llbkcbs_wwc
        '
        Me.llbkcbs_wwc.AutoSize = True
        Me.llbkcbs_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcbs_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbkcbs_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcbs_wwc.Name = "llbkcbs_wwc"
        Me.llbkcbs_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbkcbs_wwc.TabIndex = 10
        Me.llbkcbs_wwc.TabStop = True
        Me.llbkcbs_wwc.Text = "0"
        '
        'Panel25
        '
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 103)
        Me.Panel25.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(242, 10)
        Me.Panel25.TabIndex = 127
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Label75)
        Me.GroupBox18.Controls.Add(Me.llbkcpd_sendmessage)
        Me.GroupBox18.Controls.Add(Me.btnnkcpd5)
        Me.GroupBox18.Controls.Add(Me.Label76)
        Me.GroupBox18.Controls.Add(Me.llbkcpd_dsh)
        Me.GroupBox18.Controls.Add(Me.Label77)
        Me.GroupBox18.Controls.Add(Me.llbkcpd_wwc)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox18.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox18.Location = New System.Drawing.Point(0, 10)
        Me.GroupBox18.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox18.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox18.TabIndex = 120
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "库存盘点"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label75.Location = New System.Drawing.Point(20, 72)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(83, 12)
        Me.Label75.TabIndex = 11
        Me.Label75.Text = "待处理的消息:"
        '
        'llbkcpd_sendmessage
        '
        Me.llbkcpd_sendmessage.AutoSize = True
        Me.llbkcpd_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcpd_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbkcpd_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcpd_sendmessage.Name = "llbkcpd_sendmessage"
        Me.llbkcpd_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbkcpd_sendmessage.TabIndex = 12
        Me.llbkcpd_sendmessage.TabStop = True
        Me.llbkcpd_sendmessage.Text = "0"
        '
        'btnnkcpd5
        '
        Me.btnnkcpd5.AutoSize = True
        Me.btnnkcpd5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnkcpd5.Location = New System.Drawing.Point(151, 26)
        Me.btnnkcpd5.Name = "btnnkcpd5"
        Me.btnnkcpd5.Size = New System.Drawing.Size(74, 58)
        Me.btnnkcpd5.TabIndex = 0
        Me.btnnkcpd5.Text = "库存盘点"
        Me.btnnkcpd5.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label76.Location = New System.Drawing.Point(20, 26)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(83, 12)
        Me.Label76.TabIndex = 0
        Me.Label76.Text = "待审核单据数:"
        '
        'llbkcpd_dsh
        '
        Me.llbkcpd_dsh.AutoSize = True
        Me.llbkcpd_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcpd_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbkcpd_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcpd_dsh.Name = "llbkcpd_dsh"
        Me.llbkcpd_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbkcpd_dsh.TabIndex = 8
        Me.llbkcpd_dsh.TabStop = True
        Me.llbkcpd_dsh.Text = "0"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label77.Location = New System.Drawing.Point(20, 50)
        Me.Label77.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(83, 12)
        Me.Label77.TabIndex = 9
        Me.Label77.Text = "未完成单据数:"
        '
        'llbkcpd_wwc
        '
        Me.llbkcpd_wwc.AutoSize = True
        Me.llbkcpd_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbkcpd_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbkcpd_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkcpd_wwc.Name = "llbkcpd_wwc"
        Me.llbkcpd_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbkcpd_wwc.TabIndex = 10
        Me.llbkcpd_wwc.TabStop = True
        Me.llbkcpd_wwc.Text = "0"
        '
        'Panel26
        '
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 0)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(242, 10)
        Me.Panel26.TabIndex = 125
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.GroupBox14)
        Me.Panel15.Controls.Add(Me.Panel21)
        Me.Panel15.Controls.Add(Me.GroupBox10)
        Me.Panel15.Controls.Add(Me.Panel16)
        Me.Panel15.Controls.Add(Me.GroupBox11)
        Me.Panel15.Controls.Add(Me.Panel17)
        Me.Panel15.Controls.Add(Me.GroupBox12)
        Me.Panel15.Controls.Add(Me.Panel18)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel15.Location = New System.Drawing.Point(242, 0)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(242, 446)
        Me.Panel15.TabIndex = 127
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label63)
        Me.GroupBox14.Controls.Add(Me.llbqtck_sendmessage)
        Me.GroupBox14.Controls.Add(Me.btnnqtck5)
        Me.GroupBox14.Controls.Add(Me.Label64)
        Me.GroupBox14.Controls.Add(Me.llbqtck_dsh)
        Me.GroupBox14.Controls.Add(Me.Label65)
        Me.GroupBox14.Controls.Add(Me.llbqtck_wwc)
        Me.GroupBox14.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox14.Location = New System.Drawing.Point(0, 319)
        Me.GroupBox14.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox14.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox14.TabIndex = 130
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "其它出库"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label63.Location = New System.Drawing.Point(20, 72)
        Me.Label63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(83, 12)
        Me.Label63.TabIndex = 11
        Me.Label63.Text = "待处理的消息:"
        '
        'llbqtck_sendmessage
        '
        Me.llbqtck_sendmessage.AutoSize = True
        Me.llbqtck_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtck_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbqtck_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtck_sendmessage.Name = "llbqtck_sendmessage"
        Me.llbqtck_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbqtck_sendmessage.TabIndex = 12
        Me.llbqtck_sendmessage.TabStop = True
        Me.llbqtck_sendmessage.Text = "0"
        '
        'btnnqtck5
        '
        Me.btnnqtck5.AutoSize = True
        Me.btnnqtck5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnqtck5.Location = New System.Drawing.Point(151, 26)
        Me.btnnqtck5.Name = "btnnqtck5"
        Me.btnnqtck5.Size = New System.Drawing.Size(74, 58)
        Me.btnnqtck5.TabIndex = 0
        Me.btnnqtck5.Text = "其它出库"
        Me.btnnqtck5.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label64.Location = New System.Drawing.Point(20, 26)
        Me.Label64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(83, 12)
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "待审核单据数:"
        '
        'llbqtck_dsh
        '
        Me.llbqtck_dsh.AutoSize = True
        Me.llbqtck_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtck_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbqtck_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtck_dsh.Name = "llbqtck_dsh"
        Me.llbqtck_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbqtck_dsh.TabIndex = 8
        Me.llbqtck_dsh.TabStop = True
        Me.llbqtck_dsh.Text = "0"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label65.Location = New System.Drawing.Point(20, 50)
        Me.Label65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(83, 12)
        Me.Label65.TabIndex = 9
        Me.Label65.Text = "未完成单据数:"
        '
        'llbqtck_wwc
        '
        Me.llbqtck_wwc.AutoSize = True
        Me.llbqtck_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbqtck_wwc.Location = New System.Drawing.Point(107, 46)
        Me.llbqtck_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbqtck_wwc.Name = "llbqtck_wwc"
        Me.llbqtck_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbqtck_wwc.TabIndex = 10
        Me.llbqtck_wwc.TabStop = True
        Me.llbqtck_wwc.Text = "0"
        '
        'Panel21
        '
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 309)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(242, 10)
        Me.Panel21.TabIndex = 131
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label51)
        Me.GroupBox10.Controls.Add(Me.llbwjgck_sendmessage)
        Me.GroupBox10.Controls.Add(Me.btnnwjgck5)
        Me.GroupBox10.Controls.Add(Me.Label52)
        Me.GroupBox10.Controls.Add(Me.llbwjgck_dsh)
        Me.GroupBox10.Controls.Add(Me.Label53)
        Me.GroupBox10.Controls.Add(Me.llbwjgck_wwc)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox10.Size = New System.Drawing.Size(242, 93)
        Me.GroupBox10.TabIndex = 128
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "外加工出库"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label51.Location = New System.Drawing.Point(20, 72)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(83, 12)
        Me.Label51.TabIndex = 11
        Me.Label51.Text = "待处理的消息:"
        '
        'llbwjgck_sendmessage
        '
        Me.llbwjgck_sendmessage.AutoSize = True
        Me.llbwjgck_sendmessage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgck_sendmessage.Location = New System.Drawing.Point(107, 69)
        Me.llbwjgck_sendmessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgck_sendmessage.Name = "llbwjgck_sendmessage"
        Me.llbwjgck_sendmessage.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgck_sendmessage.TabIndex = 12
        Me.llbwjgck_sendmessage.TabStop = True
        Me.llbwjgck_sendmessage.Text = "0"
        '
        'btnnwjgck5
        '
        Me.btnnwjgck5.AutoSize = True
        Me.btnnwjgck5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnwjgck5.Location = New System.Drawing.Point(151, 26)
        Me.btnnwjgck5.Name = "btnnwjgck5"
        Me.btnnwjgck5.Size = New System.Drawing.Size(80, 58)
        Me.btnnwjgck5.TabIndex = 0
        Me.btnnwjgck5.Text = "外加工出库"
        Me.btnnwjgck5.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label52.Location = New System.Drawing.Point(20, 26)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(83, 12)
        Me.Label52.TabIndex = 0
        Me.Label52.Text = "待审核单据数:"
        '
        'llbwjgck_dsh
        '
        Me.llbwjgck_dsh.AutoSize = True
        Me.llbwjgck_dsh.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgck_dsh.Location = New System.Drawing.Point(107, 23)
        Me.llbwjgck_dsh.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbwjgck_dsh.Name = "llbwjgck_dsh"
        Me.llbwjgck_dsh.Size = New System.Drawing.Size(16, 15)
        Me.llbwjgck_dsh.TabIndex = 8
        Me.llbwjgck_dsh.TabStop = True
        Me.llbwjgck_dsh.Text = "0"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label53.Location = New System.Drawing.Point(20, 50)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(83, 12)
        Me.Label53.TabIndex = 9
        Me.Label53.Text = "未完成单据数:"
        '
        'llbwjgck_wwc
        '
        Me.llbwjgck_wwc.AutoSize = True
        Me.llbwjgck_wwc.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbwjgck_wwc.Location = New System.Drawing.Point(107, 46)
    End Sub

End Class
