' Stand-in for the client of the maker's licence service (merchant number and value-added
' services). That service can't be had here, so every check is refused: softid_usercheck always
' answers False and no service is reported as usable.
Public Class Class_ocean
    Public Const const_SOFT_NAME As String = "lanrinia"
    Public Shared SOFTID As String = ""

    Public Shared retval_soft_name As String = ""
    Public Shared retval_wsc_use_flag As Integer = 0
    Public Shared retval_wsc_time_start As Date = Date.MinValue
    Public Shared retval_wsc_time_end As Date = Date.MinValue
    Public Shared retval_sjxcx_use_flag As Integer = 0
    Public Shared retval_sjxcx_time_start As Date = Date.MinValue
    Public Shared retval_sjxcx_time_end As Date = Date.MinValue
    Public Shared retval_splib_use_flag As Integer = 0
    Public Shared retval_splib_time_start As Date = Date.MinValue
    Public Shared retval_splib_time_end As Date = Date.MinValue

    ''' <summary>
    ''' Asks the licence service about a merchant number: refused, with the reason in errmsg.
    ''' </summary>
    Public Shared Function softid_usercheck(ByVal softid As String, ByVal check_type As String, ByVal soft_name As String, ByRef errmsg As String) As Boolean
        retval_soft_name = ""
        retval_wsc_use_flag = 0
        retval_sjxcx_use_flag = 0
        retval_splib_use_flag = 0
        errmsg = "无法连接授权服务器，商家编号 " & softid & " 未通过验证。"
        Return False
    End Function

    ''' <summary>
    ''' The update list's address follows the FTP folder that the settings name.
    ''' </summary>
    Public Shared Sub Ftp_re_set()
        MyVal.Mdl_全局常量.OCEAN_ftp_listupdate = MyVal.Mdl_全局常量.OCEAN_ftp_ftppath & MyVal.Mdl_全局常量.OCEAN_ftp_VerInfoFileName
    End Sub
End Class
