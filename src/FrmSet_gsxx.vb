Imports lanrinia.MyYgxx

''' <summary>
''' 公司信息: the firm's name, address, phone, account and tax number, the database type and this
''' computer's 机器编号, all kept in 新系统信息 through read_gsxx / write_gsxx.
''' </summary>
Public Class FrmSet_gsxx

    Public Sub New(ByVal Check_Qx_Flag As Boolean)
        InitializeComponent()
        ' The permission check runs only when Check_Qx_Flag is True, and AndAlso skips
        ' OC_Check_Ygqx otherwise. A failed check only disables saving; every field is still
        ' filled and shown.
        If Check_Qx_Flag AndAlso Not Mdl_相关函数_员工.OC_Check_Ygqx("系统设置", True, "") Then
            BtnSave.Enabled = False
        End If
        txtgsmc.Text = LOC_Str_gsmc
        txtgsdz.Text = LOC_Str_gsdz
        txtgslxr.Text = LOC_Str_gslxr
        txtgsdh.Text = LOC_Str_gsdh
        txtgscz.Text = LOC_Str_gscz
        txtgssj.Text = LOC_Str_gssj
        txtgsemail.Text = LOC_Str_gse_mail
        txtgshttp.Text = LOC_Str_gshttp
        txtgskhh.Text = LOC_Str_gskhh
        txtgszh.Text = LOC_Str_gszh
        txtgssh.Text = LOC_Str_gssh
        ' An empty stored database type is shown as "access".
        cmbDbType.Text = IIf(LOC_Str_DbType = "", "access", LOC_Str_DbType)
        txtSQLServerName.Text = LOC_Str_SQLServerName
        txtSQLDBname.Text = LOC_Str_SQLDBname
        txtSQLUsername.Text = LOC_Str_SQLUsername
        txtSQLPassword.Text = LOC_Str_SQLPassword
        txtjqbh.Text = OC_Curr_jqbh
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        If txtgsmc.Text.Trim = "" Then MessageBox.Show("公司名称不能为空！") : txtgsmc.Focus() : Exit Sub
        ' DbType_Chg is taken before the globals are overwritten below, since afterwards each
        ' comparison would match. Only the type, server name and database name count, so editing
        ' only the SQL user name or password gives no restart note.
        Dim DbType_Chg As Boolean = (cmbDbType.Text <> LOC_Str_DbType Or txtSQLServerName.Text <> LOC_Str_SQLServerName Or txtSQLDBname.Text <> LOC_Str_SQLDBname)
        ' Only the company name is trimmed; every other field is stored exactly as typed.
        LOC_Str_gsmc = txtgsmc.Text.Trim
        LOC_Str_gsdz = txtgsdz.Text
        LOC_Str_gslxr = txtgslxr.Text
        LOC_Str_gsdh = txtgsdh.Text
        LOC_Str_gscz = txtgscz.Text
        LOC_Str_gssj = txtgssj.Text
        LOC_Str_gse_mail = txtgsemail.Text
        LOC_Str_gshttp = txtgshttp.Text
        LOC_Str_gskhh = txtgskhh.Text
        LOC_Str_gszh = txtgszh.Text
        LOC_Str_gssh = txtgssh.Text
        LOC_Str_DbType = cmbDbType.Text
        LOC_Str_SQLServerName = txtSQLServerName.Text
        LOC_Str_SQLDBname = txtSQLDBname.Text
        LOC_Str_SQLUsername = txtSQLUsername.Text
        LOC_Str_SQLPassword = txtSQLPassword.Text
        OC_Curr_jqbh = txtjqbh.Text
        ' write_gsxx takes no arguments, so it runs only after every global above has been
        ' assigned.
        write_gsxx()
        ' The restart note is added only when a database setting changed and PanDbType is visible.
        ' Example: switching access to sqlserver with the panel hidden shows just 保存成功！.
        MessageBox.Show("保存成功！" & IIf(DbType_Chg And PanDbType.Visible, vbCrLf & "数据库设置在软件重新启动后生效。", ""))
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnclose.Click
        ' Cancel writes nothing back, so the globals and stored settings keep their old values.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
