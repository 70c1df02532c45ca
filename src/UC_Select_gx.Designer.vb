<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Select_gx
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGVgx = New System.Windows.Forms.DataGridView()
        Me.cmbgx = New System.Windows.Forms.ComboBox()
        Me.PanTitle = New System.Windows.Forms.Panel()
        Me.Lbtitle = New System.Windows.Forms.Label()
        CType(Me.DGVgx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGVgx
        '
        Me.DGVgx.AllowUserToAddRows = False
        Me.DGVgx.AllowUserToDeleteRows = False
        Me.DGVgx.AllowUserToResizeRows = False
        Me.DGVgx.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DGVgx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVgx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVgx.Location = New System.Drawing.Point(0, 31)
        Me.DGVgx.Margin = New System.Windows.Forms.Padding(4)
        Me.DGVgx.Name = "DGVgx"
        Me.DGVgx.ReadOnly = True
        Me.DGVgx.RowHeadersVisible = False
        Me.DGVgx.RowTemplate.Height = 23
        Me.DGVgx.Size = New System.Drawing.Size(271, 213)
        Me.DGVgx.TabIndex = 655
        '
        'cmbgx
        '
        Me.cmbgx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbgx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbgx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbgx.FormattingEnabled = True
        Me.cmbgx.Location = New System.Drawing.Point(275, 12)
        Me.cmbgx.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbgx.Name = "cmbgx"
        Me.cmbgx.Size = New System.Drawing.Size(135, 23)
        Me.cmbgx.TabIndex = 655
        Me.cmbgx.Visible = False
        '
        'PanTitle
        '
        Me.PanTitle.Controls.Add(Me.cmbgx)
        Me.PanTitle.Controls.Add(Me.Lbtitle)
        Me.PanTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanTitle.Location = New System.Drawing.Point(0, 0)
        Me.PanTitle.Name = "PanTitle"
        Me.PanTitle.Size = New System.Drawing.Size(271, 31)
        Me.PanTitle.TabIndex = 656
        '
        'Lbtitle
        '
        Me.Lbtitle.AutoSize = True
        Me.Lbtitle.Location = New System.Drawing.Point(4, 12)
        Me.Lbtitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbtitle.Name = "Lbtitle"
        Me.Lbtitle.Size = New System.Drawing.Size(157, 15)
        Me.Lbtitle.TabIndex = 653
        Me.Lbtitle.Text = "显示指定工序的数量:"
        '
        'UC_Select_gx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DGVgx)
        Me.Controls.Add(Me.PanTitle)
        Me.Name = "UC_Select_gx"
        Me.Size = New System.Drawing.Size(271, 244)
        CType(Me.DGVgx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanTitle.ResumeLayout(False)
        Me.PanTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVgx As System.Windows.Forms.DataGridView
    Friend WithEvents cmbgx As System.Windows.Forms.ComboBox
    Friend WithEvents PanTitle As System.Windows.Forms.Panel
    Friend WithEvents Lbtitle As System.Windows.Forms.Label

End Class
