Imports System.IO
Imports System.Net

''' <summary>
''' 软件升级: reads the version list (OCEAN_ftp_VerInfoFileName) from the FTP folder that the settings
''' name. Its first line is the newest version, the lines after it the files of that version. A
''' newer version's files are fetched into the update folder beside the program.
''' </summary>
Public Class FrmSet_SoftUpdate
    Private New_Ver As String = ""
    Private New_Files() As String = New String() {}

    ''' <summary>
    ''' The newest version the FTP folder offers ("" with errmsg when it can't be read) and its files.
    ''' </summary>
    Public Shared Function Get_Ftp_Ver(ByRef Files() As String, ByRef errmsg As String) As String
        Try
            Dim lines() As String = Ftp_Read_Text(OCEAN_ftp_listupdate).Replace(vbCr, "").Split(New Char() {vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If lines.Length = 0 Then
                errmsg = "升级列表为空。"
                Return ""
            End If
            Files = lines.Skip(1).Select(Function(s) s.Trim).Where(Function(s) s <> "").ToArray
            Return lines(0).Trim
        Catch ex As Exception
            errmsg = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True when the version offered is newer than the one running.
    ''' </summary>
    Public Shared Function Is_New_Ver(ByVal Ver As String) As Boolean
        Dim v As Version = Nothing
        If Not Version.TryParse(Ver, v) Then Return False
        Return v > Cur_Ver()
    End Function

    ''' <summary>
    ''' The program's own version (My.Application's names the host when another program loads it).
    ''' </summary>
    Public Shared Function Cur_Ver() As Version
        Return GetType(FrmSet_SoftUpdate).Assembly.GetName().Version
    End Function

    Private Shared Function Ftp_Request(ByVal Url As String) As FtpWebRequest
        Dim req As FtpWebRequest = CType(WebRequest.Create(Url), FtpWebRequest)
        req.Credentials = New NetworkCredential(OCEAN_ftp_userID, OCEAN_ftp_ftppw)
        req.Method = WebRequestMethods.Ftp.DownloadFile
        req.UseBinary = True
        req.Timeout = 10000
        Return req
    End Function

    Private Shared Function Ftp_Read_Text(ByVal Url As String) As String
        Using resp As FtpWebResponse = CType(Ftp_Request(Url).GetResponse(), FtpWebResponse)
            Using sr As New StreamReader(resp.GetResponseStream(), System.Text.Encoding.UTF8)
                Return sr.ReadToEnd()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Fetches each file of the new version into OCEAN_ftp_updatepath and keeps the version list
    ''' beside the program.
    ''' </summary>
    Public Shared Function Ftp_Down_Files(ByVal Files() As String, ByRef errmsg As String) As Boolean
        Try
            Directory.CreateDirectory(OCEAN_ftp_updatepath)
            For Each fn As String In Files
                Using resp As FtpWebResponse = CType(Ftp_Request(OCEAN_ftp_ftppath & fn).GetResponse(), FtpWebResponse)
                    Using fs As New FileStream(Path.Combine(OCEAN_ftp_updatepath, fn), FileMode.Create)
                        resp.GetResponseStream().CopyTo(fs)
                    End Using
                End Using
            Next
            File.WriteAllText(OCEAN_ftp_LocalVerInfoFileName, Ftp_Read_Text(OCEAN_ftp_listupdate))
            Return True
        Catch ex As Exception
            errmsg = ex.Message
            Return False
        End Try
    End Function

    Private Sub FrmSet_SoftUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbcurver.Text = "当前版本：" & Cur_Ver().ToString
        Check_Ver()
    End Sub

    Private Sub Check_Ver()
        Dim errmsg As String = ""
        BtnUpdate.Enabled = False
        New_Ver = Get_Ftp_Ver(New_Files, errmsg)
        If New_Ver = "" Then
            lbmsg.Text = "检查更新失败：" & errmsg
        ElseIf Is_New_Ver(New_Ver) Then
            lbmsg.Text = "发现新版本：" & New_Ver
            BtnUpdate.Enabled = True
        Else
            lbmsg.Text = "当前已是最新版本。"
        End If
    End Sub

    Private Sub BtnCheck_Click(sender As Object, e As EventArgs) Handles BtnCheck.Click
        Check_Ver()
    End Sub

    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles BtnUpdate.Click
        Dim errmsg As String = ""
        If Ftp_Down_Files(New_Files, errmsg) Then
            lbmsg.Text = "新版本 " & New_Ver & " 的文件已下载到 " & OCEAN_ftp_updatepath & "。"
            BtnUpdate.Enabled = False
        Else
            lbmsg.Text = "下载失败：" & errmsg
        End If
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
End Class
