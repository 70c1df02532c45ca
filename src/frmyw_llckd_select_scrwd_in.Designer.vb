<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmyw_llckd_select_scrwd_in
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
        Me.btnall = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnfirst_have_bcp = New System.Windows.Forms.Button
        Me.btnselect = New System.Windows.Forms.Button
        Me.btnclose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnfirst_no_bcp = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnall
        '
        Me.btnall.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnall.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnall.Location = New System.Drawing.Point(30, 10)
        Me.btnall.Name = "btnall"
        Me.btnall.Size = New System.Drawing.Size(562, 57)
        Me.btnall.TabIndex = 0
        Me.btnall.Text = "1、导入：选中产品的组装清单【如有半成品，则展开，导入最底层的配件产品】"
        Me.btnall.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "导入产品组装件选择:"
        '
        'btnfirst_have_bcp
        '
        Me.btnfirst_have_bcp.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnfirst_have_bcp.Location = New System.Drawing.Point(30, 67)
        Me.btnfirst_have_bcp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.btnfirst_have_bcp.Name = "btnfirst_have_bcp"
        Me.btnfirst_have_bcp.Size = New System.Drawing.Size(562, 57)
        Me.btnfirst_have_bcp.TabIndex = 1
        Me.btnfirst_have_bcp.Text = "2、导入：选中产品的组装清单【如有半成品不再展开】（导入包括这一级的半成品）"
        Me.btnfirst_have_bcp.UseVisualStyleBackColor = True
        '
        'btnselect
        '
        Me.btnselect.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnselect.Location = New System.Drawing.Point(30, 181)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(562, 57)
        Me.btnselect.TabIndex = 2
        Me.btnselect.Text = "4、再次选择：选中产品的组装清单里的半成品"
        Me.btnselect.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnclose.Location = New System.Drawing.Point(30, 238)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(562, 57)
        Me.btnclose.TabIndex = 3
        Me.btnclose.Text = "5. 取消：不导入"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(622, 73)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnclose)
        Me.Panel2.Controls.Add(Me.btnselect)
        Me.Panel2.Controls.Add(Me.btnfirst_no_bcp)
        Me.Panel2.Controls.Add(Me.btnfirst_have_bcp)
        Me.Panel2.Controls.Add(Me.btnall)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 73)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(30, 10, 30, 0)
        Me.Panel2.Size = New System.Drawing.Size(622, 310)
        Me.Panel2.TabIndex = 5
        '
        'btnfirst_no_bcp
        '
        Me.btnfirst_no_bcp.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnfirst_no_bcp.Location = New System.Drawing.Point(30, 124)
        Me.btnfirst_no_bcp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.btnfirst_no_bcp.Name = "btnfirst_no_bcp"
        Me.btnfirst_no_bcp.Size = New System.Drawing.Size(562, 57)
        Me.btnfirst_no_bcp.TabIndex = 4
        Me.btnfirst_no_bcp.Text = "3、导入：选中产品的组装清单【如有半成品不再展开】（导入不包括这一级的半成品）"
        Me.btnfirst_no_bcp.UseVisualStyleBackColor = True
        '
        'frmyw_llckd_select_scrwd_in
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnclose
        Me.ClientSize = New System.Drawing.Size(622, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmyw_llckd_select_scrwd_in"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "导入产品组装件选择:"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnall As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnfirst_have_bcp As System.Windows.Forms.Button
    Friend WithEvents btnselect As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnfirst_no_bcp As System.Windows.Forms.Button
End Class
