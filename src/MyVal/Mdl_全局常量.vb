' Holds fixed values and shared objects inside the MyVal namespace: a default grid font, remote
' update settings, database and backup file names, files under the executable's folder, connection
' timeouts, colors, date and value limits, print separator lines and number formats, plus enums
' and Const groups of mode codes. Several fields are built from earlier ones with &, and module
' fields initialize in the order written.
Option Explicit On
Namespace MyVal
Module Mdl_全局常量
    Public Const Con_NotStr As String = "-987654321"
    Public Const Con_NotVal As Decimal = -987654321
    Public Default_Dgv_Font As New System.Drawing.Font("宋体", 9, FontStyle.Regular)


    Public OCEAN_http_url As String = "www.vendor.example"
    Public OCEAN_ftp_ftppath As String = "ftp://ftp.vendor.example/httpdocs/progam/"
    Public OCEAN_ftp_userID As String = "vendor_ftp_user"
    Public OCEAN_ftp_ftppw As String = "FTP_PASSWORD_PLACEHOLDER"
    Public OCEAN_ftp_VerInfoFileName As String = "update_ck.txt"
    ''' <summary>
    ''' Joins the path and file name declared above; moved below it, those fields would still be
    ''' Nothing here and &amp; would treat them as empty text.
    ''' </summary>
    Public OCEAN_ftp_listupdate As String = OCEAN_ftp_ftppath & OCEAN_ftp_VerInfoFileName
    Public OCEAN_ftp_startpath As String = Application.StartupPath
    Public OCEAN_ftp_updatepath As String = OCEAN_ftp_startpath & "\update"
    Public OCEAN_ftp_LocalVerInfoFileName As String = OCEAN_ftp_startpath & "\" & OCEAN_ftp_VerInfoFileName
    Public OCEAN_ftp_softname As String = "kcglsys.exe"

    Public TimeOut_Connect As Integer = 50
    Public TimeOut_CommandTimeout As Integer = 300

    Public Con_Color_Zfdj As Color = Color.FromArgb(255, 192, 192)

    Public Col_Order_Fn As String = Application.StartupPath & "\col_order.mdb"
    Public Sys_Mdb_PathFilename As String = Application.StartupPath & "\kcsys.mdb"
    Public Main_Mdb_Filename As String = "kcdb.mdb"
    Public Main_Mdb_EMP_Filename As String = "kcdb_emp.mdb"
    Public Sys_Bak_FileName As String = "kcsys.bak"
    Public Main_Bak_FileName As String = "kcdb.bak"
    Public Con_产品组装关系导入格式范例 As String = Application.StartupPath & "\产品组装关系导入格式范例.xls"
    Public Con_商品信息格式范例文件 As String = Application.StartupPath & "\产品信息格式范例.xls"
    Public Con_客户信息格式范例文件 As String = Application.StartupPath & "\客户信息格式范例.xls"
    Public Con_供应商信息格式范例文件 As String = Application.StartupPath & "\供应商信息格式范例.xls"
    Public Con_员工信息格式范例文件 As String = Application.StartupPath & "\员工信息导入格式范例.xls"
    Public Con_序列号导入格式范例文件 As String = Application.StartupPath & "\序列号导入格式范例文件.xls"
    Public Row_Color_Fsl As Color = Color.Red, Row_Color_Zsl As Color = Color.Black
    Public OC_pass As Integer = 916, OC_Min_Date As Date = CDate("1901-01-01"), OC_Max_Date As Date = CDate("2999-01-01")
    Public OC_Max_Val As Decimal = 99999999, OC_Max_Zk As Decimal = 10
    Public Prn_FGX As String = "----------------------------", Prn_FGX2 As String = "============================"
    Public OC_DGV_Row13BackColor As System.Drawing.Color = System.Drawing.Color.Snow
    Public OC_CBJ_Xsd As String = "0.000000"
    ''' <summary>
    ''' Members after Add_Val count up from 1, so Replace_Val is 2 and Prompt 6; no member is 0, the
    ''' value an unassigned variable of this type holds.
    ''' </summary>
    Public Enum Con_In_Samp_Sp_Proc_RetVal
        Add_Val = 1
        Replace_Val
        Add_NewRow
        Skip_Simp
        Skip_all
        Prompt
    End Enum
    Enum Con_Row_Proc_Mode
        AddRow = 1
        DelRow = 2
        ChgRow = 3
        ClsAllRow
        RepComputYsYfZk
    End Enum
    ''' <summary>
    ''' These Consts have no As clause, so they take Integer from their literals, 0 to 3.
    ''' </summary>
    Public Structure pc_disp_mode
        Public Const all = 0
        Public Const only_disp_have_kcsl_nopc_disp_cp = 1
        Public Const only_disp_have_kcsl_nopc_hide_cp = 2
        Public Const disp_already_dq_and_disp_cp = 3
    End Structure


    Public Structure return_ocean_ftp_sql_http_para_eventtype
        Public Const softopen As String = "softopen"
        Public Const softup As String = "softup"
    End Structure
    Public Structure return_ocean_ftp_sql_http_para_no_use_proc_mode
        Public Const breakfunction As String = "breakfunction"
        Public Const noproc As String = "noproc"
        Public Const endsoft As String = "endsoft"
    End Structure

End Module
End Namespace
