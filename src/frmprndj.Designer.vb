<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmprndj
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbprnfilename = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbPrinter = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUDcopierNum = New System.Windows.Forms.NumericUpDown()
        Me.chkpic = New System.Windows.Forms.CheckBox()
        Me.BtnPrn = New System.Windows.Forms.Button()
        Me.BtnPre = New System.Windows.Forms.Button()
        Me.Btnclose = New System.Windows.Forms.Button()
        CType(Me.NUDcopierNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBmain
        '
        Me.LBmain.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LBmain.Location = New System.Drawing.Point(12, 10)
        Me.LBmain.Name = "LBmain"
        Me.LBmain.Size = New System.Drawing.Size(400, 24)
        Me.LBmain.TabIndex = 0
        Me.LBmain.Text = "打印单据"
        Me.LBmain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "打印格式："
        '
        'cmbprnfilename
        '
        Me.cmbprnfilename.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbprnfilename.Location = New System.Drawing.Point(100, 47)
        Me.cmbprnfilename.Name = "cmbprnfilename"
        Me.cmbprnfilename.Size = New System.Drawing.Size(300, 20)
        Me.cmbprnfilename.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "打印机："
        '
        'CmbPrinter
        '
        Me.CmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrinter.Location = New System.Drawing.Point(100, 82)
        Me.CmbPrinter.Name = "CmbPrinter"
        Me.CmbPrinter.Size = New System.Drawing.Size(300, 20)
        Me.CmbPrinter.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "打印份数："
        '
        'NUDcopierNum
        '
        Me.NUDcopierNum.Location = New System.Drawing.Point(100, 117)
        Me.NUDcopierNum.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUDcopierNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDcopierNum.Name = "NUDcopierNum"
        Me.NUDcopierNum.Size = New System.Drawing.Size(80, 21)
        Me.NUDcopierNum.TabIndex = 6
        Me.NUDcopierNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkpic
        '
        Me.chkpic.AutoSize = True
        Me.chkpic.Location = New System.Drawing.Point(210, 119)
        Me.chkpic.Name = "chkpic"
        Me.chkpic.Size = New System.Drawing.Size(96, 16)
        Me.chkpic.TabIndex = 7
        Me.chkpic.Text = "打印产品图片"
        Me.chkpic.UseVisualStyleBackColor = True
        '
        'BtnPrn
        '
        Me.BtnPrn.Location = New System.Drawing.Point(100, 160)
        Me.BtnPrn.Name = "BtnPrn"
        Me.BtnPrn.Size = New System.Drawing.Size(90, 28)
        Me.BtnPrn.TabIndex = 8
        Me.BtnPrn.Text = "打印"
        Me.BtnPrn.UseVisualStyleBackColor = True
        '
        'BtnPre
        '
        Me.BtnPre.Location = New System.Drawing.Point(205, 160)
        Me.BtnPre.Name = "BtnPre"
        Me.BtnPre.Size = New System.Drawing.Size(90, 28)
        Me.BtnPre.TabIndex = 9
        Me.BtnPre.Text = "预览"
        Me.BtnPre.UseVisualStyleBackColor = True
        '
        'Btnclose
        '
        Me.Btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btnclose.Location = New System.Drawing.Point(310, 160)
        Me.Btnclose.Name = "Btnclose"
        Me.Btnclose.Size = New System.Drawing.Size(90, 28)
        Me.Btnclose.TabIndex = 10
        Me.Btnclose.Text = "关闭"
        Me.Btnclose.UseVisualStyleBackColor = True
        '
        'frmprndj
        '
        Me.AcceptButton = Me.BtnPrn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btnclose
        Me.ClientSize = New System.Drawing.Size(424, 205)
        Me.Controls.Add(Me.LBmain)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbprnfilename)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbPrinter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NUDcopierNum)
        Me.Controls.Add(Me.chkpic)
        Me.Controls.Add(Me.BtnPrn)
        Me.Controls.Add(Me.BtnPre)
        Me.Controls.Add(Me.Btnclose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmprndj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打印单据"
        CType(Me.NUDcopierNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBmain As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbprnfilename As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NUDcopierNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkpic As System.Windows.Forms.CheckBox
    Friend WithEvents BtnPrn As System.Windows.Forms.Button
    Friend WithEvents BtnPre As System.Windows.Forms.Button
    Friend WithEvents Btnclose As System.Windows.Forms.Button
End Class
