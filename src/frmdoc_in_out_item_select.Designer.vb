<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdoc_in_out_item_select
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdoc_in_out_item_select))
        Me.chkjhj = New System.Windows.Forms.CheckBox()
        Me.chkcbdj = New System.Windows.Forms.CheckBox()
        Me.chkzhjhj = New System.Windows.Forms.CheckBox()
        Me.chkxsj = New System.Windows.Forms.CheckBox()
        Me.chkhjh = New System.Windows.Forms.CheckBox()
        Me.chkfgsp = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkjhj
        '
        Me.chkjhj.AutoSize = True
        Me.chkjhj.Checked = True
        Me.chkjhj.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkjhj.Location = New System.Drawing.Point(29, 18)
        Me.chkjhj.Name = "chkjhj"
        Me.chkjhj.Size = New System.Drawing.Size(74, 19)
        Me.chkjhj.TabIndex = 0
        Me.chkjhj.Text = "进货价"
        Me.chkjhj.UseVisualStyleBackColor = True
        '
        'chkcbdj
        '
        Me.chkcbdj.AutoSize = True
        Me.chkcbdj.Location = New System.Drawing.Point(29, 108)
        Me.chkcbdj.Name = "chkcbdj"
        Me.chkcbdj.Size = New System.Drawing.Size(89, 19)
        Me.chkcbdj.TabIndex = 3
        Me.chkcbdj.Text = "成本单价"
        Me.chkcbdj.UseVisualStyleBackColor = True
        '
        'chkzhjhj
        '
        Me.chkzhjhj.AutoSize = True
        Me.chkzhjhj.Location = New System.Drawing.Point(29, 78)
        Me.chkzhjhj.Name = "chkzhjhj"
        Me.chkzhjhj.Size = New System.Drawing.Size(104, 19)
        Me.chkzhjhj.TabIndex = 2
        Me.chkzhjhj.Text = "最后进货价"
        Me.chkzhjhj.UseVisualStyleBackColor = True
        '
        'chkxsj
        '
        Me.chkxsj.AutoSize = True
        Me.chkxsj.Location = New System.Drawing.Point(29, 48)
        Me.chkxsj.Name = "chkxsj"
        Me.chkxsj.Size = New System.Drawing.Size(74, 19)
        Me.chkxsj.TabIndex = 1
        Me.chkxsj.Text = "销售价"
        Me.chkxsj.UseVisualStyleBackColor = True
        '
        'chkhjh
        '
        Me.chkhjh.AutoSize = True
        Me.chkhjh.Checked = True
        Me.chkhjh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkhjh.Location = New System.Drawing.Point(28, 138)
        Me.chkhjh.Name = "chkhjh"
        Me.chkhjh.Size = New System.Drawing.Size(74, 19)
        Me.chkhjh.TabIndex = 7
        Me.chkhjh.Text = "货架号"
        Me.chkhjh.UseVisualStyleBackColor = True
        '
        'chkfgsp
        '
        Me.chkfgsp.AutoSize = True
        Me.chkfgsp.Checked = True
        Me.chkfgsp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfgsp.Location = New System.Drawing.Point(28, 11)
        Me.chkfgsp.Name = "chkfgsp"
        Me.chkfgsp.Size = New System.Drawing.Size(209, 19)
        Me.chkfgsp.TabIndex = 0
        Me.chkfgsp.Text = "已存在的产品进行覆盖更新"
        Me.chkfgsp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "说明:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(20, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(407, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "【进货价、销售价、最后进货价、成本单价】 不打勾: = 0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(20, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(195, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "【货架号】 不打勾:则为空"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(20, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(495, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "【已存在的商品进行覆盖更新】 不打勾:产品编号已存在的资料不会导入"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(20, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(367, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "导入时只限于接收大洋软件导出生成的数据库格式文件"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(20, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(386, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "如需输出excel、TXT等文件，请使用【打印、导出】功能"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(20, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(481, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "导出生成的是mdb数据库文件格式，只限于大洋软件之间进行数据交换用"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkhjh)
        Me.Panel1.Controls.Add(Me.chkxsj)
        Me.Panel1.Controls.Add(Me.chkzhjhj)
        Me.Panel1.Controls.Add(Me.chkcbdj)
        Me.Panel1.Controls.Add(Me.chkjhj)
        Me.Panel1.Location = New System.Drawing.Point(20, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(261, 178)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkfgsp)
        Me.Panel2.Location = New System.Drawing.Point(20, 203)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(261, 44)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(287, 23)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(532, 224)
        Me.Panel3.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(20, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(510, 15)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "【成本单价】 对于已存在的商品需要覆盖的，成本单价不会导入保持原商品"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(75, 253)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(100, 38)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "&Y 确认"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(181, 253)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(100, 38)
        Me.btncancel.TabIndex = 3
        Me.btncancel.Text = "&X 取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'frmdoc_in_out_item_select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(842, 342)
        Me.ControlBox = False
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmdoc_in_out_item_select"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品项目选择"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkjhj As System.Windows.Forms.CheckBox
    Friend WithEvents chkcbdj As System.Windows.Forms.CheckBox
    Friend WithEvents chkzhjhj As System.Windows.Forms.CheckBox
    Friend WithEvents chkxsj As System.Windows.Forms.CheckBox
    Friend WithEvents chkhjh As System.Windows.Forms.CheckBox
    Friend WithEvents chkfgsp As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
