<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmreport_wxxcx_select_ywlx
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnxsdd = New System.Windows.Forms.Button()
        Me.btnxsckd = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(307, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "小程序传入的销售单，请选择单据处理的方式"
        '
        'btnxsdd
        '
        Me.btnxsdd.Location = New System.Drawing.Point(65, 69)
        Me.btnxsdd.Name = "btnxsdd"
        Me.btnxsdd.Size = New System.Drawing.Size(207, 49)
        Me.btnxsdd.TabIndex = 0
        Me.btnxsdd.Text = "以销售订单的方式打开"
        Me.btnxsdd.UseVisualStyleBackColor = True
        '
        'btnxsckd
        '
        Me.btnxsckd.Location = New System.Drawing.Point(65, 124)
        Me.btnxsckd.Name = "btnxsckd"
        Me.btnxsckd.Size = New System.Drawing.Size(207, 49)
        Me.btnxsckd.TabIndex = 1
        Me.btnxsckd.Text = "以销售出库单的方式打开"
        Me.btnxsckd.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(65, 179)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(207, 49)
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "取 消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'frmreport_wxxcx_select_ywlx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnxsckd)
        Me.Controls.Add(Me.btnxsdd)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmreport_wxxcx_select_ywlx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择单据处理的方式"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnxsdd As System.Windows.Forms.Button
    Friend WithEvents btnxsckd As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
End Class
