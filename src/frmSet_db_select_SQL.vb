''' <summary>
''' Picks the SQL Server database (type, server, database name, user, password). SQL_Db_Select shows it
''' as a dialog (OK once the database opens, and the caller reconnects); in frmset it is a page, and
''' reconnects CNmain itself.
''' </summary>
Public Class frmSet_db_select_SQL
    Private NewDbType As String

    Public Sub New(ByVal DbType As String)
        InitializeComponent()
        NewDbType = DbType
    End Sub

    Private Sub frmSet_db_select_SQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbdbtype.SelectedItem = IIf(NewDbType = "SQLExpress" OrElse NewDbType = "mdf", "SQLExpress", "sqlserver")
        txtserver.Text = LOC_Str_SQLServerName
        txtdbname.Text = LOC_Str_SQLDBname
        txtuser.Text = LOC_Str_SQLUsername
        txtpass.Text = LOC_Str_SQLPassword
    End Sub

    ''' <summary>True when the database opens with what the boxes hold and holds the program's tables.</summary>
    Private Function Db_Check() As Boolean
        Dim db As New MyDB
        Try
            db.OpenDb(cmbdbtype.Text, txtdbname.Text.Trim, txtuser.Text.Trim, txtpass.Text, txtserver.Text.Trim)
            If db.DB_Table_Check_exist("新系统设置") Then Return True
            MessageBox.Show(txtdbname.Text & vbCrLf & "不是本软件的数据库！", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("数据库连接失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            db.Close()
        End Try
        Return False
    End Function

    Private Sub btntest_Click(sender As Object, e As EventArgs) Handles btntest.Click
        If Db_Check() Then MessageBox.Show("连接成功！")
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        If txtdbname.Text.Trim = "" Then MessageBox.Show("请输入数据库名称！") : Exit Sub
        If Not Db_Check() Then Exit Sub
        LOC_Str_DbType = cmbdbtype.Text
        LOC_Str_SQLServerName = txtserver.Text.Trim
        LOC_Str_SQLDBname = txtdbname.Text.Trim
        LOC_Str_SQLUsername = txtuser.Text.Trim
        LOC_Str_SQLPassword = txtpass.Text
        write_gsxx()
        If Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            frmset_db_select_Mdb.Reconnect()
        End If
    End Sub

    Private Sub btnaccess_Click(sender As Object, e As EventArgs) Handles btnaccess.Click
        If Mdb_Db_Select(False, False, "access") = False Then Exit Sub
        If Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            frmset_db_select_Mdb.Reconnect()
        End If
    End Sub

    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
