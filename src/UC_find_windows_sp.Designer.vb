<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_find_windows_sp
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Txtcpbh = New System.Windows.Forms.TextBox()
        Me.chkFind_SPbh_mhcz = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Txtfzbh = New System.Windows.Forms.TextBox()
        Me.chkFind_Fzbh_mhcz = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCpmc = New System.Windows.Forms.TextBox()
        Me.chkFind_py = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtGgxh = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbLb = New ComboBoxTreeView()
        Me.Chkinsublb = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbqtsx = New ComboBoxTreeView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbpp = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbcd = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Cmbhjh = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbzjlb = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Uc_Gys1 = New Uc_Gys()
        Me.PanXLH = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtXlh = New System.Windows.Forms.TextBox()
        Me.lbstate = New System.Windows.Forms.LinkLabel()
        Me.Pan_state = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbstate_stop = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbstate_kc = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbstate_zzsp = New System.Windows.Forms.ComboBox()
        Me.ChkCreatSj = New System.Windows.Forms.CheckBox()
        Me.DTPCreat_rq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPCreat_rq2 = New System.Windows.Forms.DateTimePicker()
        Me.ChkChgSj = New System.Windows.Forms.CheckBox()
        Me.DTPChg_rq1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPChg_rq2 = New System.Windows.Forms.DateTimePicker()
        Me.PanXLH.SuspendLayout()
        Me.Pan_state.SuspendLayout()
        Me.SuspendLayout()
        Me.PanXLH.Controls.Add(Me.Label12)
        Me.PanXLH.Controls.Add(Me.TxtXlh)
        Me.Pan_state.Controls.Add(Me.Label13)
        Me.Pan_state.Controls.Add(Me.cmbstate_stop)
        Me.Pan_state.Controls.Add(Me.Label14)
        Me.Pan_state.Controls.Add(Me.cmbstate_kc)
        Me.Pan_state.Controls.Add(Me.Label15)
        Me.Pan_state.Controls.Add(Me.cmbstate_zzsp)
        Me.Pan_state.Controls.Add(Me.ChkCreatSj)
        Me.Pan_state.Controls.Add(Me.DTPCreat_rq1)
        Me.Pan_state.Controls.Add(Me.DTPCreat_rq2)
        Me.Pan_state.Controls.Add(Me.ChkChgSj)
        Me.Pan_state.Controls.Add(Me.DTPChg_rq1)
        Me.Pan_state.Controls.Add(Me.DTPChg_rq2)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.Text = "产品编号:"
        '
        'Txtcpbh
        '
        Me.Txtcpbh.Location = New System.Drawing.Point(60, 3)
        Me.Txtcpbh.Name = "Txtcpbh"
        Me.Txtcpbh.Size = New System.Drawing.Size(70, 21)
        Me.Txtcpbh.TabIndex = 0
        '
        'chkFind_SPbh_mhcz
        '
        Me.chkFind_SPbh_mhcz.AutoSize = True
        Me.chkFind_SPbh_mhcz.Location = New System.Drawing.Point(132, 5)
        Me.chkFind_SPbh_mhcz.Name = "chkFind_SPbh_mhcz"
        Me.chkFind_SPbh_mhcz.Size = New System.Drawing.Size(52, 16)
        Me.chkFind_SPbh_mhcz.TabIndex = 1
        Me.chkFind_SPbh_mhcz.Text = "模糊"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(187, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.Text = "辅助编号:"
        '
        'Txtfzbh
        '
        Me.Txtfzbh.Location = New System.Drawing.Point(244, 3)
        Me.Txtfzbh.Name = "Txtfzbh"
        Me.Txtfzbh.Size = New System.Drawing.Size(70, 21)
        Me.Txtfzbh.TabIndex = 2
        '
        'chkFind_Fzbh_mhcz
        '
        Me.chkFind_Fzbh_mhcz.AutoSize = True
        Me.chkFind_Fzbh_mhcz.Location = New System.Drawing.Point(316, 5)
        Me.chkFind_Fzbh_mhcz.Name = "chkFind_Fzbh_mhcz"
        Me.chkFind_Fzbh_mhcz.Size = New System.Drawing.Size(52, 16)
        Me.chkFind_Fzbh_mhcz.TabIndex = 3
        Me.chkFind_Fzbh_mhcz.Text = "模糊"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(371, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.Text = "产品名称:"
        '
        'TxtCpmc
        '
        Me.TxtCpmc.Location = New System.Drawing.Point(428, 3)
        Me.TxtCpmc.Name = "TxtCpmc"
        Me.TxtCpmc.Size = New System.Drawing.Size(70, 21)
        Me.TxtCpmc.TabIndex = 4
        '
        'chkFind_py
        '
        Me.chkFind_py.AutoSize = True
        Me.chkFind_py.Location = New System.Drawing.Point(500, 5)
        Me.chkFind_py.Name = "chkFind_py"
        Me.chkFind_py.Size = New System.Drawing.Size(52, 16)
        Me.chkFind_py.TabIndex = 5
        Me.chkFind_py.Text = "拼音"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.Text = "规格型号:"
        '
        'TxtGgxh
        '
        Me.TxtGgxh.Location = New System.Drawing.Point(60, 29)
        Me.TxtGgxh.Name = "TxtGgxh"
        Me.TxtGgxh.Size = New System.Drawing.Size(118, 21)
        Me.TxtGgxh.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(187, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.Text = "产品类别:"
        '
        'CmbLb
        '
        Me.CmbLb.Location = New System.Drawing.Point(244, 29)
        Me.CmbLb.Name = "CmbLb"
        Me.CmbLb.Size = New System.Drawing.Size(70, 21)
        Me.CmbLb.TabIndex = 7
        Me.CmbLb.FormattingEnabled = True
        '
        'Chkinsublb
        '
        Me.Chkinsublb.AutoSize = True
        Me.Chkinsublb.Location = New System.Drawing.Point(316, 31)
        Me.Chkinsublb.Name = "Chkinsublb"
        Me.Chkinsublb.Size = New System.Drawing.Size(52, 16)
        Me.Chkinsublb.TabIndex = 8
        Me.Chkinsublb.Text = "含下级"
        Me.Chkinsublb.Checked = True
        Me.Chkinsublb.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(371, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.Text = "其它属性:"
        '
        'cmbqtsx
        '
        Me.cmbqtsx.Location = New System.Drawing.Point(428, 29)
        Me.cmbqtsx.Name = "cmbqtsx"
        Me.cmbqtsx.Size = New System.Drawing.Size(118, 21)
        Me.cmbqtsx.TabIndex = 9
        Me.cmbqtsx.FormattingEnabled = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.Text = "品    牌:"
        '
        'cmbpp
        '
        Me.cmbpp.Location = New System.Drawing.Point(60, 55)
        Me.cmbpp.Name = "cmbpp"
        Me.cmbpp.Size = New System.Drawing.Size(118, 21)
        Me.cmbpp.TabIndex = 10
        Me.cmbpp.FormattingEnabled = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(187, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.Text = "产    地:"
        '
        'cmbcd
        '
        Me.cmbcd.Location = New System.Drawing.Point(244, 55)
        Me.cmbcd.Name = "cmbcd"
        Me.cmbcd.Size = New System.Drawing.Size(118, 21)
        Me.cmbcd.TabIndex = 11
        Me.cmbcd.FormattingEnabled = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(371, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.Text = "货 架 号:"
        '
        'Cmbhjh
        '
        Me.Cmbhjh.Location = New System.Drawing.Point(428, 55)
        Me.Cmbhjh.Name = "Cmbhjh"
        Me.Cmbhjh.Size = New System.Drawing.Size(118, 21)
        Me.Cmbhjh.TabIndex = 12
        Me.Cmbhjh.FormattingEnabled = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 85)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.Text = "质检类别:"
        '
        'cmbzjlb
        '
        Me.cmbzjlb.Location = New System.Drawing.Point(60, 81)
        Me.cmbzjlb.Name = "cmbzjlb"
        Me.cmbzjlb.Size = New System.Drawing.Size(118, 21)
        Me.cmbzjlb.TabIndex = 13
        Me.cmbzjlb.FormattingEnabled = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(187, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.Text = "供 应 商:"
        '
        'Uc_Gys1
        '
        Me.Uc_Gys1.Location = New System.Drawing.Point(244, 81)
        Me.Uc_Gys1.Name = "Uc_Gys1"
        Me.Uc_Gys1.Size = New System.Drawing.Size(302, 24)
        Me.Uc_Gys1.TabIndex = 14
        Me.Uc_Gys1.BackColor = System.Drawing.Color.Transparent
        '
        'PanXLH
        '
        Me.PanXLH.Location = New System.Drawing.Point(0, 107)
        Me.PanXLH.Name = "PanXLH"
        Me.PanXLH.Size = New System.Drawing.Size(184, 24)
        Me.PanXLH.TabIndex = 15
        Me.PanXLH.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.Text = "序 列 号:"
        '
        'TxtXlh
        '
        Me.TxtXlh.Location = New System.Drawing.Point(60, 0)
        Me.TxtXlh.Name = "TxtXlh"
        Me.TxtXlh.Size = New System.Drawing.Size(118, 21)
        Me.TxtXlh.TabIndex = 16
        '
        'lbstate
        '
        Me.lbstate.AutoSize = True
        Me.lbstate.Location = New System.Drawing.Point(428, 111)
        Me.lbstate.Name = "lbstate"
        Me.lbstate.Size = New System.Drawing.Size(95, 12)
        Me.lbstate.TabIndex = 17
        Me.lbstate.Text = "更多条件 ▼"
        '
        'Pan_state
        '
        Me.Pan_state.Location = New System.Drawing.Point(0, 133)
        Me.Pan_state.Name = "Pan_state"
        Me.Pan_state.Size = New System.Drawing.Size(555, 54)
        Me.Pan_state.TabIndex = 18
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.Text = "停用状态:"
        '
        'cmbstate_stop
        '
        Me.cmbstate_stop.Location = New System.Drawing.Point(60, 0)
        Me.cmbstate_stop.Name = "cmbstate_stop"
        Me.cmbstate_stop.Size = New System.Drawing.Size(118, 21)
        Me.cmbstate_stop.TabIndex = 19
        Me.cmbstate_stop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbstate_stop.FormattingEnabled = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(187, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.Text = "库存状态:"
        '
        'cmbstate_kc
        '
        Me.cmbstate_kc.Location = New System.Drawing.Point(244, 0)
        Me.cmbstate_kc.Name = "cmbstate_kc"
        Me.cmbstate_kc.Size = New System.Drawing.Size(118, 21)
        Me.cmbstate_kc.TabIndex = 20
        Me.cmbstate_kc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbstate_kc.FormattingEnabled = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(371, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.Text = "组装产品:"
        '
        'cmbstate_zzsp
        '
        Me.cmbstate_zzsp.Location = New System.Drawing.Point(428, 0)
        Me.cmbstate_zzsp.Name = "cmbstate_zzsp"
        Me.cmbstate_zzsp.Size = New System.Drawing.Size(118, 21)
        Me.cmbstate_zzsp.TabIndex = 21
        Me.cmbstate_zzsp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbstate_zzsp.FormattingEnabled = True
        '
        'ChkCreatSj
        '
        Me.ChkCreatSj.AutoSize = True
        Me.ChkCreatSj.Location = New System.Drawing.Point(3, 30)
        Me.ChkCreatSj.Name = "ChkCreatSj"
        Me.ChkCreatSj.Size = New System.Drawing.Size(72, 16)
        Me.ChkCreatSj.TabIndex = 22
        Me.ChkCreatSj.Text = "建档时间"
        '
        'DTPCreat_rq1
        '
        Me.DTPCreat_rq1.Location = New System.Drawing.Point(78, 27)
        Me.DTPCreat_rq1.Name = "DTPCreat_rq1"
        Me.DTPCreat_rq1.Size = New System.Drawing.Size(90, 21)
        Me.DTPCreat_rq1.TabIndex = 23
        Me.DTPCreat_rq1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DTPCreat_rq2
        '
        Me.DTPCreat_rq2.Location = New System.Drawing.Point(172, 27)
        Me.DTPCreat_rq2.Name = "DTPCreat_rq2"
        Me.DTPCreat_rq2.Size = New System.Drawing.Size(90, 21)
        Me.DTPCreat_rq2.TabIndex = 24
        Me.DTPCreat_rq2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'ChkChgSj
        '
        Me.ChkChgSj.AutoSize = True
        Me.ChkChgSj.Location = New System.Drawing.Point(280, 30)
        Me.ChkChgSj.Name = "ChkChgSj"
        Me.ChkChgSj.Size = New System.Drawing.Size(72, 16)
        Me.ChkChgSj.TabIndex = 25
        Me.ChkChgSj.Text = "变更时间"
        '
        'DTPChg_rq1
        '
        Me.DTPChg_rq1.Location = New System.Drawing.Point(355, 27)
        Me.DTPChg_rq1.Name = "DTPChg_rq1"
        Me.DTPChg_rq1.Size = New System.Drawing.Size(90, 21)
        Me.DTPChg_rq1.TabIndex = 26
        Me.DTPChg_rq1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DTPChg_rq2
        '
        Me.DTPChg_rq2.Location = New System.Drawing.Point(449, 27)
        Me.DTPChg_rq2.Name = "DTPChg_rq2"
        Me.DTPChg_rq2.Size = New System.Drawing.Size(90, 21)
        Me.DTPChg_rq2.TabIndex = 27
        Me.DTPChg_rq2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'UC_find_windows_sp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Txtcpbh)
        Me.Controls.Add(Me.chkFind_SPbh_mhcz)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Txtfzbh)
        Me.Controls.Add(Me.chkFind_Fzbh_mhcz)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtCpmc)
        Me.Controls.Add(Me.chkFind_py)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtGgxh)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbLb)
        Me.Controls.Add(Me.Chkinsublb)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbqtsx)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbpp)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbcd)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Cmbhjh)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbzjlb)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Uc_Gys1)
        Me.Controls.Add(Me.PanXLH)
        Me.Controls.Add(Me.lbstate)
        Me.Controls.Add(Me.Pan_state)
        Me.Name = "UC_find_windows_sp"
        Me.Size = New System.Drawing.Size(559, 133)
        Me.PanXLH.ResumeLayout(False)
        Me.PanXLH.PerformLayout()
        Me.Pan_state.ResumeLayout(False)
        Me.Pan_state.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txtcpbh As System.Windows.Forms.TextBox
    Friend WithEvents chkFind_SPbh_mhcz As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Txtfzbh As System.Windows.Forms.TextBox
    Friend WithEvents chkFind_Fzbh_mhcz As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCpmc As System.Windows.Forms.TextBox
    Friend WithEvents chkFind_py As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtGgxh As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbLb As ComboBoxTreeView
    Friend WithEvents Chkinsublb As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbqtsx As ComboBoxTreeView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbpp As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbcd As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Cmbhjh As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbzjlb As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Uc_Gys1 As Uc_Gys
    Friend WithEvents PanXLH As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtXlh As System.Windows.Forms.TextBox
    Friend WithEvents lbstate As System.Windows.Forms.LinkLabel
    Friend WithEvents Pan_state As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbstate_stop As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbstate_kc As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbstate_zzsp As System.Windows.Forms.ComboBox
    Friend WithEvents ChkCreatSj As System.Windows.Forms.CheckBox
    Friend WithEvents DTPCreat_rq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPCreat_rq2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkChgSj As System.Windows.Forms.CheckBox
    Friend WithEvents DTPChg_rq1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPChg_rq2 As System.Windows.Forms.DateTimePicker

End Class
