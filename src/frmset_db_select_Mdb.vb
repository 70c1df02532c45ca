Imports System.IO
Imports lanrinia.MyRunTimes

''' <summary>
''' Picks the folder of the Access database (kcdb.mdb), moves the database there or switches to SQL
''' Server; panbak keeps the backup settings, backs up now and restores a backup. Mdb_Db_Select shows
''' it as a dialog (OK once the chosen database opens, and the caller reconnects); in frmset it is a
''' page, and reconnects CNmain itself.
''' </summary>
Public Class frmset_db_select_Mdb
    ''' <summary>
    ''' Set once from the constructor argument.
    ''' </summary>
    Private NewDbType As String

    Public Sub New(ByVal DbType As String)
        InitializeComponent()
        NewDbType = DbType
    End Sub

    Private Sub frmset_db_select_Mdb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtdbpath.Text = LOC_Str_dbpath
        txtbakpath.Text = LOC_Str_bakdbpath
        ' Only the exact stored text "新增" selects the first option; any other value, including an
        ' empty one, selects the 覆盖 option.
        optbak_xz.Checked = (LOC_Str_bak_mode = "新增")
        optbak_fg.Checked = Not optbak_xz.Checked
        chkdel.Checked = (LOC_Int_Bak_new_del_flag <> 0)
        ' NumericUpDown.Value throws when set outside Minimum..Maximum, so the stored day count is
        ' clamped first. For example, a stored value above Maximum shows as Maximum, and saving
        ' then writes that clamped number back.
        nuddelday.Value = Math.Max(nuddelday.Minimum, Math.Min(nuddelday.Maximum, LOC_Int_Bak_new_del_day))
        chkauto.Checked = (LOC_Int_Bak_auto_mode <> 0)
        ' Clamped for the same reason as the day count above.
        nudautotime.Value = Math.Max(nudautotime.Minimum, Math.Min(nudautotime.Maximum, LOC_Int_Bak_auto_time))
    End Sub

    Private Sub btnselect_Click(sender As Object, e As EventArgs) Handles btnselect.Click, btnselectbak.Click
        ' One handler serves both browse buttons; the sender decides which text box receives the
        ' chosen folder.
        Dim txt As TextBox = IIf(sender Is btnselect, txtdbpath, txtbakpath)
        Using fbd As New FolderBrowserDialog
            ' The browser opens at the folder already typed, if any.
            fbd.SelectedPath = txt.Text
            If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then txt.Text = fbd.SelectedPath
        End Using
    End Sub

    Private Function Db_Path() As String
        ' Trailing separators are cut so callers can append "\" plus the file name without
        ' doubling it. "D:\data\" becomes "D:\data", and blank text stays "", which the callers
        ' treat as no folder chosen.
        Return txtdbpath.Text.Trim.TrimEnd("\"c, "/"c)
    End Function

    ''' <summary>True when the file opens and holds the program's tables.</summary>
    Private Function Db_Check(ByVal Fn As String) As Boolean
        Dim db As New MyDB
        Try
            ' The file must open with the program's password and contain 新系统设置; either failure
            ' shows its own message and yields False.
            db.OpenDb("access", Fn, "", Mdb_Pass, "")
            If db.DB_Table_Check_exist("新系统设置") Then Return True
            MessageBox.Show(Fn & vbCrLf & "不是本软件的数据库文件！", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("数据库打开失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally also runs after the Return True above, so the test connection is closed on
            ' every path.
            db.Close()
        End Try
        Return False
    End Function

    ''' <summary>Keeps the new database in the settings and connects to it.</summary>
    Private Sub Use_Db(ByVal DbPath As String)
        LOC_Str_DbType = "access"
        LOC_Str_dbpath = DbPath
        ' The settings are written before any reconnect, because Reconnect and the caller's
        ' reconnect both open from the saved settings.
        write_gsxx()
        ' As a dialog, the form only closes with OK and the caller reconnects. As a page inside
        ' frmset, there is no caller to do that, so it reconnects here.
        If Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Reconnect()
        End If
    End Sub

    ''' <summary>For the page in frmset: reopens CNmain on the saved settings and brings it up to date.</summary>
    Public Shared Sub Reconnect()
        ' CNmain is closed before reopening so the new connection is built from the settings just
        ' written.
        CNmain.Close()
        ' The database update and the settings reload run only when the open succeeds; a failed
        ' open shows nothing here.
        If DbMain_open() Then
            DbUpdate_Main()
            Read_sysinfo()
            MessageBox.Show("已连接到新的数据库！")
        End If
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        Dim DbPath As String = Db_Path()
        If DbPath = "" Then MessageBox.Show("请选择数据库所在的文件夹！") : Exit Sub
        Dim Fn As String = DbPath & "\" & Main_Mdb_Filename
        Try
            If Not File.Exists(Fn) Then
                ' When the chosen folder has no database, an empty one can be created from the
                ' template file in the program folder; answering No leaves everything unchanged.
                If MessageBox.Show("文件夹 " & DbPath & " 里没有数据库文件 " & Main_Mdb_Filename & "，要新建一个空的数据库吗？", "新建数据库", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                Directory.CreateDirectory(DbPath)
                ' Copy without overwrite is used, since the file was just found missing.
                File.Copy(Application.StartupPath & "\" & Main_Mdb_EMP_Filename, Fn)
            End If
        Catch ex As Exception
            MessageBox.Show("新建数据库失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' Both existing and newly created files must pass Db_Check before the program switches to
        ' them.
        If Db_Check(Fn) Then Use_Db(DbPath)
    End Sub

    Private Sub btnmove_Click(sender As Object, e As EventArgs) Handles btnmove.Click
        Dim DbPath As String = Db_Path()
        Dim OldFn As String = LOC_Str_dbpath & "\" & Main_Mdb_Filename
        Dim NewFn As String = DbPath & "\" & Main_Mdb_Filename
        ' The same folder is refused: copying the file onto itself and then deleting OldFn would
        ' destroy the only copy. Both paths go through GetFullPath so differing spellings of one
        ' folder compare equal.
        If DbPath = "" OrElse String.Equals(Path.GetFullPath(OldFn.Replace("\", "/")), Path.GetFullPath(NewFn.Replace("\", "/"))) Then
            MessageBox.Show("请选择一个新的文件夹！") : Exit Sub
        End If
        If File.Exists(NewFn) Then
            If MessageBox.Show(NewFn & " 已经存在，要覆盖它吗？", "移动数据库", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        Try
            ' The main connection is closed so the Access file is not held open while it is copied
            ' and deleted.
            CNmain.Close()
            Directory.CreateDirectory(DbPath)
            File.Copy(OldFn, NewFn, True)
            ' The old file is deleted only after the copy succeeded; if the copy throws, the
            ' original stays in place.
            File.Delete(OldFn)
        Catch ex As Exception
            MessageBox.Show("移动数据库失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' CNmain was already closed, so the page reopens it. The saved settings still name the
            ' old folder, so it reconnects there.
            If Not Me.Modal Then Reconnect()
            Exit Sub
        End Try
        ' LOC_Str_dbpath changes only here, through Use_Db, after the moved file passes Db_Check.
        If Db_Check(NewFn) Then Use_Db(DbPath)
    End Sub

    Private Sub btnsql_Click(sender As Object, e As EventArgs) Handles btnsql.Click
        ' The SQL Server settings form is reused as a standalone dialog, showing its close button
        ' and centred on screen.
        Dim frm As New frmSet_db_select_SQL("sqlserver")
        frm.btnclose.Visible = True
        frm.FormBorderStyle = FormBorderStyle.FixedDialog
        frm.StartPosition = FormStartPosition.CenterScreen
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Once that dialog returns OK, this form finishes the same way Use_Db does: it closes with
        ' OK as a dialog, or reconnects as a page.
        If Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Reconnect()
        End If
    End Sub

    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Save_Bak_Set()
        LOC_Str_bakdbpath = txtbakpath.Text.Trim
        ' Stored as the same literal the Load handler tests, so the option round-trips.
        LOC_Str_bak_mode = IIf(optbak_xz.Checked, "新增", "覆盖")
        LOC_Int_Bak_new_del_flag = IIf(chkdel.Checked, 1, 0)
        LOC_Int_Bak_new_del_day = nuddelday.Value
        LOC_Int_Bak_auto_mode = IIf(chkauto.Checked, 1, 0)
        LOC_Int_Bak_auto_time = nudautotime.Value
        ' The backup values are written through both write_gsxx and Write_sysinfo.
        write_gsxx()
        Write_sysinfo()
    End Sub

    Private Sub btnsavebak_Click(sender As Object, e As EventArgs) Handles btnsavebak.Click
        Save_Bak_Set()
        MessageBox.Show("备份设置已保存！")
    End Sub

    Private Sub btnbak_Click(sender As Object, e As EventArgs) Handles btnbak.Click
        If txtbakpath.Text.Trim = "" Then MessageBox.Show("请选择备份到的文件夹！") : Exit Sub
        ' Settings are saved first, so the backup goes to the folder just typed, not to the
        ' previously stored one.
        Save_Bak_Set()
        If Bak_Db(LOC_Str_bakdbpath) Then MessageBox.Show("备份完成！")
    End Sub

    ''' <summary>Copies a backup (kcdb.bak, with the kcsys.bak beside it) back over the databases, then reopens them.</summary>
    Private Sub btnrestore_Click(sender As Object, e As EventArgs) Handles btnrestore.Click
        Dim BakFn As String
        Using ofd As New OpenFileDialog
            ofd.InitialDirectory = LOC_Str_bakdbpath
            ' The filter allows only files named Main_Bak_FileName.
            ofd.Filter = "备份文件 (" & Main_Bak_FileName & ")|" & Main_Bak_FileName
            If ofd.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            BakFn = ofd.FileName
        End Using
        If MessageBox.Show("恢复后，当前数据库里的数据将被备份里的数据替换，确认要恢复吗？", "从备份恢复", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
        ' The system-database backup is looked for in the same folder as the chosen main backup.
        Dim SysBakFn As String = Path.Combine(Path.GetDirectoryName(BakFn), Sys_Bak_FileName)
        Try
            ' Both connections are closed so neither database file is locked while it is
            ' overwritten.
            CNmain.Close()
            CNsys.Close()
            File.Copy(BakFn, LOC_Str_dbpath & "\" & Main_Mdb_Filename, True)
            ' Without a system backup beside the main one, the current system database is kept as
            ' it is.
            If File.Exists(SysBakFn) Then File.Copy(SysBakFn, Sys_Mdb_PathFilename, True)
            MessageBox.Show("恢复完成！")
        Catch ex As Exception
            MessageBox.Show("恢复失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This runs after both success and failure, so the system database is reopened and its
        ' settings reloaded in either case.
        If DbSys_open() Then read_gsxx()
        If Me.Modal Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Reconnect()
        End If
    End Sub
End Class
