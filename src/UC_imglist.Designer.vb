<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_imglist
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.PanBtn = New System.Windows.Forms.Panel()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnLook = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.FlowPics = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanBtn.SuspendLayout()
        Me.SuspendLayout()
        Me.PanBtn.Controls.Add(Me.BtnAdd)
        Me.PanBtn.Controls.Add(Me.BtnDel)
        Me.PanBtn.Controls.Add(Me.BtnLook)
        Me.PanBtn.Controls.Add(Me.BtnSave)
        '
        'PanBtn
        '
        Me.PanBtn.Location = New System.Drawing.Point(0, 0)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(715, 30)
        Me.PanBtn.TabIndex = 0
        Me.PanBtn.Dock = System.Windows.Forms.DockStyle.Top
        '
        'BtnAdd
        '
        Me.BtnAdd.Location = New System.Drawing.Point(3, 3)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(80, 24)
        Me.BtnAdd.TabIndex = 0
        Me.BtnAdd.Text = "添加图片"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(87, 3)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(80, 24)
        Me.BtnDel.TabIndex = 1
        Me.BtnDel.Text = "删除图片"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnLook
        '
        Me.BtnLook.Location = New System.Drawing.Point(171, 3)
        Me.BtnLook.Name = "BtnLook"
        Me.BtnLook.Size = New System.Drawing.Size(80, 24)
        Me.BtnLook.TabIndex = 2
        Me.BtnLook.Text = "查看大图"
        Me.BtnLook.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(255, 3)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 24)
        Me.BtnSave.TabIndex = 3
        Me.BtnSave.Text = "另存为..."
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'FlowPics
        '
        Me.FlowPics.Location = New System.Drawing.Point(0, 30)
        Me.FlowPics.Name = "FlowPics"
        Me.FlowPics.Size = New System.Drawing.Size(715, 224)
        Me.FlowPics.TabIndex = 1
        Me.FlowPics.AutoScroll = True
        Me.FlowPics.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'UC_imglist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowPics)
        Me.Controls.Add(Me.PanBtn)
        Me.Name = "UC_imglist"
        Me.Size = New System.Drawing.Size(715, 254)
        Me.PanBtn.ResumeLayout(False)
        Me.PanBtn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanBtn As System.Windows.Forms.Panel
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents BtnLook As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents FlowPics As System.Windows.Forms.FlowLayoutPanel

End Class
