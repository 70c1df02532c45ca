<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmset))
        Me.panitem = New System.Windows.Forms.Panel()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnsql = New System.Windows.Forms.Button()
        Me.btndb = New System.Windows.Forms.Button()
        Me.btnset_sendmessage = New System.Windows.Forms.Button()
        Me.btndjbh = New System.Windows.Forms.Button()
        Me.btnPara = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panset = New System.Windows.Forms.Panel()
        Me.btndjzt = New System.Windows.Forms.Button()
        Me.panitem.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'panitem
        '
        Me.panitem.Controls.Add(Me.btnexit)
        Me.panitem.Controls.Add(Me.btnsql)
        Me.panitem.Controls.Add(Me.btndb)
        Me.panitem.Controls.Add(Me.btndjzt)
        Me.panitem.Controls.Add(Me.btnset_sendmessage)
        Me.panitem.Controls.Add(Me.btndjbh)
        Me.panitem.Controls.Add(Me.btnPara)
        Me.panitem.Controls.Add(Me.Panel3)
        Me.panitem.Dock = System.Windows.Forms.DockStyle.Left
        Me.panitem.Location = New System.Drawing.Point(0, 0)
        Me.panitem.Margin = New System.Windows.Forms.Padding(2)
        Me.panitem.Name = "panitem"
        Me.panitem.Size = New System.Drawing.Size(206, 466)
        Me.panitem.TabIndex = 0
        '
        'btnexit
        '
        Me.btnexit.BackColor = System.Drawing.Color.Transparent
        Me.btnexit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnexit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnexit.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnexit.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btnexit.FlatAppearance.BorderSize = 0
        Me.btnexit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnexit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnexit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexit.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnexit.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnexit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnexit.Location = New System.Drawing.Point(0, 242)
        Me.btnexit.Margin = New System.Windows.Forms.Padding(0)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btnexit.Size = New System.Drawing.Size(206, 32)
        Me.btnexit.TabIndex = 6
        Me.btnexit.Text = "退出"
        Me.btnexit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnexit.UseVisualStyleBackColor = False
        '
        'btnsql
        '
        Me.btnsql.BackColor = System.Drawing.Color.Transparent
        Me.btnsql.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsql.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnsql.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnsql.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btnsql.FlatAppearance.BorderSize = 0
        Me.btnsql.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnsql.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnsql.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsql.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnsql.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnsql.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnsql.Location = New System.Drawing.Point(0, 210)
        Me.btnsql.Margin = New System.Windows.Forms.Padding(0)
        Me.btnsql.Name = "btnsql"
        Me.btnsql.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btnsql.Size = New System.Drawing.Size(206, 32)
        Me.btnsql.TabIndex = 5
        Me.btnsql.Text = "特殊功能"
        Me.btnsql.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnsql.UseVisualStyleBackColor = False
        '
        'btndb
        '
        Me.btndb.BackColor = System.Drawing.Color.Transparent
        Me.btndb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btndb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndb.Dock = System.Windows.Forms.DockStyle.Top
        Me.btndb.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btndb.FlatAppearance.BorderSize = 0
        Me.btndb.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btndb.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btndb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndb.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndb.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btndb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndb.Location = New System.Drawing.Point(0, 178)
        Me.btndb.Margin = New System.Windows.Forms.Padding(0)
        Me.btndb.Name = "btndb"
        Me.btndb.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btndb.Size = New System.Drawing.Size(206, 32)
        Me.btndb.TabIndex = 4
        Me.btndb.Text = "数据库设置"
        Me.btndb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndb.UseVisualStyleBackColor = False
        '
        'btnset_sendmessage
        '
        Me.btnset_sendmessage.BackColor = System.Drawing.Color.Transparent
        Me.btnset_sendmessage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnset_sendmessage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnset_sendmessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnset_sendmessage.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btnset_sendmessage.FlatAppearance.BorderSize = 0
        Me.btnset_sendmessage.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnset_sendmessage.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnset_sendmessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnset_sendmessage.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnset_sendmessage.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnset_sendmessage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnset_sendmessage.Location = New System.Drawing.Point(0, 114)
        Me.btnset_sendmessage.Margin = New System.Windows.Forms.Padding(0)
        Me.btnset_sendmessage.Name = "btnset_sendmessage"
        Me.btnset_sendmessage.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btnset_sendmessage.Size = New System.Drawing.Size(206, 32)
        Me.btnset_sendmessage.TabIndex = 2
        Me.btnset_sendmessage.Text = "定义消息默认推送对象"
        Me.btnset_sendmessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnset_sendmessage.UseVisualStyleBackColor = False
        '
        'btndjbh
        '
        Me.btndjbh.BackColor = System.Drawing.Color.Transparent
        Me.btndjbh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btndjbh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndjbh.Dock = System.Windows.Forms.DockStyle.Top
        Me.btndjbh.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btndjbh.FlatAppearance.BorderSize = 0
        Me.btndjbh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btndjbh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btndjbh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndjbh.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndjbh.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btndjbh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndjbh.Location = New System.Drawing.Point(0, 82)
        Me.btndjbh.Margin = New System.Windows.Forms.Padding(0)
        Me.btndjbh.Name = "btndjbh"
        Me.btndjbh.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btndjbh.Size = New System.Drawing.Size(206, 32)
        Me.btndjbh.TabIndex = 1
        Me.btndjbh.Text = "单据编号"
        Me.btndjbh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndjbh.UseVisualStyleBackColor = False
        '
        'btnPara
        '
        Me.btnPara.BackColor = System.Drawing.Color.Transparent
        Me.btnPara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPara.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPara.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btnPara.FlatAppearance.BorderSize = 0
        Me.btnPara.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnPara.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnPara.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPara.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnPara.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btnPara.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPara.Location = New System.Drawing.Point(0, 50)
        Me.btnPara.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPara.Name = "btnPara"
        Me.btnPara.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btnPara.Size = New System.Drawing.Size(206, 32)
        Me.btnPara.TabIndex = 0
        Me.btnPara.Text = "参数设置"
        Me.btnPara.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPara.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(206, 50)
        Me.Panel3.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Panel1.Location = New System.Drawing.Point(15, 42)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(176, 1)
        Me.Panel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(128, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "项 目"
        '
        'panset
        '
        Me.panset.AutoScroll = True
        Me.panset.BackColor = System.Drawing.Color.White
        Me.panset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panset.Location = New System.Drawing.Point(206, 0)
        Me.panset.Margin = New System.Windows.Forms.Padding(2)
        Me.panset.Name = "panset"
        Me.panset.Size = New System.Drawing.Size(463, 466)
        Me.panset.TabIndex = 1
        '
        'btndjzt
        '
        Me.btndjzt.BackColor = System.Drawing.Color.Transparent
        Me.btndjzt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btndjzt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndjzt.Dock = System.Windows.Forms.DockStyle.Top
        Me.btndjzt.FlatAppearance.BorderColor = System.Drawing.Color.PowderBlue
        Me.btndjzt.FlatAppearance.BorderSize = 0
        Me.btndjzt.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btndjzt.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btndjzt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndjzt.Font = New System.Drawing.Font("微软雅黑", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndjzt.ForeColor = System.Drawing.SystemColors.Highlight
        Me.btndjzt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btndjzt.Location = New System.Drawing.Point(0, 146)
        Me.btndjzt.Margin = New System.Windows.Forms.Padding(0)
        Me.btndjzt.Name = "btndjzt"
        Me.btndjzt.Padding = New System.Windows.Forms.Padding(10, 0, 8, 0)
        Me.btndjzt.Size = New System.Drawing.Size(206, 32)
        Me.btndjzt.TabIndex = 3
        Me.btndjzt.Text = "业务单据状态更新设置"
        Me.btndjzt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btndjzt.UseVisualStyleBackColor = False
        '
        'frmset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 466)
        Me.Controls.Add(Me.panset)
        Me.Controls.Add(Me.panitem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmset"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "系统设置"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.panitem.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panitem As System.Windows.Forms.Panel
    Friend WithEvents panset As System.Windows.Forms.Panel
    Friend WithEvents btnPara As System.Windows.Forms.Button
    Friend WithEvents btndb As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnsql As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btndjbh As System.Windows.Forms.Button
    Friend WithEvents btnset_sendmessage As System.Windows.Forms.Button
    Friend WithEvents btndjzt As System.Windows.Forms.Button
End Class
