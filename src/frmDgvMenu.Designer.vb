<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDgvMenu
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
        Me.BtnShow = New System.Windows.Forms.Button()
        Me.BtnFont = New System.Windows.Forms.Button()
        Me.chkgh = New System.Windows.Forms.CheckBox()
        Me.BtnDefault = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnExcel = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnShow
        '
        Me.BtnShow.Location = New System.Drawing.Point(6, 6)
        Me.BtnShow.Name = "BtnShow"
        Me.BtnShow.Size = New System.Drawing.Size(168, 26)
        Me.BtnShow.TabIndex = 0
        Me.BtnShow.Text = "显示列、对齐和标题..."
        Me.BtnShow.UseVisualStyleBackColor = True
        '
        'BtnFont
        '
        Me.BtnFont.Location = New System.Drawing.Point(6, 36)
        Me.BtnFont.Name = "BtnFont"
        Me.BtnFont.Size = New System.Drawing.Size(168, 26)
        Me.BtnFont.TabIndex = 1
        Me.BtnFont.Text = "表格字体..."
        Me.BtnFont.UseVisualStyleBackColor = True
        '
        'chkgh
        '
        Me.chkgh.Location = New System.Drawing.Point(6, 66)
        Me.chkgh.Name = "chkgh"
        Me.chkgh.Size = New System.Drawing.Size(168, 26)
        Me.chkgh.TabIndex = 2
        Me.chkgh.Text = "隔行显示背景色"
        Me.chkgh.UseVisualStyleBackColor = True
        '
        'BtnDefault
        '
        Me.BtnDefault.Location = New System.Drawing.Point(6, 96)
        Me.BtnDefault.Name = "BtnDefault"
        Me.BtnDefault.Size = New System.Drawing.Size(168, 26)
        Me.BtnDefault.TabIndex = 3
        Me.BtnDefault.Text = "恢复默认设置"
        Me.BtnDefault.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.Location = New System.Drawing.Point(6, 126)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(168, 26)
        Me.BtnPrn.TabIndex = 4
        Me.BtnPrn.Text = "打印表格..."
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnExcel
        '
        Me.BtnExcel.Location = New System.Drawing.Point(6, 156)
        Me.BtnExcel.Name = "BtnExcel"
        Me.BtnExcel.Size = New System.Drawing.Size(168, 26)
        Me.BtnExcel.TabIndex = 5
        Me.BtnExcel.Text = "导出到 Excel..."
        Me.BtnExcel.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(6, 186)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(168, 26)
        Me.BtnClose.TabIndex = 6
        Me.BtnClose.Text = "关闭"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'frmDgvMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(180, 218)
        Me.Controls.Add(Me.BtnShow)
        Me.Controls.Add(Me.BtnFont)
        Me.Controls.Add(Me.chkgh)
        Me.Controls.Add(Me.BtnDefault)
        Me.Controls.Add(Me.BtnPrn)
        Me.Controls.Add(Me.BtnExcel)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDgvMenu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "表格设置"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnShow As System.Windows.Forms.Button
    Friend WithEvents BtnFont As System.Windows.Forms.Button
    Friend WithEvents chkgh As System.Windows.Forms.CheckBox
    Friend WithEvents BtnDefault As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnExcel As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button

End Class
