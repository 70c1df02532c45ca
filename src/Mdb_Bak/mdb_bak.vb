' Copies the main database file and the system database file into a backup folder. In "覆盖" mode it
' overwrites fixed-name copies directly in that folder. In any other mode it writes to a new
' timestamped subfolder and then prunes old "备份_" subfolders. Auto_Bak is meant to be called
' repeatedly: it divides the minutes since Soft_Start_DateTime by the configured interval and
' backs up once whenever that quotient rises. Failures are shown in a message box and returned as
' False.
Imports System.IO
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Namespace Mdb_Bak
Module mdb_bak

    Public Soft_Start_DateTime As Date = Now
    ''' <summary>
    ''' Count of whole intervals already handled by Auto_Bak; it starts at 0, so the first automatic
    ''' backup comes only after one full interval has elapsed.
    ''' </summary>
    Dim Mdb_Bak_Already_work_Num As Integer = 0
    Public Function Bak_Db(ByVal BakPath As String) As Boolean

        Try
            Call Sysrec_Add(Now, OC_Curr_Gh, "备份-" & LOC_Str_bak_mode)
            If Directory.Exists(BakPath) = False Then
                Directory.CreateDirectory(BakPath)
            End If
            If LOC_Str_bak_mode = "覆盖" Then
                File.Copy(LOC_Str_dbpath & "\" & Main_Mdb_Filename, BakPath & "\" & Main_Bak_FileName, True)
                File.Copy(Sys_Mdb_PathFilename, BakPath & "\" & Sys_Bak_FileName, True)

            Else
                ' The fixed-width yyyyMMddHHmmss stamp makes folder names sort in time order,
                ' which Del_bak_file relies on; two backups in the same second share one folder
                ' and overwrite each other.
                Dim BakNewPath As String = BakPath & "\" & "备份_" & Now.ToString("yyyyMMddHHmmss")
                If Directory.Exists(BakNewPath) = False Then
                    Directory.CreateDirectory(BakNewPath)
                End If
                File.Copy(LOC_Str_dbpath & "\" & Main_Mdb_Filename, BakNewPath & "\" & Main_Bak_FileName, True)
                File.Copy(Sys_Mdb_PathFilename, BakNewPath & "\" & Sys_Bak_FileName, True)
                ' Pruning acts only in "新增" mode, so a mode matching neither string creates
                ' folders that are never deleted.
                Call Del_bak_file(BakPath)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("备份有误" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    Private Function Del_bak_file(ByVal BakPath As String) As Boolean
        If LOC_Str_bak_mode <> "新增" Then
            Return True
        End If
        If LOC_Int_Bak_new_del_flag = 0 Then
            Return True
        End If
        If LOC_Int_Bak_new_del_day = 0 Then
            Return True
        End If
        Try
            Dim del_dir_info() As IO.DirectoryInfo = Get_ALL_Directory(BakPath, "备份_*")
            ' The cutoff is the name a folder would have had if created exactly the configured
            ' number of days ago; with 7 days, any "备份_" folder stamped more than 7 days before
            ' now sorts below it and is deleted with its contents.
            Dim del_filename As String = "备份_" & Now.AddDays(LOC_Int_Bak_new_del_day * -1).ToString("yyyyMMddHHmmss")
            For i As Integer = 0 To del_dir_info.GetUpperBound(0)
                If del_dir_info(i).Name < del_filename Then
                    Directory.Delete(del_dir_info(i).FullName, True)
                End If

            Next

            Return True
        Catch ex As Exception
            MessageBox.Show("删除早期的备份文件失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    Public Function Auto_Bak()
        Try
            If LOC_Str_DbType <> "access" Then
                Return True
            End If
            If LOC_Int_Bak_auto_mode = 0 Then
                Return True
            End If
            ' The interval is floored to 10 minutes and written back into the shared setting.
            If LOC_Int_Bak_auto_time < 10 Then
                LOC_Int_Bak_auto_time = 10
            End If
            Dim total_minute As Long
            Dim flag_num As Long
            total_minute = DateDiff(DateInterval.Minute, Soft_Start_DateTime, Now)
            ' Int truncates, so with a 10-minute interval and 25 minutes elapsed the quotient is
            ' 2; if the counter is 1, one backup runs and the counter becomes 2.
            flag_num = Int(total_minute / LOC_Int_Bak_auto_time)
            If flag_num > Mdb_Bak_Already_work_Num Then
                ' Bak_Db reports errors itself and returns False rather than throwing, so the
                ' counter still advances and a failed backup is not retried until the next
                ' interval.
                Call Bak_Db(LOC_Str_bakdbpath)
                Mdb_Bak_Already_work_Num = flag_num
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("自动备份失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
End Module
End Namespace
