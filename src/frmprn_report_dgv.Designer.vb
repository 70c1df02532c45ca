<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmprn_report_dgv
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
        Me.LBmain = New System.Windows.Forms.Label()
        Me.pandisp_text = New System.Windows.Forms.Panel()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.lb2 = New System.Windows.Forms.Label()
        Me.Pan_btn = New System.Windows.Forms.Panel()
        Me.btnlookdj = New System.Windows.Forms.Button()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.pandisp_text.SuspendLayout()
        Me.Pan_btn.SuspendLayout()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBmain
        '
        Me.LBmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBmain.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(800, 30)
        Me.LBmain.TabIndex = 0
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pandisp_text
        '
        Me.pandisp_text.Controls.Add(Me.lb2)
        Me.pandisp_text.Controls.Add(Me.LB1)
        Me.pandisp_text.Dock = System.Windows.Forms.DockStyle.Top
        Me.pandisp_text.Name = "pandisp_text"
        Me.pandisp_text.Size = New System.Drawing.Size(800, 50)
        Me.pandisp_text.TabIndex = 1
        '
        'LB1
        '
        Me.LB1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(800, 25)
        Me.LB1.TabIndex = 0
        '
        'lb2
        '
        Me.lb2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lb2.Name = "lb2"
        Me.lb2.Size = New System.Drawing.Size(800, 25)
        Me.lb2.TabIndex = 1
        '
        'Pan_btn
        '
        Me.Pan_btn.Controls.Add(Me.btnlookdj)
        Me.Pan_btn.Controls.Add(Me.BtnPrn)
        Me.Pan_btn.Controls.Add(Me.btnclose)
        Me.Pan_btn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pan_btn.Name = "Pan_btn"
        Me.Pan_btn.Size = New System.Drawing.Size(800, 40)
        Me.Pan_btn.TabIndex = 3
        '
        'btnlookdj
        '
        Me.btnlookdj.Location = New System.Drawing.Point(10, 6)
        Me.btnlookdj.Name = "btnlookdj"
        Me.btnlookdj.Size = New System.Drawing.Size(90, 28)
        Me.btnlookdj.TabIndex = 0
        Me.btnlookdj.Text = "查看单据"
        Me.btnlookdj.UseVisualStyleBackColor = True
        Me.btnlookdj.Visible = False
        '
        'BtnPrn
        '
        Me.BtnPrn.Location = New System.Drawing.Point(110, 6)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(90, 28)
        Me.BtnPrn.TabIndex = 1
        Me.BtnPrn.Text = "打印、导出"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(210, 6)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(90, 28)
        Me.btnclose.TabIndex = 2
        Me.btnclose.Text = "关闭"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.TabIndex = 2
        '
        'frmprn_report_dgv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Pan_btn)
        Me.Controls.Add(Me.pandisp_text)
        Me.Controls.Add(Me.LBmain)
        Me.Name = "frmprn_report_dgv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pandisp_text.ResumeLayout(False)
        Me.Pan_btn.ResumeLayout(False)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents pandisp_text As System.Windows.Forms.Panel
    Friend WithEvents LB1 As System.Windows.Forms.Label
    Friend WithEvents lb2 As System.Windows.Forms.Label
    Friend WithEvents Pan_btn As System.Windows.Forms.Panel
    Friend WithEvents btnlookdj As System.Windows.Forms.Button
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
