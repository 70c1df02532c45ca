<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmset_db_select_Mdb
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbdbpath = New System.Windows.Forms.Label()
        Me.txtdbpath = New System.Windows.Forms.TextBox()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btnmove = New System.Windows.Forms.Button()
        Me.btnsql = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.panbak = New System.Windows.Forms.Panel()
        Me.lbbakpath = New System.Windows.Forms.Label()
        Me.txtbakpath = New System.Windows.Forms.TextBox()
        Me.btnselectbak = New System.Windows.Forms.Button()
        Me.optbak_fg = New System.Windows.Forms.RadioButton()
        Me.optbak_xz = New System.Windows.Forms.RadioButton()
        Me.chkdel = New System.Windows.Forms.CheckBox()
        Me.nuddelday = New System.Windows.Forms.NumericUpDown()
        Me.chkauto = New System.Windows.Forms.CheckBox()
        Me.nudautotime = New System.Windows.Forms.NumericUpDown()
        Me.btnsavebak = New System.Windows.Forms.Button()
        Me.btnbak = New System.Windows.Forms.Button()
        Me.btnrestore = New System.Windows.Forms.Button()
        Me.panbak.SuspendLayout()
        CType(Me.nuddelday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudautotime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbdbpath
        '
        Me.lbdbpath.AutoSize = True
        Me.lbdbpath.Location = New System.Drawing.Point(12, 18)
        Me.lbdbpath.Name = "lbdbpath"
        Me.lbdbpath.Size = New System.Drawing.Size(137, 12)
        Me.lbdbpath.TabIndex = 0
        Me.lbdbpath.Text = "数据库(kcdb.mdb)所在的文件夹:"
        '
        'txtdbpath
        '
        Me.txtdbpath.Location = New System.Drawing.Point(12, 38)
        Me.txtdbpath.Name = "txtdbpath"
        Me.txtdbpath.Size = New System.Drawing.Size(340, 21)
        Me.txtdbpath.TabIndex = 1
        '
        'btnselect
        '
        Me.btnselect.Location = New System.Drawing.Point(358, 36)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(75, 25)
        Me.btnselect.TabIndex = 2
        Me.btnselect.Text = "浏览..."
        Me.btnselect.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(12, 72)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(110, 28)
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "&Y 确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btnmove
        '
        Me.btnmove.Location = New System.Drawing.Point(128, 72)
        Me.btnmove.Name = "btnmove"
        Me.btnmove.Size = New System.Drawing.Size(130, 28)
        Me.btnmove.TabIndex = 4
        Me.btnmove.Text = "移动数据库到此文件夹"
        Me.btnmove.UseVisualStyleBackColor = True
        '
        'btnsql
        '
        Me.btnsql.Location = New System.Drawing.Point(264, 72)
        Me.btnsql.Name = "btnsql"
        Me.btnsql.Size = New System.Drawing.Size(156, 28)
        Me.btnsql.TabIndex = 5
        Me.btnsql.Text = "改用SQL Server数据库..."
        Me.btnsql.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Location = New System.Drawing.Point(12, 110)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 28)
        Me.btnclose.TabIndex = 6
        Me.btnclose.Text = "&X 关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        Me.btnclose.Visible = False
        '
        'panbak
        '
        Me.panbak.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panbak.Controls.Add(Me.lbbakpath)
        Me.panbak.Controls.Add(Me.txtbakpath)
        Me.panbak.Controls.Add(Me.btnselectbak)
        Me.panbak.Controls.Add(Me.optbak_fg)
        Me.panbak.Controls.Add(Me.optbak_xz)
        Me.panbak.Controls.Add(Me.chkdel)
        Me.panbak.Controls.Add(Me.nuddelday)
        Me.panbak.Controls.Add(Me.chkauto)
        Me.panbak.Controls.Add(Me.nudautotime)
        Me.panbak.Controls.Add(Me.btnsavebak)
        Me.panbak.Controls.Add(Me.btnbak)
        Me.panbak.Controls.Add(Me.btnrestore)
        Me.panbak.Location = New System.Drawing.Point(12, 180)
        Me.panbak.Name = "panbak"
        Me.panbak.Size = New System.Drawing.Size(421, 170)
        Me.panbak.TabIndex = 7
        '
        'lbbakpath
        '
        Me.lbbakpath.AutoSize = True
        Me.lbbakpath.Location = New System.Drawing.Point(8, 10)
        Me.lbbakpath.Name = "lbbakpath"
        Me.lbbakpath.Size = New System.Drawing.Size(89, 12)
        Me.lbbakpath.TabIndex = 0
        Me.lbbakpath.Text = "备份到文件夹:"
        '
        'txtbakpath
        '
        Me.txtbakpath.Location = New System.Drawing.Point(8, 28)
        Me.txtbakpath.Name = "txtbakpath"
        Me.txtbakpath.Size = New System.Drawing.Size(320, 21)
        Me.txtbakpath.TabIndex = 1
        '
        'btnselectbak
        '
        Me.btnselectbak.Location = New System.Drawing.Point(334, 26)
        Me.btnselectbak.Name = "btnselectbak"
        Me.btnselectbak.Size = New System.Drawing.Size(75, 25)
        Me.btnselectbak.TabIndex = 2
        Me.btnselectbak.Text = "浏览..."
        Me.btnselectbak.UseVisualStyleBackColor = True
        '
        'optbak_fg
        '
        Me.optbak_fg.AutoSize = True
        Me.optbak_fg.Location = New System.Drawing.Point(8, 60)
        Me.optbak_fg.Name = "optbak_fg"
        Me.optbak_fg.Size = New System.Drawing.Size(143, 16)
        Me.optbak_fg.TabIndex = 3
        Me.optbak_fg.Text = "覆盖(只保留最近一份)"
        Me.optbak_fg.UseVisualStyleBackColor = True
        '
        'optbak_xz
        '
        Me.optbak_xz.AutoSize = True
        Me.optbak_xz.Location = New System.Drawing.Point(180, 60)
        Me.optbak_xz.Name = "optbak_xz"
        Me.optbak_xz.Size = New System.Drawing.Size(155, 16)
        Me.optbak_xz.TabIndex = 4
        Me.optbak_xz.Text = "新增(每次备份一个文件夹)"
        Me.optbak_xz.UseVisualStyleBackColor = True
        '
        'chkdel
        '
        Me.chkdel.AutoSize = True
        Me.chkdel.Location = New System.Drawing.Point(8, 88)
        Me.chkdel.Name = "chkdel"
        Me.chkdel.Size = New System.Drawing.Size(180, 16)
        Me.chkdel.TabIndex = 5
        Me.chkdel.Text = "删除早于以下天数的备份:"
        Me.chkdel.UseVisualStyleBackColor = True
        '
        'nuddelday
        '
        Me.nuddelday.Location = New System.Drawing.Point(200, 86)
        Me.nuddelday.Maximum = New Decimal(New Integer() {3650, 0, 0, 0})
        Me.nuddelday.Name = "nuddelday"
        Me.nuddelday.Size = New System.Drawing.Size(70, 21)
        Me.nuddelday.TabIndex = 6
        '
        'chkauto
        '
        Me.chkauto.AutoSize = True
        Me.chkauto.Location = New System.Drawing.Point(8, 114)
        Me.chkauto.Name = "chkauto"
        Me.chkauto.Size = New System.Drawing.Size(180, 16)
        Me.chkauto.TabIndex = 7
        Me.chkauto.Text = "自动备份，间隔(分钟):"
        Me.chkauto.UseVisualStyleBackColor = True
        '
        'nudautotime
        '
        Me.nudautotime.Location = New System.Drawing.Point(200, 112)
        Me.nudautotime.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudautotime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudautotime.Name = "nudautotime"
        Me.nudautotime.Size = New System.Drawing.Size(70, 21)
        Me.nudautotime.TabIndex = 8
        Me.nudautotime.Value = New Decimal(New Integer() {360, 0, 0, 0})
        '
        'btnsavebak
        '
        Me.btnsavebak.Location = New System.Drawing.Point(8, 138)
        Me.btnsavebak.Name = "btnsavebak"
        Me.btnsavebak.Size = New System.Drawing.Size(110, 25)
        Me.btnsavebak.TabIndex = 9
        Me.btnsavebak.Text = "保存备份设置"
        Me.btnsavebak.UseVisualStyleBackColor = True
        '
        'btnbak
        '
        Me.btnbak.Location = New System.Drawing.Point(124, 138)
        Me.btnbak.Name = "btnbak"
        Me.btnbak.Size = New System.Drawing.Size(110, 25)
        Me.btnbak.TabIndex = 10
        Me.btnbak.Text = "立即备份"
        Me.btnbak.UseVisualStyleBackColor = True
        '
        'btnrestore
        '
        Me.btnrestore.Location = New System.Drawing.Point(240, 138)
        Me.btnrestore.Name = "btnrestore"
        Me.btnrestore.Size = New System.Drawing.Size(110, 25)
        Me.btnrestore.TabIndex = 11
        Me.btnrestore.Text = "从备份恢复..."
        Me.btnrestore.UseVisualStyleBackColor = True
        '
        'frmset_db_select_Mdb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(445, 362)
        Me.Controls.Add(Me.lbdbpath)
        Me.Controls.Add(Me.txtdbpath)
        Me.Controls.Add(Me.btnselect)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btnmove)
        Me.Controls.Add(Me.btnsql)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.panbak)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmset_db_select_Mdb"
        Me.Text = "数据库设置"
        Me.panbak.ResumeLayout(False)
        Me.panbak.PerformLayout()
        CType(Me.nuddelday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudautotime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbdbpath As System.Windows.Forms.Label
    Friend WithEvents txtdbpath As System.Windows.Forms.TextBox
    Friend WithEvents btnselect As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btnmove As System.Windows.Forms.Button
    Friend WithEvents btnsql As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents panbak As System.Windows.Forms.Panel
    Friend WithEvents lbbakpath As System.Windows.Forms.Label
    Friend WithEvents txtbakpath As System.Windows.Forms.TextBox
    Friend WithEvents btnselectbak As System.Windows.Forms.Button
    Friend WithEvents optbak_fg As System.Windows.Forms.RadioButton
    Friend WithEvents optbak_xz As System.Windows.Forms.RadioButton
    Friend WithEvents chkdel As System.Windows.Forms.CheckBox
    Friend WithEvents nuddelday As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkauto As System.Windows.Forms.CheckBox
    Friend WithEvents nudautotime As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnsavebak As System.Windows.Forms.Button
    Friend WithEvents btnbak As System.Windows.Forms.Button
    Friend WithEvents btnrestore As System.Windows.Forms.Button
End Class
