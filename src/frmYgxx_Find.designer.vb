<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmYgxx_Find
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmYgxx_Find))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.BtnDgvSet = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.Btndel = New System.Windows.Forms.Button()
        Me.Btnchg = New System.Windows.Forms.Button()
        Me.btnin = New System.Windows.Forms.Button()
        Me.Btnadd = New System.Windows.Forms.Button()
        Me.BtnSelect_Sp = New System.Windows.Forms.Button()
        Me.BtnSelect_Mult = New System.Windows.Forms.Button()
        Me.BtnFind = New System.Windows.Forms.Button()
        Me.btnbm = New System.Windows.Forms.Button()
        Me.btnusergroup = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbusergroup = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbXL = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Txtgh = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Txtxm = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.btnhelp = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToOrderColumns = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Location = New System.Drawing.Point(0, 188)
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowTemplate.Height = 23
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(938, 361)
        Me.DGV.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 40)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(938, 44)
        Me.Panel3.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnclose)
        Me.Panel2.Controls.Add(Me.btnhelp)
        Me.Panel2.Controls.Add(Me.BtnDgvSet)
        Me.Panel2.Controls.Add(Me.BtnPrn)
        Me.Panel2.Controls.Add(Me.Btndel)
        Me.Panel2.Controls.Add(Me.Btnchg)
        Me.Panel2.Controls.Add(Me.btnin)
        Me.Panel2.Controls.Add(Me.Btnadd)
        Me.Panel2.Controls.Add(Me.BtnSelect_Sp)
        Me.Panel2.Controls.Add(Me.BtnSelect_Mult)
        Me.Panel2.Controls.Add(Me.BtnFind)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(934, 40)
        Me.Panel2.TabIndex = 0
        '
        'btnclose
        '
        Me.btnclose.AutoSize = True
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnclose.Location = New System.Drawing.Point(802, 5)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 30)
        Me.btnclose.TabIndex = 9
        Me.btnclose.Text = "X 关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'BtnDgvSet
        '
        Me.BtnDgvSet.AutoSize = True
        Me.BtnDgvSet.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnDgvSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDgvSet.Location = New System.Drawing.Point(652, 5)
        Me.BtnDgvSet.Name = "BtnDgvSet"
        Me.BtnDgvSet.Size = New System.Drawing.Size(75, 30)
        Me.BtnDgvSet.TabIndex = 8
        Me.BtnDgvSet.Text = "表格设置"
        Me.BtnDgvSet.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.AutoSize = True
        Me.BtnPrn.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPrn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn.Location = New System.Drawing.Point(565, 5)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(87, 30)
        Me.BtnPrn.TabIndex = 7
        Me.BtnPrn.Text = "&P 打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'Btndel
        '
        Me.Btndel.AutoSize = True
        Me.Btndel.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btndel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btndel.Location = New System.Drawing.Point(490, 5)
        Me.Btndel.Name = "Btndel"
        Me.Btndel.Size = New System.Drawing.Size(75, 30)
        Me.Btndel.TabIndex = 6
        Me.Btndel.Text = "&D 删除员工"
        Me.Btndel.UseVisualStyleBackColor = True
        '
        'Btnchg
        '
        Me.Btnchg.AutoSize = True
        Me.Btnchg.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnchg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnchg.Location = New System.Drawing.Point(415, 5)
        Me.Btnchg.Name = "Btnchg"
        Me.Btnchg.Size = New System.Drawing.Size(75, 30)
        Me.Btnchg.TabIndex = 5
        Me.Btnchg.Text = "&C 更改员工"
        Me.Btnchg.UseVisualStyleBackColor = True
        '
        'btnin
        '
        Me.btnin.AutoSize = True
        Me.btnin.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnin.Location = New System.Drawing.Point(304, 5)
        Me.btnin.Name = "btnin"
        Me.btnin.Size = New System.Drawing.Size(111, 30)
        Me.btnin.TabIndex = 4
        Me.btnin.Text = "从Excel文件导入"
        Me.btnin.UseVisualStyleBackColor = True
        '
        'Btnadd
        '
        Me.Btnadd.AutoSize = True
        Me.Btnadd.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnadd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnadd.Location = New System.Drawing.Point(229, 5)
        Me.Btnadd.Name = "Btnadd"
        Me.Btnadd.Size = New System.Drawing.Size(75, 30)
        Me.Btnadd.TabIndex = 3
        Me.Btnadd.Text = "&A 增加员工"
        Me.Btnadd.UseVisualStyleBackColor = True
        '
        'BtnSelect_Sp
        '
        Me.BtnSelect_Sp.AutoSize = True
        Me.BtnSelect_Sp.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_Sp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_Sp.Location = New System.Drawing.Point(154, 5)
        Me.BtnSelect_Sp.Name = "BtnSelect_Sp"
        Me.BtnSelect_Sp.Size = New System.Drawing.Size(75, 30)
        Me.BtnSelect_Sp.TabIndex = 2
        Me.BtnSelect_Sp.Text = "&S 选择员工"
        Me.BtnSelect_Sp.UseVisualStyleBackColor = True
        '
        'BtnSelect_Mult
        '
        Me.BtnSelect_Mult.AutoSize = True
        Me.BtnSelect_Mult.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelect_Mult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelect_Mult.Location = New System.Drawing.Point(79, 5)
        Me.BtnSelect_Mult.Name = "BtnSelect_Mult"
        Me.BtnSelect_Mult.Size = New System.Drawing.Size(75, 30)
        Me.BtnSelect_Mult.TabIndex = 1
        Me.BtnSelect_Mult.Text = "&S 选择员工"
        Me.BtnSelect_Mult.UseVisualStyleBackColor = True
        '
        'BtnFind
        '
        Me.BtnFind.AutoSize = True
        Me.BtnFind.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFind.Location = New System.Drawing.Point(4, 5)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(75, 30)
        Me.BtnFind.TabIndex = 0
        Me.BtnFind.Text = "&F 查询"
        Me.BtnFind.UseVisualStyleBackColor = True
        '
        'btnbm
        '
        Me.btnbm.AutoSize = True
        Me.btnbm.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnbm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnbm.Location = New System.Drawing.Point(574, 11)
        Me.btnbm.Name = "btnbm"
        Me.btnbm.Size = New System.Drawing.Size(93, 54)
        Me.btnbm.TabIndex = 8
        Me.btnbm.Text = "&R 管理 部门"
        Me.btnbm.UseVisualStyleBackColor = True
        '
        'btnusergroup
        '
        Me.btnusergroup.AutoSize = True
        Me.btnusergroup.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnusergroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnusergroup.Location = New System.Drawing.Point(436, 11)
        Me.btnusergroup.Name = "btnusergroup"
        Me.btnusergroup.Size = New System.Drawing.Size(130, 54)
        Me.btnusergroup.TabIndex = 7
        Me.btnusergroup.Text = "&M 管理 用户组权限"
        Me.btnusergroup.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbusergroup)
        Me.Panel1.Controls.Add(Me.btnbm)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnusergroup)
        Me.Panel1.Controls.Add(Me.CmbXL)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Txtgh)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Txtxm)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(938, 104)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(209, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "用户组:"
        '
        'cmbusergroup
        '
        Me.cmbusergroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbusergroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbusergroup.FormattingEnabled = True
        Me.cmbusergroup.Location = New System.Drawing.Point(268, 47)
        Me.cmbusergroup.Name = "cmbusergroup"
        Me.cmbusergroup.Size = New System.Drawing.Size(106, 20)
        Me.cmbusergroup.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(222, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "部门:"
        '
        'CmbXL
        '
        Me.CmbXL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbXL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbXL.FormattingEnabled = True
        Me.CmbXL.Location = New System.Drawing.Point(268, 20)
        Me.CmbXL.Name = "CmbXL"
        Me.CmbXL.Size = New System.Drawing.Size(106, 20)
        Me.CmbXL.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "工号:"
        '
        'Txtgh
        '
        Me.Txtgh.Location = New System.Drawing.Point(64, 18)
        Me.Txtgh.Name = "Txtgh"
        Me.Txtgh.Size = New System.Drawing.Size(111, 21)
        Me.Txtgh.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 12)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "姓名:"
        '
        'Txtxm
        '
        Me.Txtxm.Location = New System.Drawing.Point(64, 45)
        Me.Txtxm.Name = "Txtxm"
        Me.Txtxm.Size = New System.Drawing.Size(111, 21)
        Me.Txtxm.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.Controls.Add(Me.LBmain)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(938, 40)
        Me.Panel4.TabIndex = 611
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 10)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(156, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "员工信息与权限"
        '
        'btnhelp
        '
        Me.btnhelp.AutoSize = True
        Me.btnhelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnhelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnhelp.Location = New System.Drawing.Point(727, 5)
        Me.btnhelp.Name = "btnhelp"
        Me.btnhelp.Size = New System.Drawing.Size(75, 30)
        Me.btnhelp.TabIndex = 10
        Me.btnhelp.Text = "帮助"
        Me.btnhelp.UseVisualStyleBackColor = True
        '
        'FrmYgxx_Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(938, 549)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmYgxx_Find"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "员工信息与权限"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Btndel As System.Windows.Forms.Button
    Friend WithEvents Btnadd As System.Windows.Forms.Button
    Friend WithEvents Btnchg As System.Windows.Forms.Button
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txtgh As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Txtxm As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnusergroup As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnDgvSet As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents btnbm As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbXL As System.Windows.Forms.ComboBox
    Friend WithEvents BtnSelect_Sp As System.Windows.Forms.Button
    Friend WithEvents btnin As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbusergroup As System.Windows.Forms.ComboBox
    Friend WithEvents BtnSelect_Mult As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btnhelp As System.Windows.Forms.Button
End Class
