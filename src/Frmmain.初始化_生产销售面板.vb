Partial Public Class Frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'llbcgxj_wwc
        '
        Me.llbcgxj_wwc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbcgxj_wwc.Name = "llbcgxj_wwc"
        Me.llbcgxj_wwc.Size = New System.Drawing.Size(16, 15)
        Me.llbcgxj_wwc.TabIndex = 10
        Me.llbcgxj_wwc.TabStop = True
        Me.llbcgxj_wwc.Text = "0"
        '
        'Panbtn_scgl
        '
        Me.Panbtn_scgl.BackColor = System.Drawing.Color.Transparent
        Me.Panbtn_scgl.Controls.Add(Me.lkbcjzxwlgl3)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox28)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox27)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox26)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox25)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox24)
        Me.Panbtn_scgl.Controls.Add(Me.GroupBox23)
        Me.Panbtn_scgl.Controls.Add(Me.lkbglscgx3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbgxwlslzj3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbgxwlxtzh3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbgxwlsh3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbgxwllz3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbscgl3)
        Me.Panbtn_scgl.Controls.Add(Me.lkbckclxql3)
        Me.Panbtn_scgl.Controls.Add(Me.Label9)
        Me.Panbtn_scgl.Controls.Add(Me.Label8)
        Me.Panbtn_scgl.Controls.Add(Me.Label7)
        Me.Panbtn_scgl.Location = New System.Drawing.Point(234, 168)
        Me.Panbtn_scgl.Margin = New System.Windows.Forms.Padding(2)
        Me.Panbtn_scgl.Name = "Panbtn_scgl"
        Me.Panbtn_scgl.Size = New System.Drawing.Size(1125, 598)
        Me.Panbtn_scgl.TabIndex = 51
        Me.Panbtn_scgl.Visible = False
        '
        'lkbcjzxwlgl3
        '
        Me.lkbcjzxwlgl3.AutoSize = True
        Me.lkbcjzxwlgl3.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lkbcjzxwlgl3.Location = New System.Drawing.Point(353, 320)
        Me.lkbcjzxwlgl3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcjzxwlgl3.Name = "lkbcjzxwlgl3"
        Me.lkbcjzxwlgl3.Size = New System.Drawing.Size(187, 14)
        Me.lkbcjzxwlgl3.TabIndex = 129
        Me.lkbcjzxwlgl3.TabStop = True
        Me.lkbcjzxwlgl3.Text = "车间工序的在线物料管理▼"
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.Label102)
        Me.GroupBox28.Controls.Add(Me.llbsclc_sendmessage3)
        Me.GroupBox28.Controls.Add(Me.btnnsclc3)
        Me.GroupBox28.Controls.Add(Me.Label103)
        Me.GroupBox28.Controls.Add(Me.llbsclc_dsh3)
        Me.GroupBox28.Controls.Add(Me.Label104)
        Me.GroupBox28.Controls.Add(Me.llbsclc_wwc3)
        Me.GroupBox28.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox28.Location = New System.Drawing.Point(78, 202)
        Me.GroupBox28.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox28.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox28.TabIndex = 127
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "产品生产流程管理"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label102.Location = New System.Drawing.Point(20, 72)
        Me.Label102.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(83, 12)
        Me.Label102.TabIndex = 11
        Me.Label102.Text = "待处理的消息:"
        '
        'llbsclc_sendmessage3
        '
        Me.llbsclc_sendmessage3.AutoSize = True
        Me.llbsclc_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbsclc_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbsclc_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbsclc_sendmessage3.Name = "llbsclc_sendmessage3"
        Me.llbsclc_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbsclc_sendmessage3.TabIndex = 12
        Me.llbsclc_sendmessage3.TabStop = True
        Me.llbsclc_sendmessage3.Text = "0"
        '
        'btnnsclc3
        '
        Me.btnnsclc3.AutoSize = True
        Me.btnnsclc3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnsclc3.Location = New System.Drawing.Point(143, 26)
        Me.btnnsclc3.Name = "btnnsclc3"
        Me.btnnsclc3.Size = New System.Drawing.Size(74, 58)
        Me.btnnsclc3.TabIndex = 0
        Me.btnnsclc3.Text = "生产流程"
        Me.btnnsclc3.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label103.Location = New System.Drawing.Point(20, 26)
        Me.Label103.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(83, 12)
        Me.Label103.TabIndex = 0
        Me.Label103.Text = "待审核单据数:"
        '
        'llbsclc_dsh3
        '
        Me.llbsclc_dsh3.AutoSize = True
        Me.llbsclc_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbsclc_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbsclc_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbsclc_dsh3.Name = "llbsclc_dsh3"
        Me.llbsclc_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbsclc_dsh3.TabIndex = 8
        Me.llbsclc_dsh3.TabStop = True
        Me.llbsclc_dsh3.Text = "0"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label104.Location = New System.Drawing.Point(20, 50)
        Me.Label104.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(83, 12)
        Me.Label104.TabIndex = 9
        Me.Label104.Text = "未完成单据数:"
        '
        'llbsclc_wwc3
        '
        Me.llbsclc_wwc3.AutoSize = True
        Me.llbsclc_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbsclc_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbsclc_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbsclc_wwc3.Name = "llbsclc_wwc3"
        Me.llbsclc_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbsclc_wwc3.TabIndex = 10
        Me.llbsclc_wwc3.TabStop = True
        Me.llbsclc_wwc3.Text = "0"
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.Label99)
        Me.GroupBox27.Controls.Add(Me.llbscrk2_sendmessage3)
        Me.GroupBox27.Controls.Add(Me.btnnscrk3_2)
        Me.GroupBox27.Controls.Add(Me.Label100)
        Me.GroupBox27.Controls.Add(Me.llbscrk2_dsh3)
        Me.GroupBox27.Controls.Add(Me.Label101)
        Me.GroupBox27.Controls.Add(Me.llbscrk2_wwc3)
        Me.GroupBox27.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox27.Location = New System.Drawing.Point(574, 350)
        Me.GroupBox27.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox27.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox27.TabIndex = 126
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "从工序入库到仓库"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label99.Location = New System.Drawing.Point(20, 72)
        Me.Label99.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(83, 12)
        Me.Label99.TabIndex = 11
        Me.Label99.Text = "待处理的消息:"
        '
        'llbscrk2_sendmessage3
        '
        Me.llbscrk2_sendmessage3.AutoSize = True
        Me.llbscrk2_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk2_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbscrk2_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk2_sendmessage3.Name = "llbscrk2_sendmessage3"
        Me.llbscrk2_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk2_sendmessage3.TabIndex = 12
        Me.llbscrk2_sendmessage3.TabStop = True
        Me.llbscrk2_sendmessage3.Text = "0"
        '
        'btnnscrk3_2
        '
        Me.btnnscrk3_2.AutoSize = True
        Me.btnnscrk3_2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnscrk3_2.Location = New System.Drawing.Point(143, 26)
        Me.btnnscrk3_2.Name = "btnnscrk3_2"
        Me.btnnscrk3_2.Size = New System.Drawing.Size(74, 58)
        Me.btnnscrk3_2.TabIndex = 0
        Me.btnnscrk3_2.Text = "生产入库"
        Me.btnnscrk3_2.UseVisualStyleBackColor = True
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label100.Location = New System.Drawing.Point(20, 26)
        Me.Label100.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(83, 12)
        Me.Label100.TabIndex = 0
        Me.Label100.Text = "待审核单据数:"
        '
        'llbscrk2_dsh3
        '
        Me.llbscrk2_dsh3.AutoSize = True
        Me.llbscrk2_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk2_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbscrk2_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk2_dsh3.Name = "llbscrk2_dsh3"
        Me.llbscrk2_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk2_dsh3.TabIndex = 8
        Me.llbscrk2_dsh3.TabStop = True
        Me.llbscrk2_dsh3.Text = "0"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label101.Location = New System.Drawing.Point(20, 50)
        Me.Label101.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(83, 12)
        Me.Label101.TabIndex = 9
        Me.Label101.Text = "未完成单据数:"
        '
        'llbscrk2_wwc3
        '
        Me.llbscrk2_wwc3.AutoSize = True
        Me.llbscrk2_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk2_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbscrk2_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk2_wwc3.Name = "llbscrk2_wwc3"
        Me.llbscrk2_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk2_wwc3.TabIndex = 10
        Me.llbscrk2_wwc3.TabStop = True
        Me.llbscrk2_wwc3.Text = "0"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label90)
        Me.GroupBox26.Controls.Add(Me.llbllck2_sendmessage3)
        Me.GroupBox26.Controls.Add(Me.btnnllck3_2)
        Me.GroupBox26.Controls.Add(Me.Label97)
        Me.GroupBox26.Controls.Add(Me.llbllck2_dsh3)
        Me.GroupBox26.Controls.Add(Me.Label98)
        Me.GroupBox26.Controls.Add(Me.llbllck2_wwc3)
        Me.GroupBox26.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox26.Location = New System.Drawing.Point(78, 350)
        Me.GroupBox26.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox26.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox26.TabIndex = 125
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "从仓库领料到工序"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label90.Location = New System.Drawing.Point(20, 72)
        Me.Label90.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(83, 12)
        Me.Label90.TabIndex = 11
        Me.Label90.Text = "待处理的消息:"
        '
        'llbllck2_sendmessage3
        '
        Me.llbllck2_sendmessage3.AutoSize = True
        Me.llbllck2_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck2_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbllck2_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck2_sendmessage3.Name = "llbllck2_sendmessage3"
        Me.llbllck2_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck2_sendmessage3.TabIndex = 12
        Me.llbllck2_sendmessage3.TabStop = True
        Me.llbllck2_sendmessage3.Text = "0"
        '
        'btnnllck3_2
        '
        Me.btnnllck3_2.AutoSize = True
        Me.btnnllck3_2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnllck3_2.Location = New System.Drawing.Point(143, 26)
        Me.btnnllck3_2.Name = "btnnllck3_2"
        Me.btnnllck3_2.Size = New System.Drawing.Size(74, 58)
        Me.btnnllck3_2.TabIndex = 0
        Me.btnnllck3_2.Text = "领料出库"
        Me.btnnllck3_2.UseVisualStyleBackColor = True
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label97.Location = New System.Drawing.Point(20, 26)
        Me.Label97.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(83, 12)
        Me.Label97.TabIndex = 0
        Me.Label97.Text = "待审核单据数:"
        '
        'llbllck2_dsh3
        '
        Me.llbllck2_dsh3.AutoSize = True
        Me.llbllck2_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck2_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbllck2_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck2_dsh3.Name = "llbllck2_dsh3"
        Me.llbllck2_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck2_dsh3.TabIndex = 8
        Me.llbllck2_dsh3.TabStop = True
        Me.llbllck2_dsh3.Text = "0"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label98.Location = New System.Drawing.Point(20, 50)
        Me.Label98.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(83, 12)
        Me.Label98.TabIndex = 9
        Me.Label98.Text = "未完成单据数:"
        '
        'llbllck2_wwc3
        '
        Me.llbllck2_wwc3.AutoSize = True
        Me.llbllck2_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck2_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbllck2_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck2_wwc3.Name = "llbllck2_wwc3"
        Me.llbllck2_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck2_wwc3.TabIndex = 10
        Me.llbllck2_wwc3.TabStop = True
        Me.llbllck2_wwc3.Text = "0"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Label94)
        Me.GroupBox25.Controls.Add(Me.llbscrk_sendmessage3)
        Me.GroupBox25.Controls.Add(Me.btnnscrk3)
        Me.GroupBox25.Controls.Add(Me.Label95)
        Me.GroupBox25.Controls.Add(Me.llbscrk_dsh3)
        Me.GroupBox25.Controls.Add(Me.Label96)
        Me.GroupBox25.Controls.Add(Me.llbscrk_wwc3)
        Me.GroupBox25.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox25.Location = New System.Drawing.Point(753, 60)
        Me.GroupBox25.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox25.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox25.TabIndex = 124
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "成品生产入库"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label94.Location = New System.Drawing.Point(20, 72)
        Me.Label94.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(83, 12)
        Me.Label94.TabIndex = 11
        Me.Label94.Text = "待处理的消息:"
        '
        'llbscrk_sendmessage3
        '
        Me.llbscrk_sendmessage3.AutoSize = True
        Me.llbscrk_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbscrk_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_sendmessage3.Name = "llbscrk_sendmessage3"
        Me.llbscrk_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_sendmessage3.TabIndex = 12
        Me.llbscrk_sendmessage3.TabStop = True
        Me.llbscrk_sendmessage3.Text = "0"
        '
        'btnnscrk3
        '
        Me.btnnscrk3.AutoSize = True
        Me.btnnscrk3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnscrk3.Location = New System.Drawing.Point(143, 26)
        Me.btnnscrk3.Name = "btnnscrk3"
        Me.btnnscrk3.Size = New System.Drawing.Size(74, 58)
        Me.btnnscrk3.TabIndex = 0
        Me.btnnscrk3.Text = "生产入库"
        Me.btnnscrk3.UseVisualStyleBackColor = True
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label95.Location = New System.Drawing.Point(20, 26)
        Me.Label95.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(83, 12)
        Me.Label95.TabIndex = 0
        Me.Label95.Text = "待审核单据数:"
        '
        'llbscrk_dsh3
        '
        Me.llbscrk_dsh3.AutoSize = True
        Me.llbscrk_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbscrk_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_dsh3.Name = "llbscrk_dsh3"
        Me.llbscrk_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_dsh3.TabIndex = 8
        Me.llbscrk_dsh3.TabStop = True
        Me.llbscrk_dsh3.Text = "0"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label96.Location = New System.Drawing.Point(20, 50)
        Me.Label96.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(83, 12)
        Me.Label96.TabIndex = 9
        Me.Label96.Text = "未完成单据数:"
        '
        'llbscrk_wwc3
        '
        Me.llbscrk_wwc3.AutoSize = True
        Me.llbscrk_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrk_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbscrk_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrk_wwc3.Name = "llbscrk_wwc3"
        Me.llbscrk_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrk_wwc3.TabIndex = 10
        Me.llbscrk_wwc3.TabStop = True
        Me.llbscrk_wwc3.Text = "0"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label91)
        Me.GroupBox24.Controls.Add(Me.llbllck_sendmessage3)
        Me.GroupBox24.Controls.Add(Me.btnnllck3)
        Me.GroupBox24.Controls.Add(Me.Label92)
        Me.GroupBox24.Controls.Add(Me.llbllck_dsh3)
        Me.GroupBox24.Controls.Add(Me.Label93)
        Me.GroupBox24.Controls.Add(Me.llbllck_wwc3)
        Me.GroupBox24.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox24.Location = New System.Drawing.Point(416, 60)
        Me.GroupBox24.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox24.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox24.TabIndex = 123
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "材料领料出库"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label91.Location = New System.Drawing.Point(20, 72)
        Me.Label91.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(83, 12)
        Me.Label91.TabIndex = 11
        Me.Label91.Text = "待处理的消息:"
        '
        'llbllck_sendmessage3
        '
        Me.llbllck_sendmessage3.AutoSize = True
        Me.llbllck_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbllck_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_sendmessage3.Name = "llbllck_sendmessage3"
        Me.llbllck_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_sendmessage3.TabIndex = 12
        Me.llbllck_sendmessage3.TabStop = True
        Me.llbllck_sendmessage3.Text = "0"
        '
        'btnnllck3
        '
        Me.btnnllck3.AutoSize = True
        Me.btnnllck3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnllck3.Location = New System.Drawing.Point(143, 26)
        Me.btnnllck3.Name = "btnnllck3"
        Me.btnnllck3.Size = New System.Drawing.Size(74, 58)
        Me.btnnllck3.TabIndex = 0
        Me.btnnllck3.Text = "领料出库"
        Me.btnnllck3.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label92.Location = New System.Drawing.Point(20, 26)
        Me.Label92.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(83, 12)
        Me.Label92.TabIndex = 0
        Me.Label92.Text = "待审核单据数:"
        '
        'llbllck_dsh3
        '
        Me.llbllck_dsh3.AutoSize = True
        Me.llbllck_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbllck_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_dsh3.Name = "llbllck_dsh3"
        Me.llbllck_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_dsh3.TabIndex = 8
        Me.llbllck_dsh3.TabStop = True
        Me.llbllck_dsh3.Text = "0"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label93.Location = New System.Drawing.Point(20, 50)
        Me.Label93.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(83, 12)
        Me.Label93.TabIndex = 9
        Me.Label93.Text = "未完成单据数:"
        '
        'llbllck_wwc3
        '
        Me.llbllck_wwc3.AutoSize = True
        Me.llbllck_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbllck_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbllck_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbllck_wwc3.Name = "llbllck_wwc3"
        Me.llbllck_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbllck_wwc3.TabIndex = 10
        Me.llbllck_wwc3.TabStop = True
        Me.llbllck_wwc3.Text = "0"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label78)
        Me.GroupBox23.Controls.Add(Me.llbscrwd_sendmessage3)
        Me.GroupBox23.Controls.Add(Me.btnnscrw3)
        Me.GroupBox23.Controls.Add(Me.Label79)
        Me.GroupBox23.Controls.Add(Me.llbscrwd_dsh3)
        Me.GroupBox23.Controls.Add(Me.Label80)
        Me.GroupBox23.Controls.Add(Me.llbscrwd_wwc3)
        Me.GroupBox23.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox23.Location = New System.Drawing.Point(78, 58)
        Me.GroupBox23.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox23.Size = New System.Drawing.Size(227, 93)
        Me.GroupBox23.TabIndex = 121
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "生产任务"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label78.Location = New System.Drawing.Point(20, 72)
        Me.Label78.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(83, 12)
        Me.Label78.TabIndex = 11
        Me.Label78.Text = "待处理的消息:"
        '
        'llbscrwd_sendmessage3
        '
        Me.llbscrwd_sendmessage3.AutoSize = True
        Me.llbscrwd_sendmessage3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrwd_sendmessage3.Location = New System.Drawing.Point(107, 69)
        Me.llbscrwd_sendmessage3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrwd_sendmessage3.Name = "llbscrwd_sendmessage3"
        Me.llbscrwd_sendmessage3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrwd_sendmessage3.TabIndex = 12
        Me.llbscrwd_sendmessage3.TabStop = True
        Me.llbscrwd_sendmessage3.Text = "0"
        '
        'btnnscrw3
        '
        Me.btnnscrw3.AutoSize = True
        Me.btnnscrw3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnnscrw3.Location = New System.Drawing.Point(143, 26)
        Me.btnnscrw3.Name = "btnnscrw3"
        Me.btnnscrw3.Size = New System.Drawing.Size(74, 58)
        Me.btnnscrw3.TabIndex = 0
        Me.btnnscrw3.Text = "生产任务"
        Me.btnnscrw3.UseVisualStyleBackColor = True
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label79.Location = New System.Drawing.Point(20, 26)
        Me.Label79.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(83, 12)
        Me.Label79.TabIndex = 0
        Me.Label79.Text = "待审核单据数:"
        '
        'llbscrwd_dsh3
        '
        Me.llbscrwd_dsh3.AutoSize = True
        Me.llbscrwd_dsh3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrwd_dsh3.Location = New System.Drawing.Point(107, 23)
        Me.llbscrwd_dsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrwd_dsh3.Name = "llbscrwd_dsh3"
        Me.llbscrwd_dsh3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrwd_dsh3.TabIndex = 8
        Me.llbscrwd_dsh3.TabStop = True
        Me.llbscrwd_dsh3.Text = "0"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label80.Location = New System.Drawing.Point(20, 50)
        Me.Label80.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(83, 12)
        Me.Label80.TabIndex = 9
        Me.Label80.Text = "未完成单据数:"
        '
        'llbscrwd_wwc3
        '
        Me.llbscrwd_wwc3.AutoSize = True
        Me.llbscrwd_wwc3.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.llbscrwd_wwc3.Location = New System.Drawing.Point(107, 46)
        Me.llbscrwd_wwc3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbscrwd_wwc3.Name = "llbscrwd_wwc3"
        Me.llbscrwd_wwc3.Size = New System.Drawing.Size(16, 15)
        Me.llbscrwd_wwc3.TabIndex = 10
        Me.llbscrwd_wwc3.TabStop = True
        Me.llbscrwd_wwc3.Text = "0"
        '
        'lkbglscgx3
        '
        Me.lkbglscgx3.AutoSize = True
        Me.lkbglscgx3.Location = New System.Drawing.Point(354, 347)
        Me.lkbglscgx3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbglscgx3.Name = "lkbglscgx3"
        Me.lkbglscgx3.Size = New System.Drawing.Size(77, 12)
        Me.lkbglscgx3.TabIndex = 42
        Me.lkbglscgx3.TabStop = True
        Me.lkbglscgx3.Text = "管理生产工序"
        '
        'lkbgxwlslzj3
        '
        Me.lkbgxwlslzj3.AutoSize = True
        Me.lkbgxwlslzj3.Location = New System.Drawing.Point(354, 431)
        Me.lkbgxwlslzj3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgxwlslzj3.Name = "lkbgxwlslzj3"
        Me.lkbgxwlslzj3.Size = New System.Drawing.Size(101, 12)
        Me.lkbgxwlslzj3.TabIndex = 41
        Me.lkbgxwlslzj3.TabStop = True
        Me.lkbgxwlslzj3.Text = "工序物料数量增加"
        '
        'lkbgxwlxtzh3
        '
        Me.lkbgxwlxtzh3.AutoSize = True
        Me.lkbgxwlxtzh3.Location = New System.Drawing.Point(354, 389)
        Me.lkbgxwlxtzh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgxwlxtzh3.Name = "lkbgxwlxtzh3"
        Me.lkbgxwlxtzh3.Size = New System.Drawing.Size(155, 12)
        Me.lkbgxwlxtzh3.TabIndex = 40
        Me.lkbgxwlxtzh3.TabStop = True
        Me.lkbgxwlxtzh3.Text = "工序物料流转_物料形态转换"
        '
        'lkbgxwlsh3
        '
        Me.lkbgxwlsh3.AutoSize = True
        Me.lkbgxwlsh3.Location = New System.Drawing.Point(354, 410)
        Me.lkbgxwlsh3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgxwlsh3.Name = "lkbgxwlsh3"
        Me.lkbgxwlsh3.Size = New System.Drawing.Size(77, 12)
        Me.lkbgxwlsh3.TabIndex = 38
        Me.lkbgxwlsh3.TabStop = True
        Me.lkbgxwlsh3.Text = "工序物料损耗"
        '
        'lkbgxwllz3
        '
        Me.lkbgxwllz3.AutoSize = True
        Me.lkbgxwllz3.Location = New System.Drawing.Point(354, 368)
        Me.lkbgxwllz3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbgxwllz3.Name = "lkbgxwllz3"
        Me.lkbgxwllz3.Size = New System.Drawing.Size(155, 12)
        Me.lkbgxwllz3.TabIndex = 37
        Me.lkbgxwllz3.TabStop = True
        Me.lkbgxwllz3.Text = "工序物料流转_相同形态物料"
        '
        'lkbscgl3
        '
        Me.lkbscgl3.AutoSize = True
        Me.lkbscgl3.Location = New System.Drawing.Point(664, 132)
        Me.lkbscgl3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbscgl3.Name = "lkbscgl3"
        Me.lkbscgl3.Size = New System.Drawing.Size(65, 12)
        Me.lkbscgl3.TabIndex = 29
        Me.lkbscgl3.TabStop = True
        Me.lkbscgl3.Text = "生产管理▼"
        '
        'lkbckclxql3
        '
        Me.lkbckclxql3.AutoSize = True
        Me.lkbckclxql3.Location = New System.Drawing.Point(318, 131)
        Me.lkbckclxql3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbckclxql3.Name = "lkbckclxql3"
        Me.lkbckclxql3.Size = New System.Drawing.Size(89, 12)
        Me.lkbckclxql3.TabIndex = 28
        Me.lkbckclxql3.TabStop = True
        Me.lkbckclxql3.Text = "查看材料需求量"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(40, 175)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 14)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "产品生产流程"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(40, 31)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 14)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "生产任务"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(40, 322)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(161, 14)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "车间工序的在线物料管理"
        '
        'Panbtn_xsyw
        '
        Me.Panbtn_xsyw.BackColor = System.Drawing.Color.Transparent
        Me.Panbtn_xsyw.Controls.Add(Me.Panel2)
        Me.Panbtn_xsyw.Controls.Add(Me.GroupBox29)
        Me.Panbtn_xsyw.Controls.Add(Me.Panel8)
        Me.Panbtn_xsyw.Controls.Add(Me.GroupBox4)
        Me.Panbtn_xsyw.Controls.Add(Me.Panel6)
        Me.Panbtn_xsyw.Controls.Add(Me.GroupBox5)
        Me.Panbtn_xsyw.Controls.Add(Me.Panel7)
        Me.Panbtn_xsyw.Controls.Add(Me.GroupBox6)
        Me.Panbtn_xsyw.Location = New System.Drawing.Point(246, 154)
        Me.Panbtn_xsyw.Margin = New System.Windows.Forms.Padding(2)
        Me.Panbtn_xsyw.Name = "Panbtn_xsyw"
        Me.Panbtn_xsyw.Padding = New System.Windows.Forms.Padding(15, 16, 0, 0)
        Me.Panbtn_xsyw.Size = New System.Drawing.Size(702, 620)
        Me.Panbtn_xsyw.TabIndex = 52
        Me.Panbtn_xsyw.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.llbkhjs4)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.lkbxyfb4)
        Me.Panel2.Controls.Add(Me.lkbywdjbz4)
        Me.Panel2.Controls.Add(Me.lkbkhwlmx4)
        Me.Panel2.Controls.Add(Me.lkbbb4)
        Me.Panel2.Controls.Add(Me.lkbcpxsmx4)
        Me.Panel2.Controls.Add(Me.lkbcpxshz4)
        Me.Panel2.Controls.Add(Me.lkbkcrbdb4)
        Me.Panel2.Controls.Add(Me.lkbcpkchzb4)
        Me.Panel2.Controls.Add(Me.lkbkcbj4)
        Me.Panel2.Controls.Add(Me.lkbkhyszb4)
        Me.Panel2.Controls.Add(Me.lkbkhxshz4)
        Me.Panel2.Controls.Add(Me.lkbkccx4)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lkbcpcx4)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.lkbckxx4)
        Me.Panel2.Controls.Add(Me.lkbdjzt4)
        Me.Panel2.Controls.Add(Me.lkbzzgx4)
        Me.Panel2.Controls.Add(Me.lkbkhlb4)
        Me.Panel2.Controls.Add(Me.lkbcpzl4)
        Me.Panel2.Controls.Add(Me.lkbkhzl4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(15, 398)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(687, 276)
        Me.Panel2.TabIndex = 131
        '
        'llbkhjs4
        '
        Me.llbkhjs4.AutoSize = True
        Me.llbkhjs4.Location = New System.Drawing.Point(41, 50)
        Me.llbkhjs4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.llbkhjs4.Name = "llbkhjs4"
        Me.llbkhjs4.Size = New System.Drawing.Size(53, 12)
        Me.llbkhjs4.TabIndex = 130
        Me.llbkhjs4.TabStop = True
        Me.llbkhjs4.Text = "客户结算"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("黑体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label43.Location = New System.Drawing.Point(6, 19)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(63, 14)
        Me.Label43.TabIndex = 127
        Me.Label43.Text = "相关业务"
        '
        'lkbxyfb4
        '
        Me.lkbxyfb4.AutoSize = True
        Me.lkbxyfb4.Location = New System.Drawing.Point(369, 111)
        Me.lkbxyfb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbxyfb4.Name = "lkbxyfb4"
        Me.lkbxyfb4.Size = New System.Drawing.Size(53, 12)
        Me.lkbxyfb4.TabIndex = 116
        Me.lkbxyfb4.TabStop = True
        Me.lkbxyfb4.Text = "协议范本"
        '
        'lkbywdjbz4
        '
        Me.lkbywdjbz4.AutoSize = True
        Me.lkbywdjbz4.Location = New System.Drawing.Point(369, 134)
        Me.lkbywdjbz4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbywdjbz4.Name = "lkbywdjbz4"
        Me.lkbywdjbz4.Size = New System.Drawing.Size(89, 12)
        Me.lkbywdjbz4.TabIndex = 115
        Me.lkbywdjbz4.TabStop = True
        Me.lkbywdjbz4.Text = "业务单据的备注"
        '
        'lkbkhwlmx4
        '
        Me.lkbkhwlmx4.AutoSize = True
        Me.lkbkhwlmx4.Location = New System.Drawing.Point(368, 215)
        Me.lkbkhwlmx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkhwlmx4.Name = "lkbkhwlmx4"
        Me.lkbkhwlmx4.Size = New System.Drawing.Size(77, 12)
        Me.lkbkhwlmx4.TabIndex = 86
        Me.lkbkhwlmx4.TabStop = True
        Me.lkbkhwlmx4.Text = "客户往来明细"
        '
        'lkbbb4
        '
        Me.lkbbb4.AutoSize = True
        Me.lkbbb4.Location = New System.Drawing.Point(256, 240)
        Me.lkbbb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbbb4.Name = "lkbbb4"
        Me.lkbbb4.Size = New System.Drawing.Size(65, 12)
        Me.lkbbb4.TabIndex = 85
        Me.lkbbb4.TabStop = True
        Me.lkbbb4.Text = "所有报表▼"
        '
        'lkbcpxsmx4
        '
        Me.lkbcpxsmx4.AutoSize = True
        Me.lkbcpxsmx4.Location = New System.Drawing.Point(146, 240)
        Me.lkbcpxsmx4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpxsmx4.Name = "lkbcpxsmx4"
        Me.lkbcpxsmx4.Size = New System.Drawing.Size(77, 12)
        Me.lkbcpxsmx4.TabIndex = 84
        Me.lkbcpxsmx4.TabStop = True
        Me.lkbcpxsmx4.Text = "产品销售明细"
        '
        'lkbcpxshz4
        '
        Me.lkbcpxshz4.AutoSize = True
        Me.lkbcpxshz4.Location = New System.Drawing.Point(41, 240)
        Me.lkbcpxshz4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpxshz4.Name = "lkbcpxshz4"
        Me.lkbcpxshz4.Size = New System.Drawing.Size(77, 12)
        Me.lkbcpxshz4.TabIndex = 83
        Me.lkbcpxshz4.TabStop = True
        Me.lkbcpxshz4.Text = "产品销售汇总"
        '
        'lkbkcrbdb4
        '
        Me.lkbkcrbdb4.AutoSize = True
        Me.lkbkcrbdb4.Location = New System.Drawing.Point(256, 215)
        Me.lkbkcrbdb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcrbdb4.Name = "lkbkcrbdb4"
        Me.lkbkcrbdb4.Size = New System.Drawing.Size(77, 12)
        Me.lkbkcrbdb4.TabIndex = 82
        Me.lkbkcrbdb4.TabStop = True
        Me.lkbkcrbdb4.Text = "库存日变动表"
        '
        'lkbcpkchzb4
        '
        Me.lkbcpkchzb4.AutoSize = True
        Me.lkbcpkchzb4.Location = New System.Drawing.Point(146, 215)
        Me.lkbcpkchzb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbcpkchzb4.Name = "lkbcpkchzb4"
        Me.lkbcpkchzb4.Size = New System.Drawing.Size(89, 12)
        Me.lkbcpkchzb4.TabIndex = 81
        Me.lkbcpkchzb4.TabStop = True
        Me.lkbcpkchzb4.Text = "产品库存汇总表"
        '
        'lkbkcbj4
        '
        Me.lkbkcbj4.AutoSize = True
        Me.lkbkcbj4.Location = New System.Drawing.Point(41, 215)
        Me.lkbkcbj4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkcbj4.Name = "lkbkcbj4"
        Me.lkbkcbj4.Size = New System.Drawing.Size(53, 12)
        Me.lkbkcbj4.TabIndex = 80
        Me.lkbkcbj4.TabStop = True
        Me.lkbkcbj4.Text = "库存报警"
        '
        'lkbkhyszb4
        '
        Me.lkbkhyszb4.AutoSize = True
        Me.lkbkhyszb4.Location = New System.Drawing.Point(368, 190)
        Me.lkbkhyszb4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lkbkhyszb4.Name = "lkbkhyszb4"
    End Sub
End Class
