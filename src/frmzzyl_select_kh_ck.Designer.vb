<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmzzyl_select_kh_ck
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmzzyl_select_kh_ck))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBmain = New System.Windows.Forms.Label()
        Me.cmbck = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Pankh = New System.Windows.Forms.Panel()
        Me.Panck = New System.Windows.Forms.Panel()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnset = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Panreadme1 = New System.Windows.Forms.Panel()
        Me.optsave_sh = New System.Windows.Forms.RadioButton()
        Me.optsave_dsh = New System.Windows.Forms.RadioButton()
        Me.optsave_noproc = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panreadme2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbxs = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.toolno_edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Uc_kh1 = New lanrinia.Uc_kh()
        Me.Panel1.SuspendLayout()
        Me.Pankh.SuspendLayout()
        Me.Panck.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panreadme1.SuspendLayout()
        Me.Panreadme2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LBmain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(474, 35)
        Me.Panel1.TabIndex = 768
        '
        'LBmain
        '
        Me.LBmain.AutoSize = True
        Me.LBmain.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(10, 7)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(93, 20)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "组装产品"
        '
        'cmbck
        '
        Me.cmbck.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbck.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbck.FormattingEnabled = True
        Me.cmbck.Location = New System.Drawing.Point(101, 14)
        Me.cmbck.Name = "cmbck"
        Me.cmbck.Size = New System.Drawing.Size(161, 20)
        Me.cmbck.Sorted = True
        Me.cmbck.TabIndex = 770
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 771
        Me.Label1.Text = "成品仓库:"
        '
        'Pankh
        '
        Me.Pankh.Controls.Add(Me.Uc_kh1)
        Me.Pankh.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pankh.Location = New System.Drawing.Point(0, 93)
        Me.Pankh.Margin = New System.Windows.Forms.Padding(2)
        Me.Pankh.Name = "Pankh"
        Me.Pankh.Size = New System.Drawing.Size(474, 45)
        Me.Pankh.TabIndex = 772
        '
        'Panck
        '
        Me.Panck.Controls.Add(Me.cmbck)
        Me.Panck.Controls.Add(Me.Label1)
        Me.Panck.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panck.Location = New System.Drawing.Point(0, 138)
        Me.Panck.Margin = New System.Windows.Forms.Padding(2)
        Me.Panck.Name = "Panck"
        Me.Panck.Size = New System.Drawing.Size(474, 50)
        Me.Panck.TabIndex = 773
        '
        'Pan_btn
        '
        Me.Pan_btn.BackColor = System.Drawing.Color.Silver
        Me.Pan_btn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pan_btn.Controls.Add(Me.Panel4)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pan_btn.Location = New System.Drawing.Point(0, 35)
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(474, 58)
        Me.Pan_btn.TabIndex = 774
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnset)
        Me.Panel4.Controls.Add(Me.Btnclose)
        Me.Panel4.Controls.Add(Me.BtnSave)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel4.Size = New System.Drawing.Size(470, 54)
        Me.Panel4.TabIndex = 0
        '
        'btnset
        '
        Me.btnset.AutoSize = True
        Me.btnset.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnset.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnset.Location = New System.Drawing.Point(393, 5)
        Me.btnset.Name = "btnset"
        Me.btnset.Size = New System.Drawing.Size(73, 44)
        Me.btnset.TabIndex = 10
        Me.btnset.Text = "设置▼"
        Me.btnset.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.AutoSize = True
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Dock = System.Windows.Forms.DockStyle.Left
        Me.Btnclose.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btnclose.Location = New System.Drawing.Point(97, 5)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 44)
        Me.Btnclose.TabIndex = 9
        Me.Btnclose.Text = "&X 取消"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.AutoSize = True
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSave.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(4, 5)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(93, 44)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&S 开始组装"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'Panreadme1
        '
        Me.Panreadme1.Controls.Add(Me.optsave_sh)
        Me.Panreadme1.Controls.Add(Me.optsave_dsh)
        Me.Panreadme1.Controls.Add(Me.optsave_noproc)
        Me.Panreadme1.Controls.Add(Me.Label2)
        Me.Panreadme1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panreadme1.Location = New System.Drawing.Point(0, 188)
        Me.Panreadme1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panreadme1.Name = "Panreadme1"
        Me.Panreadme1.Size = New System.Drawing.Size(474, 117)
        Me.Panreadme1.TabIndex = 775
        '
        'optsave_sh
        '
        Me.optsave_sh.AutoSize = True
        Me.optsave_sh.Location = New System.Drawing.Point(101, 89)
        Me.optsave_sh.Margin = New System.Windows.Forms.Padding(2)
        Me.optsave_sh.Name = "optsave_sh"
        Me.optsave_sh.Size = New System.Drawing.Size(239, 16)
        Me.optsave_sh.TabIndex = 774
        Me.optsave_sh.Text = "生成业务单据，自动审核并完成库存变化" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.optsave_sh.UseVisualStyleBackColor = True
        '
        'optsave_dsh
        '
        Me.optsave_dsh.AutoSize = True
        Me.optsave_dsh.Location = New System.Drawing.Point(101, 65)
        Me.optsave_dsh.Margin = New System.Windows.Forms.Padding(2)
        Me.optsave_dsh.Name = "optsave_dsh"
        Me.optsave_dsh.Size = New System.Drawing.Size(371, 16)
        Me.optsave_dsh.TabIndex = 773
        Me.optsave_dsh.Text = "生成业务单据，存为待审核单据，库存不变化，可以再次打开修改"
        Me.optsave_dsh.UseVisualStyleBackColor = True
        '
        'optsave_noproc
        '
        Me.optsave_noproc.AutoSize = True
        Me.optsave_noproc.Checked = True
        Me.optsave_noproc.Location = New System.Drawing.Point(101, 41)
        Me.optsave_noproc.Margin = New System.Windows.Forms.Padding(2)
        Me.optsave_noproc.Name = "optsave_noproc"
        Me.optsave_noproc.Size = New System.Drawing.Size(359, 16)
        Me.optsave_noproc.TabIndex = 772
        Me.optsave_noproc.TabStop = True
        Me.optsave_noproc.Text = "填写好单据，窗口开着，不保存，可以对单据进行修改，再保存"
        Me.optsave_noproc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 12)
        Me.Label2.TabIndex = 771
        Me.Label2.Text = "生成的业务单据的处理方式:"
        '
        'Panreadme2
        '
        Me.Panreadme2.Controls.Add(Me.Label6)
        Me.Panreadme2.Controls.Add(Me.lbxs)
        Me.Panreadme2.Controls.Add(Me.Label4)
        Me.Panreadme2.Controls.Add(Me.Label3)
        Me.Panreadme2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panreadme2.Location = New System.Drawing.Point(0, 305)
        Me.Panreadme2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panreadme2.Name = "Panreadme2"
        Me.Panreadme2.Size = New System.Drawing.Size(474, 103)
        Me.Panreadme2.TabIndex = 776
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(37, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 12)
        Me.Label6.TabIndex = 774
        Me.Label6.Text = "生成的业务单据说明:"
        '
        'lbxs
        '
        Me.lbxs.AutoSize = True
        Me.lbxs.Location = New System.Drawing.Point(99, 83)
        Me.lbxs.Name = "lbxs"
        Me.lbxs.Size = New System.Drawing.Size(227, 12)
        Me.lbxs.TabIndex = 773
        Me.lbxs.Text = "3、生成【销售出库单】，成品的库存减少"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(99, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(227, 12)
        Me.Label4.TabIndex = 772
        Me.Label4.Text = "2、生成【生产入库单】，成品的库存增加"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(99, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(251, 12)
        Me.Label3.TabIndex = 771
        Me.Label3.Text = "1、生成【领料出库单】，原材料产品库存减少"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolno_edit})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(353, 26)
        '
        'toolno_edit
        '
        Me.toolno_edit.Name = "toolno_edit"
        Me.toolno_edit.Size = New System.Drawing.Size(352, 22)
        Me.toolno_edit.Text = "填写好的单据，不可更改，只可保存【管理员授权】"
        '
        'Uc_kh1
        '
        Me.Uc_kh1.BackColor = System.Drawing.Color.Transparent
        Me.Uc_kh1.Location = New System.Drawing.Point(54, 10)
        Me.Uc_kh1.Margin = New System.Windows.Forms.Padding(2)
        Me.Uc_kh1.Name = "Uc_kh1"
        Me.Uc_kh1.Size = New System.Drawing.Size(265, 25)
        Me.Uc_kh1.TabIndex = 769
        '
        'frmzzyl_select_kh_ck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panreadme2)
        Me.Controls.Add(Me.Panreadme1)
        Me.Controls.Add(Me.Panck)
        Me.Controls.Add(Me.Pankh)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmzzyl_select_kh_ck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "组装产品"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Pankh.ResumeLayout(False)
        Me.Panck.ResumeLayout(False)
        Me.Panck.PerformLayout()
        Me.Pan_btn.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panreadme1.ResumeLayout(False)
        Me.Panreadme1.PerformLayout()
        Me.Panreadme2.ResumeLayout(False)
        Me.Panreadme2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Uc_kh1 As lanrinia.Uc_kh
    Friend WithEvents cmbck As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pankh As System.Windows.Forms.Panel
    Friend WithEvents Panck As System.Windows.Forms.Panel
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Btnclose As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Panreadme1 As System.Windows.Forms.Panel
    Friend WithEvents optsave_noproc As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panreadme2 As System.Windows.Forms.Panel
    Friend WithEvents lbxs As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optsave_sh As System.Windows.Forms.RadioButton
    Friend WithEvents optsave_dsh As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnset As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents toolno_edit As System.Windows.Forms.ToolStripMenuItem
End Class
