' Holds two shared MyDB connections: CNsys opens the system Access file, and CNmain opens the main
' database as Access or another configured type. DbMain_open keeps retrying. Each time the
' connection fails, it shows the error and opens the settings dialog for the current type. It
' jumps back to RECONNECT when the user confirms with OK and ends the whole application when the
' user does not. The two dialog helpers return True only when their form closes with
' DialogResult.OK.
Imports lanrinia.MyProg
Imports lanrinia.MyRunTimes
Imports lanrinia.MyVal

Module Mdl_数据库相关
    Public CNmain As New MyDB
    Public CNsys As New MyDB

    Public Function DbSys_open() As Boolean

        Try
            CNsys.OpenDb("access", Sys_Mdb_PathFilename, "", Mdb_Pass, "")
            Return True
        Catch ex As Exception
            MessageBox.Show("系统文件打开失败，请检测是否存在此文件: " & vbCrLf & Sys_Mdb_PathFilename, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function DbMain_open() As Boolean
' The loop back to this label has no retry limit; it ends only on a successful open or when the
' user leaves the dialog without OK.
RECONNECT:
        Try
            ' An Access database is located as folder plus fixed filename with Mdb_Pass; any other
            ' type passes database name, user, password and server.
            If LOC_Str_DbType = "access" Then
                CNmain.OpenDb("access", LOC_Str_dbpath & "\" & Main_Mdb_Filename, "", Mdb_Pass, "")
            Else
                CNmain.OpenDb(LOC_Str_DbType, LOC_Str_SQLDBname, LOC_Str_SQLUsername, LOC_Str_SQLPassword, LOC_Str_SQLServerName)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("主数据库连接失败，需要重新设置！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Reached only after the first Try has failed and shown its message.
        Try
            If LOC_Str_DbType = "access" Then
                ' Both False flags hide the backup panel and restore button, so this dialog serves
                ' only to pick the database.
                If Mdb_Db_Select(False, False, LOC_Str_DbType) = True Then
                    GoTo RECONNECT
                Else
                    End
                End If
            Else
                If SQL_Db_Select(LOC_Str_DbType) = True Then
                    GoTo RECONNECT
                Else
                    End
                End If
            End If

            Return False
        Catch ex As Exception
            MessageBox.Show("重新设置连接失败！" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function Mdb_Db_Select(ByVal PanBak_Show_Flag As Boolean, ByVal Btnrestore_Show_Flag As Boolean, ByVal NewDbType As String) As Boolean
        ' Using disposes the form once the dialog returns, whichever branch is taken.
        Using frmset_db_select_mdb_form_show As New frmset_db_select_Mdb(NewDbType)
        frmset_db_select_mdb_form_show.btnclose.Visible = True
        frmset_db_select_mdb_form_show.FormBorderStyle = FormBorderStyle.FixedDialog
        frmset_db_select_mdb_form_show.panbak.Visible = PanBak_Show_Flag
        frmset_db_select_mdb_form_show.btnrestore.Visible = Btnrestore_Show_Flag
        ' The form is cut off at the top edge of panbak, so the area from the panel downward is
        ' outside the visible form.
        frmset_db_select_mdb_form_show.Height = frmset_db_select_mdb_form_show.panbak.Top
        frmset_db_select_mdb_form_show.StartPosition = FormStartPosition.CenterScreen
        If frmset_db_select_mdb_form_show.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmset_db_select_mdb_form_show.Close()
            Return True
        Else
            Return False
        End If
        End Using

    End Function

    ''' <summary>
    ''' Same pattern as Mdb_Db_Select for non-Access types, without panel or restore options.
    ''' </summary>
    Public Function SQL_Db_Select(ByVal NewDbType As String) As Boolean
        Using frmSet_db_select_SQL_form_show As New frmSet_db_select_SQL(NewDbType)
        frmSet_db_select_SQL_form_show.btnclose.Visible = True
        frmSet_db_select_SQL_form_show.FormBorderStyle = FormBorderStyle.FixedDialog
        frmSet_db_select_SQL_form_show.StartPosition = FormStartPosition.CenterScreen
        If frmSet_db_select_SQL_form_show.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frmSet_db_select_SQL_form_show.Close()
            Return True
        Else
            Return False
        End If
        End Using

    End Function

End Module
