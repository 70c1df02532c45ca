Imports lanrinia.ASHX
Imports lanrinia.MyVal
Imports lanrinia.MyProg
Imports lanrinia.EncryptDataStr

''' <summary>
''' Moves settings between module variables and two name/value tables. 新系统信息 is used through CNsys
''' and 新系统设置 through CNmain. Both sides of each table share one pair of arrays and one counter, so
''' a read and a save must not overlap.
''' </summary>
Module Mdl_读系统表
    ''' <summary>
    ''' Shared by all four bulk read and write routines. Each call overwrites the contents and
    ''' resets Para_Item_n.
    ''' </summary>
    Dim Para_Item_name(500) As String '系统参数名称
    ''' <summary>
    ''' Index j of this array and index j of Para_Item_name describe the same row, so the two arrays
    ''' have to be filled and read in step, one name and one value per slot.
    ''' </summary>
    Dim Para_Item_val(500) As String '系统参数值
    ''' <summary>
    ''' Counts the filled slots from index 1, so it equals the highest used index. Get_para_val and
    ''' both bulk save loops stop at this value, and 0 means nothing is loaded.
    ''' </summary>
    Dim Para_Item_n As Long '系统参数个数
    ''' <summary>
    ''' The two bulk saves and the two single-value save functions build their SQL text in this
    ''' shared builder and create a new one before each statement. Every read routine declares its
    ''' own local SQLstr, which hides this one.
    ''' </summary>
    Dim SQLstr As System.Text.StringBuilder
    ''' <summary>
    ''' Shared running index. The two table loads count rows with it, and the two save routines
    ''' count list entries with it before copying it into Para_Item_n.
    ''' </summary>
    Dim i As Integer
    Dim SQLparam As New OleDb.OleDbParameter
    Dim SQLapt As New OleDb.OleDbDataAdapter
    '
    '--------------------为公司信息变量赋值（ sys数据库  系统设置表 )
    Public Sub System_Init_Val()
        ' Stored values are read first and the default step runs after them, so anything
        ' System_Default_init assigned would override what the read just set.
        Call SysVal_read("")
        Call System_Default_init()
    End Sub
    ''' <summary>
    ''' Has an empty body, so calling it leaves every setting as the read left it.
    ''' </summary>
    Public Sub System_Default_init()

    End Sub
    ''' <summary>
    ''' Matches names without regard to case and returns the value of the first match, so a
    ''' duplicate name's later rows are ignored. It scans only the rows the last load or save put
    ''' into the shared arrays.
    ''' </summary>
    Private Function Get_para_val(ByVal find_name As String) As String
        ' When Para_Item_n is 0, for example after loading an empty table, the loop body does not
        ' run and the sentinel comes back for every name.
        For j As Integer = 1 To Para_Item_n
            ' Both sides are upper-cased before comparing, so a stored "EMAIL" or "Email" matches
            ' a lookup for "email". Chinese names have no case and must match character for
            ' character.
            If Para_Item_name(j).ToUpper = find_name.ToUpper Then
                ' Returning here stops the scan at the lowest index, so the row the query returned
                ' first wins over any later row with the same name.
                Return Para_Item_val(j)
            End If
        Next
        ' This sentinel marks "not found". Every caller compares against the same literal, so a
        ' value stored as exactly this text is treated as missing and replaced by the default.
        Return "-987654321"
    End Function
    ''' <summary>
    ''' Loads every row of 新系统信息 into the shared arrays, then copies each known key into its
    ''' variable. A key that is not stored gets the default written beside it.
    ''' </summary>
    Public Sub read_gsxx()
        Dim SQLcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        ' This local hides the module-level SQLstr, so reading here does not touch the builder
        ' that the save routines share.
        Dim SQLstr As System.Text.StringBuilder
        ' Starting at Nothing lets the Finally block skip Close when RunSql throws before it hands
        ' back a reader.
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        ' Holds each lookup result, either the stored text or the sentinel, for the IIf that
        ' follows it.
        Dim sys_var As String
        Try
            ' The reader is closed in Finally whether or not the load completes.
            Call CNsys.RunSql("select 参数名,值 from 新系统信息", thisdr)

            ' Resetting to 0 makes the first row land at index 1, which is where Get_para_val
            ' starts scanning.
            i = 0
            ' Each Read moves to the next row and returns False after the last one, so an empty
            ' table leaves i at 0 and every lookup below falls back to its default.
            While thisdr.Read
                i = i + 1
                ' Rows go into slots 1 to 500 of shared arrays sized 0 to 500, and slot 0 is never
                ' used. A 501st row throws an index error and ends the load in the Catch.
                ' Assigning a null 值 to String also throws in VB.
                Para_Item_name(i) = thisdr("参数名")
                Para_Item_val(i) = thisdr("值")
            End While
            ' Get_para_val scans only up to this count, so rows left over from an earlier, longer
            ' load are never read.
            Para_Item_n = i
            '
            sys_var = Get_para_val("公司名称")
            ' Example: with no 公司名称 row the lookup returns the sentinel, the comparison is False,
            ' and LOC_Str_gsmc gets the built-in company name. A stored empty 公司名称 is not the
            ' sentinel, so it stays empty.
            LOC_Str_gsmc = IIf(sys_var <> "-987654321", sys_var, "示例软件技术有限公司")
            sys_var = Get_para_val("公司地址")
            ' These contact fields default to "", so a missing key and a stored empty value give
            ' the same result.
            LOC_Str_gsdz = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("联系人")
            LOC_Str_gslxr = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("电话")
            ' Stored text is copied as it is. Nothing here trims or checks the format of the
            ' phone, fax or mobile values.
            LOC_Str_gsdh = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("传真")
            LOC_Str_gscz = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("手机")
            LOC_Str_gssj = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("email")
            ' email and http are looked up in lower case, but the case-insensitive match also
            ' finds rows stored in any other case.
            LOC_Str_gse_mail = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("http")
            LOC_Str_gshttp = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("帐号")
            ' 帐号, 税号 and 开户行 follow the same rule: stored text is used unchanged, and only a
            ' missing key falls back to "".
            LOC_Str_gszh = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("税号")
            LOC_Str_gssh = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("开户行")
            LOC_Str_gskhh = IIf(sys_var <> "-987654321", sys_var, "")
            '数据库类型
            sys_var = Get_para_val("DbType")
            ' The default "access" applies only when the DbType key is absent. Whatever case or
            ' spelling is stored is kept unchanged, and a stored empty DbType stays empty.
            LOC_Str_DbType = IIf(sys_var <> "-987654321", sys_var, "access")
            '数据库路径
            sys_var = Get_para_val("数据库路径")
            ' Application.StartupPath is read at the moment this line runs, so the default follows
            ' the folder of the running executable rather than a fixed path.
            LOC_Str_dbpath = IIf(sys_var <> "-987654321", sys_var, Application.StartupPath)
            '备份数据库路径
            sys_var = Get_para_val("备份数据库路径")
            ' When nothing is stored, the backup path falls back to a drive root written as a
            ' literal string.
            LOC_Str_bakdbpath = IIf(sys_var <> "-987654321", sys_var, "c:\")
            ' 
            '
            sys_var = Get_para_val("SQLServerName")
            ' The four SQL Server settings all default to "" and keep any stored text unchanged.
            LOC_Str_SQLServerName = IIf(sys_var <> "-987654321", sys_var, "")
            '
            sys_var = Get_para_val("SQLDBname")
            LOC_Str_SQLDBname = IIf(sys_var <> "-987654321", sys_var, "")
            '
            sys_var = Get_para_val("SQLUsername")
            LOC_Str_SQLUsername = IIf(sys_var <> "-987654321", sys_var, "")
            '
            sys_var = Get_para_val("SQLPassword")
            ' SQLPassword is read here as plain stored text. Unlike the URL and FTP values in
            ' 新系统设置, it does not pass through Str_DecryptData.
            LOC_Str_SQLPassword = IIf(sys_var <> "-987654321", sys_var, "")
            '
            sys_var = Get_para_val("备份方式")
            ' The backup mode is kept as text, and a missing key takes the built-in mode label.
            LOC_Str_bak_mode = IIf(sys_var <> "-987654321", sys_var, "覆盖")
            '
            sys_var = Get_para_val("删除早期备份文件")
            ' IIf evaluates both branches, so CInt(sys_var) runs even when the key is missing.
            ' CInt("-987654321") fits in an Integer, so that case does not throw. A stored value
            ' that is not numeric does throw; control then jumps to the Catch and every setting
            ' after this line stays unassigned. CInt of a text such as "2.5" rounds to even and
            ' gives 2.
            LOC_Int_Bak_new_del_flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("删除早期备份文件_天数")
            ' Example: a stored "15" gives CInt 15 and then Val 15. With no row, the IIf result is
            ' the default 30, and the CInt of the sentinel that IIf also computes is thrown away.
            LOC_Int_Bak_new_del_day = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 30))
            '
            sys_var = Get_para_val("服务器密码")
            ' This 服务器密码 row is read as plain text from 新系统信息. It is separate from the row of the
            ' same name in 新系统设置.
            LOC_Str_reg_num2 = IIf(sys_var <> "-987654321", sys_var, "")
            '---------------------软件参数设置------------------------------
            sys_var = Get_para_val("首次运行")
            ' CInt does not treat an empty stored 值 as a number. An empty row for this key, or for
            ' any other key converted with CInt, therefore also sends the load to the Catch.
            LOC_Int_first_run = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            sys_var = Get_para_val("显示tooltip")
            ' This line passes sys_var straight to Val, with no CInt as the other numeric settings
            ' use. A non-numeric value therefore becomes 0 instead of throwing. Val("12abc") gives
            ' 12.
            LOC_Int_disptooltip = Val(IIf(sys_var <> "-987654321", sys_var, 1))
            '=========选择和查询字典表
            sys_var = Get_para_val("产品查询默认的排序_主")
            ' The primary product sort defaults to the 产品编号 column name, and the secondary sort
            ' below defaults to "".
            LOC_Str_default_DOC_FIND_Sort_Main = IIf(sys_var <> "-987654321", sys_var, "产品编号")
            sys_var = Get_para_val("产品查询默认的排序_次")
            LOC_Str_default_DOC_FIND_Sort_Sec = IIf(sys_var <> "-987654321", sys_var, "")
            sys_var = Get_para_val("机器编号")
            ' Kept as text, so a value such as "01" keeps its leading zero. An Integer conversion
            ' would have turned it into 1.
            OC_Curr_jqbh = IIf(sys_var <> "-987654321", sys_var, "01")
            '===========
            '导入导出所在的文件夹
            sys_var = Get_para_val("默认导入导出文件所在的路径")
            ' Like 数据库路径, the import and export folder falls back to the executable's folder when
            ' no row exists.
            LOC_Str_default_File_Path = IIf(sys_var <> "-987654321", sys_var, Application.StartupPath)
            '
            LOC_Str_PrnFile_Cgxj = Get_para_val("打印格式文件_采购询价")
            ' The print file settings use the variable itself as the scratch value. The previous
            ' line leaves it holding the raw lookup, which may be the sentinel, and this line
            ' replaces the sentinel with the default file name.
            LOC_Str_PrnFile_Cgxj = IIf(LOC_Str_PrnFile_Cgxj <> "-987654321", LOC_Str_PrnFile_Cgxj, "打印格式_采购询价.frx")
            '
            LOC_Str_PrnFile_Cght = Get_para_val("打印格式文件_采购合同")
            ' Each default print file is a bare file name with no folder part. It is built from
            ' the prefix 打印格式_ and the document name.
            LOC_Str_PrnFile_Cght = IIf(LOC_Str_PrnFile_Cght <> "-987654321", LOC_Str_PrnFile_Cght, "打印格式_采购合同.frx")
            '
            LOC_Str_PrnFile_Cgdd = Get_para_val("打印格式文件_采购订单")
            LOC_Str_PrnFile_Cgdd = IIf(LOC_Str_PrnFile_Cgdd <> "-987654321", LOC_Str_PrnFile_Cgdd, "打印格式_采购订单.frx")
            '
            LOC_Str_PrnFile_Cgdhd = Get_para_val("打印格式文件_采购到货单")
            LOC_Str_PrnFile_Cgdhd = IIf(LOC_Str_PrnFile_Cgdhd <> "-987654321", LOC_Str_PrnFile_Cgdhd, "打印格式_采购到货单.frx")
            '
            LOC_Str_PrnFile_Cgys = Get_para_val("打印格式文件_采购验收")
            LOC_Str_PrnFile_Cgys = IIf(LOC_Str_PrnFile_Cgys <> "-987654321", LOC_Str_PrnFile_Cgys, "打印格式_采购验收.frx")
            '
            LOC_Str_PrnFile_Cgrkd = Get_para_val("打印格式文件_采购入库单")
            LOC_Str_PrnFile_Cgrkd = IIf(LOC_Str_PrnFile_Cgrkd <> "-987654321", LOC_Str_PrnFile_Cgrkd, "打印格式_采购入库单.frx")
            '
            LOC_Str_PrnFile_Bsd = Get_para_val("打印格式文件_报损单")
            LOC_Str_PrnFile_Bsd = IIf(LOC_Str_PrnFile_Bsd <> "-987654321", LOC_Str_PrnFile_Bsd, "打印格式_报损单.frx")
            '
            LOC_Str_PrnFile_Bfd = Get_para_val("打印格式文件_报废单")
            LOC_Str_PrnFile_Bfd = IIf(LOC_Str_PrnFile_Bfd <> "-987654321", LOC_Str_PrnFile_Bfd, "打印格式_报废单.frx")
            '
            LOC_Str_PrnFile_Chtjd = Get_para_val("打印格式文件_调价单")
            LOC_Str_PrnFile_Chtjd = IIf(LOC_Str_PrnFile_Chtjd <> "-987654321", LOC_Str_PrnFile_Chtjd, "打印格式_调价单.frx")
            '
            LOC_Str_PrnFile_LLckd = Get_para_val("打印格式文件_领料出库单")
            ' Each print file key is the prefix 打印格式文件_ plus the document name, and write_gsxx
            ' saves it under the same text. Both lists must change together.
            LOC_Str_PrnFile_LLckd = IIf(LOC_Str_PrnFile_LLckd <> "-987654321", LOC_Str_PrnFile_LLckd, "打印格式_领料出库单.frx")
            '
            LOC_Str_PrnFile_xtzhd = Get_para_val("打印格式文件_形态转换单")
            LOC_Str_PrnFile_xtzhd = IIf(LOC_Str_PrnFile_xtzhd <> "-987654321", LOC_Str_PrnFile_xtzhd, "打印格式_形态转换单.frx")
            '
            LOC_Str_PrnFile_Pdd = Get_para_val("打印格式文件_盘点单")
            LOC_Str_PrnFile_Pdd = IIf(LOC_Str_PrnFile_Pdd <> "-987654321", LOC_Str_PrnFile_Pdd, "打印格式_盘点单.frx")
            '
            LOC_Str_PrnFile_scrkdhd = Get_para_val("打印格式文件_生产到货单")
            LOC_Str_PrnFile_scrkdhd = IIf(LOC_Str_PrnFile_scrkdhd <> "-987654321", LOC_Str_PrnFile_scrkdhd, "打印格式_生产到货单.frx")
            '
            LOC_Str_PrnFile_scrkys = Get_para_val("打印格式文件_生产验收单")
            LOC_Str_PrnFile_scrkys = IIf(LOC_Str_PrnFile_scrkys <> "-987654321", LOC_Str_PrnFile_scrkys, "打印格式_生产验收单.frx")
            '
            LOC_Str_PrnFile_Scrkd = Get_para_val("打印格式文件_生产入库单")
            ' The stored file names are neither converted nor checked here, so a name that points
            ' to a missing file still loads as it is.
            LOC_Str_PrnFile_Scrkd = IIf(LOC_Str_PrnFile_Scrkd <> "-987654321", LOC_Str_PrnFile_Scrkd, "打印格式_生产入库单.frx")
            '
            LOC_Str_PrnFile_Scrwd = Get_para_val("打印格式文件_生产任务单")
            LOC_Str_PrnFile_Scrwd = IIf(LOC_Str_PrnFile_Scrwd <> "-987654321", LOC_Str_PrnFile_Scrwd, "打印格式_生产任务单.frx")
            '
            LOC_Str_PrnFile_Sclcb = Get_para_val("打印格式文件_生产流程表")
            LOC_Str_PrnFile_Sclcb = IIf(LOC_Str_PrnFile_Sclcb <> "-987654321", LOC_Str_PrnFile_Sclcb, "打印格式_生产流程表.frx")
            '
            LOC_Str_PrnFile_Wjgckd = Get_para_val("打印格式文件_外加工出库单")
            LOC_Str_PrnFile_Wjgckd = IIf(LOC_Str_PrnFile_Wjgckd <> "-987654321", LOC_Str_PrnFile_Wjgckd, "打印格式_外加工出库单.frx")
            '
            LOC_Str_PrnFile_wjgdhd = Get_para_val("打印格式文件_外加工到货单")
            LOC_Str_PrnFile_wjgdhd = IIf(LOC_Str_PrnFile_wjgdhd <> "-987654321", LOC_Str_PrnFile_wjgdhd, "打印格式_外加工到货单.frx")
            '
            LOC_Str_PrnFile_wjgys = Get_para_val("打印格式文件_外加工验收单")
            LOC_Str_PrnFile_wjgys = IIf(LOC_Str_PrnFile_wjgys <> "-987654321", LOC_Str_PrnFile_wjgys, "打印格式_外加工验收单.frx")
            '
            LOC_Str_PrnFile_Wjgrkd = Get_para_val("打印格式文件_外加工入库单")
            LOC_Str_PrnFile_Wjgrkd = IIf(LOC_Str_PrnFile_Wjgrkd <> "-987654321", LOC_Str_PrnFile_Wjgrkd, "打印格式_外加工入库单.frx")
            '
            LOC_Str_PrnFile_Xsbj = Get_para_val("打印格式文件_销售报价")
            LOC_Str_PrnFile_Xsbj = IIf(LOC_Str_PrnFile_Xsbj <> "-987654321", LOC_Str_PrnFile_Xsbj, "打印格式_销售报价.frx")
            '
            LOC_Str_PrnFile_Xsckd = Get_para_val("打印格式文件_销售出库单")
            LOC_Str_PrnFile_Xsckd = IIf(LOC_Str_PrnFile_Xsckd <> "-987654321", LOC_Str_PrnFile_Xsckd, "打印格式_销售出库单.frx")
            '
            LOC_Str_PrnFile_Xsdd = Get_para_val("打印格式文件_销售订单")
            LOC_Str_PrnFile_Xsdd = IIf(LOC_Str_PrnFile_Xsdd <> "-987654321", LOC_Str_PrnFile_Xsdd, "打印格式_销售订单.frx")
            '
            LOC_Str_PrnFile_Xsht = Get_para_val("打印格式文件_销售合同")
            LOC_Str_PrnFile_Xsht = IIf(LOC_Str_PrnFile_Xsht <> "-987654321", LOC_Str_PrnFile_Xsht, "打印格式_销售合同.frx")
            '
            LOC_Str_PrnFile_Zcd = Get_para_val("打印格式文件_转仓单")
            LOC_Str_PrnFile_Zcd = IIf(LOC_Str_PrnFile_Zcd <> "-987654321", LOC_Str_PrnFile_Zcd, "打印格式_转仓单.frx")
            '
            LOC_Str_PrnFile_Qtsr = Get_para_val("打印格式文件_其它收入")
            LOC_Str_PrnFile_Qtsr = IIf(LOC_Str_PrnFile_Qtsr <> "-987654321", LOC_Str_PrnFile_Qtsr, "打印格式_其它收入.frx")
            '
            LOC_Str_PrnFile_Fyzc = Get_para_val("打印格式文件_费用支出")
            LOC_Str_PrnFile_Fyzc = IIf(LOC_Str_PrnFile_Fyzc <> "-987654321", LOC_Str_PrnFile_Fyzc, "打印格式_费用支出.frx")
            '
            LOC_Str_PrnFile_Skd = Get_para_val("打印格式文件_收款单")
            LOC_Str_PrnFile_Skd = IIf(LOC_Str_PrnFile_Skd <> "-987654321", LOC_Str_PrnFile_Skd, "打印格式_收款单.frx")
            '
            LOC_Str_PrnFile_Fkd = Get_para_val("打印格式文件_付款单")
            LOC_Str_PrnFile_Fkd = IIf(LOC_Str_PrnFile_Fkd <> "-987654321", LOC_Str_PrnFile_Fkd, "打印格式_付款单.frx")
            '
            LOC_Str_PrnFile_Wtwjgd = Get_para_val("打印格式文件_委托外加工单")
            LOC_Str_PrnFile_Wtwjgd = IIf(LOC_Str_PrnFile_Wtwjgd <> "-987654321", LOC_Str_PrnFile_Wtwjgd, "打印格式_委托外加工单.frx")
            '
            LOC_Str_PrnFile_JR = Get_para_val("打印格式文件_借入")
            ' The four 借入 and 借出 print files follow the same two-step pattern as the print files
            ' above.
            LOC_Str_PrnFile_JR = IIf(LOC_Str_PrnFile_JR <> "-987654321", LOC_Str_PrnFile_JR, "打印格式_借入.frx")
            '
            LOC_Str_PrnFile_JRHH = Get_para_val("打印格式文件_借入还回")
            LOC_Str_PrnFile_JRHH = IIf(LOC_Str_PrnFile_JRHH <> "-987654321", LOC_Str_PrnFile_JRHH, "打印格式_借入还回.frx")
            '
            LOC_Str_PrnFile_JC = Get_para_val("打印格式文件_借出")
            LOC_Str_PrnFile_JC = IIf(LOC_Str_PrnFile_JC <> "-987654321", LOC_Str_PrnFile_JC, "打印格式_借出.frx")
            '
            LOC_Str_PrnFile_JCHH = Get_para_val("打印格式文件_借出还回")
            LOC_Str_PrnFile_JCHH = IIf(LOC_Str_PrnFile_JCHH <> "-987654321", LOC_Str_PrnFile_JCHH, "打印格式_借出还回.frx")
            '--------------------------------------------------------------
            LOC_Str_PrnFile_khbq = CStr(Get_para_val("打印格式文件_客户标签"))
            LOC_Str_PrnFile_khbq = IIf(LOC_Str_PrnFile_khbq <> "-987654321", LOC_Str_PrnFile_khbq, "打印格式_客户标签.frx")

            LOC_Str_PrnFile_qtrk = Get_para_val("打印格式文件_其它入库")
            LOC_Str_PrnFile_qtrk = IIf(LOC_Str_PrnFile_qtrk <> "-987654321", LOC_Str_PrnFile_qtrk, "打印格式_其它入库.frx")
            '
            LOC_Str_PrnFile_qtck = Get_para_val("打印格式文件_其它出库")
            LOC_Str_PrnFile_qtck = IIf(LOC_Str_PrnFile_qtck <> "-987654321", LOC_Str_PrnFile_qtck, "打印格式_其它出库.frx")
            ''
            LOC_Str_PrnFile_Report = CStr(Get_para_val("打印格式文件_查询报表"))
            LOC_Str_PrnFile_Report = IIf(LOC_Str_PrnFile_Report <> "-987654321", LOC_Str_PrnFile_Report, "打印格式_查询报表.frx")

            LOC_Str_PrnFile_Cpbq = CStr(Get_para_val("打印格式文件_产品标签"))
            ' Unlike the other print files, the product label default is not named after its key.
            ' It is one specific label layout file.
            LOC_Str_PrnFile_Cpbq = IIf(LOC_Str_PrnFile_Cpbq <> "-987654321", LOC_Str_PrnFile_Cpbq, "打印格式_标签_A4_210x297_7行2列_14个.frx")

            '---------------------数值设置------------------------------
            sys_var = Get_para_val("查看上一张下一张单据使用新窗口打开单据")
            ' The numeric settings from here on use the same Val, IIf and CInt pattern as the
            ' earlier numeric keys. This one defaults to 1.
            LOC_Int_LookNextDj_New_Window_Open = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("业务单据表格默认行数")
            ' Example: a stored "80" sets the default grid to 80 rows. A stored "3000000000" is
            ' beyond the Integer range, so CInt throws an overflow and the load stops in the
            ' Catch.
            LOC_Int_Dgv_Row_Num = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 50))
            '
            sys_var = Get_para_val("打印空白行")
            LOC_Int_Prn_Emp_Row = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            ''
            sys_var = Get_para_val("mdb自动备份")
            ' The automatic backup flag defaults to 0, and its interval on the next key defaults
            ' to 360, when the keys are absent.
            LOC_Int_Bak_auto_mode = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("mdb自动备份间隔时间")
            LOC_Int_Bak_auto_time = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 360))
            '
            sys_var = Get_para_val("选择类别自动获取新商品编号")
            ' This flag and the two name-filter flags after it default to 0 until a row stores
            ' another number.
            LOC_Int_Doc_Select_LB_Auto_Get_Spbh = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("业务单据录入产品名称会对名称的拼音首字母进行筛选")
            LOC_Int_Doc_Find_Py = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("业务单据录入产品名称会对规格型号进行筛选")
            LOC_Int_Doc_Find_Ggxh = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("软件启动_提醒_库存报警")
            ' The start-up reminder settings that follow default to 1, 0, 1, 1 and 10 in turn,
            ' each taken only when its own key is missing.
            LOC_Int_SoftStart_Tx_Kcbj = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("软件启动_提醒_待审核_软件启动")
            LOC_Int_Tx_Dsh_software_start = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("软件启动_提醒_待审核_显示无审核权限单据")
            LOC_Int_TX_Dsh_disp_Noshqx_ywdj = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("软件启动_提醒_待审核_自动刷新")
            LOC_Int_TX_Dsh_auto_refert = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("软件启动_提醒_待审核_刷新时间")
            ' Example: a stored "5" gives 5. A stored "5.5" is rounded by CInt to 6, because
            ' banker's rounding takes 5.5 to the even number 6.
            LOC_Int_TX_Dsh_auto_refert_minute = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 10))
            '
            '
            sys_var = Get_para_val("报表起始日期提前天数")
            ' With no row the report start offset is 7, and a stored number replaces it after the
            ' same CInt conversion.
            LOC_Int_Report_StartDay_BeforeNum = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 7))
            '
            sys_var = Get_para_val("库存报警_不显示当前存货仓库数量=0的产品")
            ' The three stock-alert filters all default to 1 when their keys are missing.
            LOC_Int_Kcbj_nodisp_kcsl_0 = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("库存报警_不显示产品的库存下限=0的产品")
            LOC_Int_Kcbj_nodisp_kcxx_0 = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("库存报警_不显示没有欠缺的产品")
            LOC_Int_Kcbj_nodisp_noqq = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '==========
            sys_var = Get_para_val("软件启动_提醒_交货日期_业务单据_软件启动")
            ' The delivery-date reminders default to 0 for the two start flags and to 3 for the
            ' two lead-day counts.
            LOC_Int_TX_jhrq_ywdj_software_start = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("软件启动_提醒_交货日期_业务单据_提早天数")
            LOC_Int_TX_jhrq_ywdj_day = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 3))
            '
            sys_var = Get_para_val("软件启动_提醒_交货日期_产品_软件启动")
            LOC_Int_TX_jhrq_cp_software_start = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("软件启动_提醒_交货日期_产品_提早天数")
            LOC_Int_TX_jhrq_cp_day = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 3))

            '
            LOC_Str_Prn_JE_Xsd = Get_para_val("打印金额小数点")
            ' "0.00" is a .NET numeric format string, so the default prints an amount such as 12.5
            ' as "12.50".
            LOC_Str_Prn_JE_Xsd = IIf(LOC_Str_Prn_JE_Xsd <> "-987654321", LOC_Str_Prn_JE_Xsd, "0.00")
            ' Uses the same two-step pattern as the print files. The raw lookup is stored first
            ' and replaced on the next line when it is the sentinel.
            LOC_Str_Prn_DJ_Xsd = Get_para_val("打印单价小数点")
            ' The fallback is whatever LOA_Str_dj_xsd holds now. That variable is set by
            ' Read_sysinfo, so Read_sysinfo should run before read_gsxx for this default to
            ' reflect the stored 单价小数点.
            LOC_Str_Prn_DJ_Xsd = IIf(LOC_Str_Prn_DJ_Xsd <> "-987654321", LOC_Str_Prn_DJ_Xsd, LOA_Str_dj_xsd)

            ' Raw lookup first, as with the unit-price format above.
            LOC_Str_Prn_ZK_Xsd = Get_para_val("打印折扣小数点")
            ' The fallback is the current value of OC_format_ZK_Xsd at the time this runs.
            LOC_Str_Prn_ZK_Xsd = IIf(LOC_Str_Prn_ZK_Xsd <> "-987654321", LOC_Str_Prn_ZK_Xsd, OC_format_ZK_Xsd)

            sys_var = Get_para_val("商品档案窗口尺寸_宽")
            ' A window size of 0 is what this setting holds when no width has been saved.
            LOC_Int_doc_windows_size_width = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))


            sys_var = Get_para_val("商品档案窗口尺寸_高")
            ' The height follows the same rule as the width above. Stored digits become the
            ' number, and no row gives 0.
            LOC_Int_doc_windows_size_height = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))


            LOC_Str_gxwl_select_disp_gxlist = Get_para_val("车间在线物流管理_物料查询_选择工序")
            ' A stored empty value stays empty here, because only the sentinel, which means a
            ' missing key, takes 所有工序.
            LOC_Str_gxwl_select_disp_gxlist = IIf(LOC_Str_gxwl_select_disp_gxlist <> "-987654321", LOC_Str_gxwl_select_disp_gxlist, "所有工序")

            ' The key is spelled exactly like the variable name, and write_gsxx saves it under the
            ' same spelling. Renaming one side breaks the round trip.
            LOC_str_scjhb_hide_colname = Get_para_val("LOC_str_scjhb_hide_colname")
            LOC_str_scjhb_hide_colname = IIf(LOC_str_scjhb_hide_colname <> "-987654321", LOC_str_scjhb_hide_colname, "")

            sys_var = Get_para_val("LOC_int_doc_find_dt_save")
            ' Like the column-hide key above, this key is spelled like its variable. It defaults
            ' to 0.
            LOC_int_doc_find_dt_save = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
        Catch ex As Exception
            ' Any error shows one message and leaves the remaining variables at whatever they held
            ' before the call.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is released here even after the Catch has run. The shared arrays keep
            ' whatever rows were loaded before the failure.
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the 编号 of the first 门店信息 row with this exact 名称. It returns "" when no row matches
    ''' or on any error, and shows no message.
    ''' </summary>
    Public Function Read_StoreBh_Form_StoreName(StoreName As String) As String
        Dim SQLstr As System.Text.StringBuilder
        ' Starting at Nothing lets the Finally block skip Close when the query throws before a
        ' reader exists.
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        Dim sys_var As String
        Try
            ' Doubling single quotes keeps a name like a'b inside one SQL string literal.
            Call CNmain.RunSql("select 编号 from 门店信息 where 名称='" & Replace(StoreName, "'", "''") & "'", thisdr)
            '
            If thisdr.HasRows = True Then
                ' Only the first row is read. When several stores share the name, the one the
                ' query returns first supplies the 编号.
                thisdr.Read()
                ' The field goes through OC_DbFiledVal_Ret_StrVal instead of the direct String
                ' conversion the parameter reads use.
                Return OC_DbFiledVal_Ret_StrVal(thisdr("编号"))
            Else
                ' Reached when the query ran but matched no row.
                Return ""
            End If
            '
        Catch ex As Exception
            ' Any exception, including a failed query, also yields "" with no message, so callers
            ' get the same result as for an unknown name.
            Return ""
        Finally
            ' Closing in Finally also covers the two Return paths above.
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Copies the module variables into the shared arrays, numbering from 1, and then saves each
    ''' pair to 新系统信息. Key spellings must match read_gsxx; a key left out of this list keeps
    ''' whatever row is already stored.
    ''' </summary>
    Public Sub write_gsxx()
        Dim SQLcmd As OleDb.OleDbCommand
        '
        i = 0
        ' Incrementing before each assignment makes the first entry index 1, matching the layout
        ' read_gsxx produces. Every entry below repeats the same three steps: bump i, set the
        ' name, set the value.
        i = i + 1
        ' Saving writes every listed key, including those read_gsxx filled from defaults. After
        ' one save those defaults become stored rows, and a later change to a default in read_gsxx
        ' no longer reaches them.
        Para_Item_name(i) = "公司名称"
        Para_Item_val(i) = LOC_Str_gsmc
        i = i + 1
        Para_Item_name(i) = "公司地址"
        Para_Item_val(i) = LOC_Str_gsdz
        i = i + 1
        Para_Item_name(i) = "联系人"
        Para_Item_val(i) = LOC_Str_gslxr
        i = i + 1
        Para_Item_name(i) = "电话"
        Para_Item_val(i) = LOC_Str_gsdh
        i = i + 1
        Para_Item_name(i) = "传真"
        Para_Item_val(i) = LOC_Str_gscz
        i = i + 1
        Para_Item_name(i) = "手机"
        Para_Item_val(i) = LOC_Str_gssj
        i = i + 1
        Para_Item_name(i) = "email"
        Para_Item_val(i) = LOC_Str_gse_mail

        i = i + 1
        Para_Item_name(i) = "http"
        Para_Item_val(i) = LOC_Str_gshttp
        i = i + 1
        Para_Item_name(i) = "帐号"
        Para_Item_val(i) = LOC_Str_gszh
        i = i + 1
        Para_Item_name(i) = "税号"
        Para_Item_val(i) = LOC_Str_gssh
        i = i + 1
        Para_Item_name(i) = "开户行"
        Para_Item_val(i) = LOC_Str_gskhh
        '
        i = i + 1
        Para_Item_name(i) = "备份数据库路径"
        ' Position in this list only sets the save order. read_gsxx finds values by name, so the
        ' backup path coming before DbType here has no effect on reading.
        Para_Item_val(i) = LOC_Str_bakdbpath
        '数据库类型
        i = i + 1
        Para_Item_name(i) = "DbType"
        Para_Item_val(i) = LOC_Str_DbType
        '数据库路径
        i = i + 1
        Para_Item_name(i) = "数据库路径"
        Para_Item_val(i) = LOC_Str_dbpath
        '
        i = i + 1
        Para_Item_name(i) = "SQLServerName"
        Para_Item_val(i) = LOC_Str_SQLServerName
        '
        i = i + 1
        Para_Item_name(i) = "SQLDBname"
        Para_Item_val(i) = LOC_Str_SQLDBname
        '
        i = i + 1
        Para_Item_name(i) = "SQLUsername"
        Para_Item_val(i) = LOC_Str_SQLUsername
        '
        i = i + 1
        Para_Item_name(i) = "SQLPassword"
        ' The SQL Server password is saved as plain text, matching how read_gsxx reads it back.
        Para_Item_val(i) = LOC_Str_SQLPassword
        '
        i = i + 1
        Para_Item_name(i) = "备份方式"
        Para_Item_val(i) = LOC_Str_bak_mode
        '
        i = i + 1
        Para_Item_name(i) = "删除早期备份文件"
        ' Integer ToString gives plain digits such as "30", which the CInt in read_gsxx turns back
        ' into 30.
        Para_Item_val(i) = LOC_Int_Bak_new_del_flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "删除早期备份文件_天数"
        ' Saved as digits, which the CInt in read_gsxx parses back into the same day count.
        Para_Item_val(i) = LOC_Int_Bak_new_del_day.ToString
        '
        i = i + 1
        Para_Item_name(i) = "服务器密码"
        Para_Item_val(i) = LOC_Str_reg_num2
        '-----------------------------为软件设置默认值-------------                '
        i = i + 1
        Para_Item_name(i) = "首次运行"
        ' The second ToString returns the same text as the first.
        Para_Item_val(i) = LOC_Int_first_run.ToString.ToString
        i = i + 1
        Para_Item_name(i) = "显示tooltip"
        Para_Item_val(i) = LOC_Int_disptooltip.ToString
        '===
        i = i + 1
        Para_Item_name(i) = "产品查询默认的排序_主"
        ' Calling ToString needs LOC_Str_default_DOC_FIND_Sort_Main to be set. read_gsxx sets it
        ' once its load gets past that key.
        Para_Item_val(i) = LOC_Str_default_DOC_FIND_Sort_Main.ToString
        i = i + 1
        Para_Item_name(i) = "产品查询默认的排序_次"
        Para_Item_val(i) = LOC_Str_default_DOC_FIND_Sort_Sec.ToString
        i = i + 1
        Para_Item_name(i) = "机器编号"
        Para_Item_val(i) = OC_Curr_jqbh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "默认导入导出文件所在的路径"
        Para_Item_val(i) = LOC_Str_default_File_Path
        ''        
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购询价"
        ' The print file names are assigned without ToString, so a Nothing variable puts Nothing
        ' into the array here instead of throwing.
        Para_Item_val(i) = LOC_Str_PrnFile_Cgxj
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购合同"
        Para_Item_val(i) = LOC_Str_PrnFile_Cght
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购订单"
        Para_Item_val(i) = LOC_Str_PrnFile_Cgdd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购到货单"
        Para_Item_val(i) = LOC_Str_PrnFile_Cgdhd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购验收"
        Para_Item_val(i) = LOC_Str_PrnFile_Cgys
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_采购入库单"
        Para_Item_val(i) = LOC_Str_PrnFile_Cgrkd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_报损单"
        Para_Item_val(i) = LOC_Str_PrnFile_Bsd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_报废单"
        Para_Item_val(i) = LOC_Str_PrnFile_Bfd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_调价单"
        Para_Item_val(i) = LOC_Str_PrnFile_Chtjd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_领料出库单"
        Para_Item_val(i) = LOC_Str_PrnFile_LLckd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_形态转换单"
        Para_Item_val(i) = LOC_Str_PrnFile_xtzhd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_盘点单"
        Para_Item_val(i) = LOC_Str_PrnFile_Pdd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_生产到货单"
        Para_Item_val(i) = LOC_Str_PrnFile_scrkdhd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_生产验收单"
        Para_Item_val(i) = LOC_Str_PrnFile_scrkys
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_生产入库单"
        Para_Item_val(i) = LOC_Str_PrnFile_Scrkd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_生产任务单"
        Para_Item_val(i) = LOC_Str_PrnFile_Scrwd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_生产流程表"
        Para_Item_val(i) = LOC_Str_PrnFile_Sclcb
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_外加工出库单"
        Para_Item_val(i) = LOC_Str_PrnFile_Wjgckd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_外加工到货单"
        Para_Item_val(i) = LOC_Str_PrnFile_wjgdhd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_外加工验收单"
        Para_Item_val(i) = LOC_Str_PrnFile_wjgys
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_外加工入库单"
        Para_Item_val(i) = LOC_Str_PrnFile_Wjgrkd
        '--------------------------------------------------------------
        i = i + 1
        Para_Item_name(i) = "打印格式文件_销售报价"
        Para_Item_val(i) = LOC_Str_PrnFile_Xsbj
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_销售出库单"
        Para_Item_val(i) = LOC_Str_PrnFile_Xsckd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_销售订单"
        Para_Item_val(i) = LOC_Str_PrnFile_Xsdd
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_销售合同"
        Para_Item_val(i) = LOC_Str_PrnFile_Xsht
        '
        i = i + 1
        Para_Item_name(i) = "打印格式文件_转仓单"
        Para_Item_val(i) = LOC_Str_PrnFile_Zcd
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_其它收入"
        Para_Item_val(i) = LOC_Str_PrnFile_Qtsr
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_费用支出"
        Para_Item_val(i) = LOC_Str_PrnFile_Fyzc
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_收款单"
        Para_Item_val(i) = LOC_Str_PrnFile_Skd
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_付款单"
        Para_Item_val(i) = LOC_Str_PrnFile_Fkd
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_委托外加工单"
        Para_Item_val(i) = LOC_Str_PrnFile_Wtwjgd
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_借入"
        Para_Item_val(i) = LOC_Str_PrnFile_JR
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_借入还回"
        Para_Item_val(i) = LOC_Str_PrnFile_JRHH
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_借出"
        Para_Item_val(i) = LOC_Str_PrnFile_JC
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_借出还回"
        Para_Item_val(i) = LOC_Str_PrnFile_JCHH
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_客户标签"
        ' This entry uses ToString, so unlike its neighbours it needs LOC_Str_PrnFile_khbq to be
        ' set before saving.
        Para_Item_val(i) = LOC_Str_PrnFile_khbq.ToString

        i = i + 1
        Para_Item_name(i) = "打印格式文件_其它入库"
        Para_Item_val(i) = LOC_Str_PrnFile_qtrk
        ''
        i = i + 1
        Para_Item_name(i) = "打印格式文件_其它出库"
        Para_Item_val(i) = LOC_Str_PrnFile_qtck
        ''==                  
        i = i + 1
        Para_Item_name(i) = "打印格式文件_查询报表"
        Para_Item_val(i) = LOC_Str_PrnFile_Report
        ''==                  
        i = i + 1
        Para_Item_name(i) = "打印格式文件_产品标签"
        Para_Item_val(i) = LOC_Str_PrnFile_Cpbq
        ''==                 
        i = i + 1
        Para_Item_name(i) = "查看上一张下一张单据使用新窗口打开单据"
        ' These three Integer settings are converted to String implicitly when assigned.
        Para_Item_val(i) = LOC_Int_LookNextDj_New_Window_Open

        i = i + 1
        Para_Item_name(i) = "业务单据表格默认行数"
        Para_Item_val(i) = LOC_Int_Dgv_Row_Num

        i = i + 1
        Para_Item_name(i) = "打印空白行"
        Para_Item_val(i) = LOC_Int_Prn_Emp_Row
        ''
        i = i + 1
        Para_Item_name(i) = "mdb自动备份"
        ' The remaining integer settings use an explicit ToString, which gives the same digits as
        ' the implicit conversion used just above.
        Para_Item_val(i) = LOC_Int_Bak_auto_mode.ToString
        '
        i = i + 1
        Para_Item_name(i) = "mdb自动备份间隔时间"
        Para_Item_val(i) = LOC_Int_Bak_auto_time.ToString
        '
        i = i + 1
        Para_Item_name(i) = "选择类别自动获取新商品编号"
        Para_Item_val(i) = LOC_Int_Doc_Select_LB_Auto_Get_Spbh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "业务单据录入产品名称会对名称的拼音首字母进行筛选"
        Para_Item_val(i) = LOC_Int_Doc_Find_Py.ToString
        '
        i = i + 1
        Para_Item_name(i) = "业务单据录入产品名称会对规格型号进行筛选"
        Para_Item_val(i) = LOC_Int_Doc_Find_Ggxh.ToString

        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_库存报警"
        Para_Item_val(i) = LOC_Int_SoftStart_Tx_Kcbj.ToString


        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_待审核_软件启动"
        Para_Item_val(i) = LOC_Int_Tx_Dsh_software_start.ToString
        '
        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_待审核_显示无审核权限单据"
        Para_Item_val(i) = LOC_Int_TX_Dsh_disp_Noshqx_ywdj.ToString
        '
        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_待审核_自动刷新"
        Para_Item_val(i) = LOC_Int_TX_Dsh_auto_refert.ToString
        '
        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_待审核_刷新时间"
        Para_Item_val(i) = LOC_Int_TX_Dsh_auto_refert_minute.ToString
        '
        i = i + 1
        Para_Item_name(i) = "报表起始日期提前天数"
        Para_Item_val(i) = LOC_Int_Report_StartDay_BeforeNum.ToString
        '
        i = i + 1
        Para_Item_name(i) = "库存报警_不显示当前存货仓库数量=0的产品"
        Para_Item_val(i) = LOC_Int_Kcbj_nodisp_kcsl_0.ToString
        '
        i = i + 1
        Para_Item_name(i) = "库存报警_不显示产品的库存下限=0的产品"
        Para_Item_val(i) = LOC_Int_Kcbj_nodisp_kcxx_0.ToString
        '
        i = i + 1
        Para_Item_name(i) = "库存报警_不显示没有欠缺的产品"
        Para_Item_val(i) = LOC_Int_Kcbj_nodisp_noqq.ToString
        '=========================================================
        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_交货日期_业务单据_软件启动"
        Para_Item_val(i) = LOC_Int_TX_jhrq_ywdj_software_start.ToString

        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_交货日期_业务单据_提早天数"
        Para_Item_val(i) = LOC_Int_TX_jhrq_ywdj_day.ToString

        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_交货日期_产品_软件启动"
        Para_Item_val(i) = LOC_Int_TX_jhrq_cp_software_start.ToString

        i = i + 1
        Para_Item_name(i) = "软件启动_提醒_交货日期_产品_提早天数"
        Para_Item_val(i) = LOC_Int_TX_jhrq_cp_day.ToString


        ''
        i = i + 1
        Para_Item_name(i) = "打印金额小数点"
        Para_Item_val(i) = LOC_Str_Prn_JE_Xsd.ToString
        ' Filling a null with the unit-price format lets the ToString below run without a null
        ' reference.
        If Information.IsNothing(LOC_Str_Prn_DJ_Xsd) Then LOC_Str_Prn_DJ_Xsd = LOA_Str_dj_xsd
        i = i + 1
        Para_Item_name(i) = "打印单价小数点"
        ' The line before the name fills a Nothing unit-price format, so the value reaching this
        ' ToString is not Nothing.
        Para_Item_val(i) = LOC_Str_Prn_DJ_Xsd.ToString

        i = i + 1
        Para_Item_name(i) = "打印折扣小数点"
        ' No fill is done for the discount format, so LOC_Str_Prn_ZK_Xsd must hold a value here.
        ' read_gsxx sets it from OC_format_ZK_Xsd when no row exists.
        Para_Item_val(i) = LOC_Str_Prn_ZK_Xsd.ToString


        i = i + 1
        Para_Item_name(i) = "商品档案窗口尺寸_宽"
        Para_Item_val(i) = LOC_Int_doc_windows_size_width.ToString

        i = i + 1
        Para_Item_name(i) = "商品档案窗口尺寸_高"
        Para_Item_val(i) = LOC_Int_doc_windows_size_height.ToString

        ' Null and empty both become "所有工序", the same default read_gsxx applies when the key is
        ' missing.
        If Information.IsNothing(LOC_Str_gxwl_select_disp_gxlist) Then LOC_Str_gxwl_select_disp_gxlist = "所有工序"
        If LOC_Str_gxwl_select_disp_gxlist = "" Then LOC_Str_gxwl_select_disp_gxlist = "所有工序"

        i = i + 1
        Para_Item_name(i) = "车间在线物流管理_物料查询_选择工序"
        Para_Item_val(i) = LOC_Str_gxwl_select_disp_gxlist.ToString

        i = i + 1
        Para_Item_name(i) = "LOC_str_scjhb_hide_colname"
        ' Needs LOC_str_scjhb_hide_colname to be set. read_gsxx sets it by falling back to "" when
        ' no row exists.
        Para_Item_val(i) = LOC_str_scjhb_hide_colname.ToString

        i = i + 1
        Para_Item_name(i) = "LOC_int_doc_find_dt_save"
        ' This is the last entry, and its index becomes Para_Item_n on the next line.
        Para_Item_val(i) = LOC_int_doc_find_dt_save.ToString

        '===========
        Para_Item_n = i
        ' The first statement that throws ends the loop. Rows saved before it stay written, and
        ' the rest are not saved.
        Try
            ' The loop stops at Para_Item_n, so slots beyond it left over from an earlier, longer
            ' list are not saved.
            For j As Integer = 1 To Para_Item_n
                '先尝试更新
                SQLstr = New System.Text.StringBuilder
                ' Update first and insert only when no row changed, so each name ends up with a
                ' row either way. The update touches every row with that name, so duplicates all
                ' receive the same value.
                SQLstr.Append("update  [新系统信息] set 值 = '" & Replace(Para_Item_val(j), "'", "''") & "' where 参数名='" & Replace(Para_Item_name(j), "'", "''") & "'")
                ' Declaring with "= 0" resets the count on each pass. A plain Dim inside a VB loop
                ' would keep the value from the previous row.
                Dim updatecount As Integer = 0
                ' The code treats the integer this RunSql overload fills in as the number of rows
                ' the update changed.
                CNsys.RunSql(SQLstr.ToString, updatecount)
                ' An updatecount of 0 means no row with this name exists yet.
                If updatecount < 1 Then
                    ' A fresh builder is needed here, because Append on the old one would add the
                    ' insert after the update text.
                    SQLstr = New System.Text.StringBuilder
                    SQLstr.Append("insert into  [新系统信息] (参数名,值) values ('" & Replace(Para_Item_name(j), "'", "''") & "','" & Replace(Para_Item_val(j), "'", "''") & "')")
                    ' The insert uses the RunSql overload without a count, so how many rows it
                    ' added is not checked.
                    CNsys.RunSql(SQLstr.ToString)
                End If
            Next
        Catch ex As Exception
            ' Shows the message from the first statement that fails. The Sub then returns
            ' normally, so the caller cannot tell a partial save from a full one.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Reads one value from 新系统信息. A missing row returns "". That is the same result as a stored
    ''' empty value, so callers cannot tell the two apart.
    ''' </summary>
    Public Function Read_gsxx_simp_para(Para_name As String) As String
        Dim SQLstr As System.Text.StringBuilder
        ' Starting at Nothing lets the Finally block tell whether a reader was ever opened.
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        Dim sys_var As String

        Try
            ' The name goes into the WHERE text with its quotes doubled, so only rows whose 参数名
            ' equals it exactly come back.
            Call CNsys.RunSql("select 参数名,值 from 新系统信息 where 参数名='" & Replace(Para_name, "'", "''") & "'", thisdr)

            ' Checking HasRows first means Read is never called on an empty result.
            If thisdr.HasRows = False Then Return ""
            '
            thisdr.Read()
            ' Only the first matching row is read. A null 值 fails this conversion and ends in the
            ' Catch, which also returns "".
            Return CType(thisdr("值"), String)

        Catch ex As Exception
            ' An error shows a message before returning "", unlike the store-number lookup, which
            ' returns "" without one.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            ' Closing in Finally also releases the reader on the early Return "" path.
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Saves one pair with the same update-then-insert rule as write_gsxx. It returns False after
    ''' showing the error.
    ''' </summary>
    Public Function write_gsxx_simp_para(Para_name As String, Para_Val As String) As Boolean
        Dim SQLcmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

        Try
            ' This uses the module-level builder that write_gsxx also uses, so the two must not
            ' run at the same time.
            SQLstr = New System.Text.StringBuilder
            SQLstr.Append("update  [新系统信息] set 值 = '" & Replace(Para_Val, "'", "''") & "' where 参数名='" & Replace(Para_name, "'", "''") & "'")
            Dim updatecount As Integer
            ' updatecount starts at 0, so an update that reports nothing leads to an insert.
            CNsys.RunSql(SQLstr.ToString, updatecount)
            If updatecount < 1 Then
                SQLstr = New System.Text.StringBuilder
                SQLstr.Append("insert into  [新系统信息] (参数名,值) values ('" & Replace(Para_name, "'", "''") & "','" & Replace(Para_Val, "'", "''") & "')")
                ' Runs only when the update changed no row, so this function does not add a second
                ' row for a name that already has one.
                CNsys.RunSql(SQLstr.ToString)
            End If
            '
            write_gsxx_simp_para = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' The caller receives False after the message box closes.
            write_gsxx_simp_para = False
        End Try
    End Function

    '
    Public Sub Read_sysinfo()
        ' Read_sysinfo loads 新系统设置 through CNmain into the same shared arrays read_gsxx uses. It
        ' then sets each LOA variable, using the default beside it when the key is missing.
        Dim SQLstr As System.Text.StringBuilder
        '
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        Dim SysType, sys_var As String
        '
        Try
            Call CNmain.RunSql("select 参数名,值 from 新系统设置", thisdr)

            i = 0
            While thisdr.Read
                i = i + 1
                ' This load overwrites whatever read_gsxx left in the shared arrays, so
                ' Get_para_val below sees only 新系统设置 rows.
                Para_Item_name(i) = thisdr("参数名")
                Para_Item_val(i) = thisdr("值")
            End While
            Para_Item_n = i
            '
            sys_var = Get_para_val("新增产品名称相同提醒")
            ' Flags in this table use the same Val, IIf and CInt pattern as read_gsxx. This one
            ' defaults to 1.
            LOA_Int_Cpmcxttx = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))

            '
            sys_var = Get_para_val("是否使用单位2")
            ' The unit-2, batch, tax and discount flags that follow default to 0 when absent.
            LOA_Int_Dw2_Use_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("是否启用批次功能")
            LOA_Int_PC_Use_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("采购业务使用税率")
            LOA_Int_SuiLi_Use_Cg_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("销售业务使用税率")
            LOA_Int_SuiLi_Use_Xs_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("采购业务使用折扣")
            LOA_Int_ZK_Use_Cg_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("销售业务使用折扣")
            LOA_Int_ZK_Use_Xs_Flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            '
            sys_var = Get_para_val("单价小数点")
            ' read_gsxx and Read_DGV_Alig_Format_Width both use this value, so it should be loaded
            ' before them.
            LOA_Str_dj_xsd = IIf(sys_var <> "-987654321", sys_var, "0.00")

            sys_var = Get_para_val("数量小数点")
            ' "0.########" shows up to eight decimals and drops trailing zeros, so 12.5 prints as
            ' "12.5" and 3 prints as "3".
            OC_format_Num = IIf(sys_var <> "-987654321", sys_var, "0.########")


            '
            sys_var = Get_para_val("销售库存不足提醒")
            LOA_Int_xskcbztx = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))

            sys_var = Get_para_val("期初建帐")
            LOA_Int_qcjz_flag = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            '
            sys_var = Get_para_val("软件编号")
            ' Kept as text, so the default "000" keeps all three zeros.
            LOA_Str_softcode = IIf(sys_var <> "-987654321", sys_var, "000")
            ''
            sys_var = Get_para_val("服务器密码")
            ' 服务器密码 exists in both tables. This one feeds LOA_Str_reg_num, while the 新系统信息 copy
            ' feeds LOC_Str_reg_num2, and the two are saved separately.
            LOA_Str_reg_num = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("提示")
            ' Get_para_val returns the first 提示 row even when it is empty, whereas
            ' Read_sysinfo_simp_para skips empty 提示 rows. The two can therefore disagree when
            ' several rows exist.
            LOA_Str_Soft_Open_Prompt_Text = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("单据编号每天从1开始")
            ' The default here is 10 rather than the 0 or 1 most flags use, and Val(10) gives 10.
            LOA_Int_Djbh_Rq_From1_Start = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 10))

            sys_var = Get_para_val("业务单据审核要求引用订单为审核")
            LOA_Int_ywdj_SH_Check_DD_State = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            ''
            sys_var = Get_para_val("业务单据引用订单产品数超出提醒")
            LOA_Int_ywdj_SH_Check_DD_SL = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))

            '
            sys_var = Get_para_val("采购订单的状态被更新已完成相关此订单的到货单验收单也自动置为完成状态")
            LOA_Int_cgdd_wc_update_dhdysd_wc = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 1))
            ''
            sys_var = Get_para_val("采购订单审核后自动创建新单据")
            ' The auto-create flag defaults to 0. The name of the document to create comes from
            ' the next key and is stored as text.
            LOA_Int_Cgdd_djsh_auto_creat_newdj = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("采购订单审核后自动创建新单据名称")
            LOA_Str_Cgdd_djsh_auto_creat_newdj_name = IIf(sys_var <> "-987654321", sys_var, "采购到货单")
            '
            sys_var = Get_para_val("采购到货单审核后自动创建采购验收单")
            LOA_Int_Cgdhd_djsh_auto_creat_cgysd = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("采购验收单审核后自动创建采购入库单")
            LOA_Int_Cgysd_djsh_auto_creat_cgrkd = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            '
            sys_var = Get_para_val("检查同一个任务单里采购订单产品是否有重复")
            LOA_Int_Cgdd_samp_scrwd_cp_check = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))
            ''
            sys_var = Get_para_val("消息推送_采购询价")
            ' The message push settings from here through 消息推送_其它出库 are plain text and default to
            ' "". Write_sysinfo saves them unencrypted.
            LOA_Str_sendmessage_Cgxj = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("消息推送_采购合同")
            LOA_Str_sendmessage_Cght = IIf(sys_var <> "-987654321", sys_var, "")
            '
            sys_var = Get_para_val("消息推送_采购订单")
            LOA_Str_sendmessage_Cgdd = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("消息推送_采购到货单")
            LOA_Str_sendmessage_Cgdhd = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("消息推送_采购验收")
            LOA_Str_sendmessage_Cgys = IIf(sys_var <> "-987654321", sys_var, "")
            ''
            sys_var = Get_para_val("消息推送_采购入库单")
            LOA_Str_sendmessage_Cgrkd = IIf(sys_var <> "-987654321", sys_var, "")

            ''
            sys_var = Get_para_val("消息推送_报损单")
            LOA_Str_sendmessage_Bsd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_报废单")
            LOA_Str_sendmessage_Bfd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_调价单")
            LOA_Str_sendmessage_Chtjd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_领料出库单")
            LOA_Str_sendmessage_LLckd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_盘点单")
            LOA_Str_sendmessage_Pdd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_生产到货单")
            LOA_Str_sendmessage_scrkdhd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_生产验收单")
            LOA_Str_sendmessage_scrkys = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_生产入库单")
            LOA_Str_sendmessage_Scrkd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_生产任务单")
            LOA_Str_sendmessage_Scrwd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_外加工出库单")
            LOA_Str_sendmessage_Wjgckd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_外加工到货单")
            LOA_Str_sendmessage_wjgdhd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_外加工验收单")
            LOA_Str_sendmessage_wjgys = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_外加工入库单")
            LOA_Str_sendmessage_Wjgrkd = IIf(sys_var <> "-987654321", sys_var, "")


            sys_var = Get_para_val("消息推送_销售报价")
            LOA_Str_sendmessage_Xsbj = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_销售出库单")
            LOA_Str_sendmessage_Xsckd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_销售订单")
            LOA_Str_sendmessage_Xsdd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_销售合同")
            LOA_Str_sendmessage_Xsht = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_转仓单")
            LOA_Str_sendmessage_Zcd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_委托外加工单")
            LOA_Str_sendmessage_Wtwjgd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_借入")
            LOA_Str_sendmessage_JR = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_借入还回")
            LOA_Str_sendmessage_JRHH = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_借出")
            LOA_Str_sendmessage_JC = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_借出还回")
            LOA_Str_sendmessage_JCHH = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_形态转换单")
            LOA_Str_sendmessage_Xtzhd = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_生产流程表")
            LOA_Str_sendmessage_SCLCB = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_其它收入")
            LOA_Str_sendmessage_Qtsr = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_费用支出")
            LOA_Str_sendmessage_Fyzc = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_其它入库")
            LOA_Str_sendmessage_Qtrk = IIf(sys_var <> "-987654321", sys_var, "")

            sys_var = Get_para_val("消息推送_其它出库")
            ' This is the last push setting, and like the others it is read without decryption.
            LOA_Str_sendmessage_Qtck = IIf(sys_var <> "-987654321", sys_var, "")
            '

            sys_var = Get_para_val("softid")
            ' softid is read from this table into Class_ocean.SOFTID and written back by
            ' Write_sysinfo.
            Class_ocean.SOFTID = IIf(sys_var <> "-987654321", sys_var, "")
            '=================================================================================
            sys_var = Get_para_val("LOA_Str_state_cgdd_set_newadd")
            ' These status texts fall back to the built-in labels when not stored. Write_sysinfo
            ' saves them under the variable name used as the key.
            LOA_Str_state_cgdd_set_newadd = IIf(sys_var <> "-987654321", sys_var, "新增")
            ''
            sys_var = Get_para_val("LOA_Str_state_cgdd_set_cgrkd_bfrk")
            LOA_Str_state_cgdd_set_cgrkd_bfrk = IIf(sys_var <> "-987654321", sys_var, "部分完成")
            ''
            sys_var = Get_para_val("LOA_Str_state_cgdd_set_cgrkd_qbrk")
            LOA_Str_state_cgdd_set_cgrkd_qbrk = IIf(sys_var <> "-987654321", sys_var, "已完成")
            ''=========================================================================================================
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_newadd")
            ' The production task status labels below each fall back to their own built-in text
            ' when their key, which is spelled like the variable, is absent.
            LOA_Str_state_scrwd_set_newadd = IIf(sys_var <> "-987654321", sys_var, "待排单")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_cgdd_sh")
            LOA_Str_state_scrwd_set_cgdd_sh = IIf(sys_var <> "-987654321", sys_var, "已按排采购")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_cgdd_qbrk")
            LOA_Str_state_scrwd_set_cgdd_qbrk = IIf(sys_var <> "-987654321", sys_var, "采购已入库")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_zcd_dsh")
            LOA_Str_state_scrwd_set_zcd_dsh = IIf(sys_var <> "-987654321", sys_var, "原料待配车间")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_zcd_sh")
            LOA_Str_state_scrwd_set_zcd_sh = IIf(sys_var <> "-987654321", sys_var, "原料已配车间")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_llckd_sh")
            LOA_Str_state_scrwd_set_llckd_sh = IIf(sys_var <> "-987654321", sys_var, "生产中")
            ''
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_scrkd_bfrk")
            LOA_Str_state_scrwd_set_scrkd_bfrk = IIf(sys_var <> "-987654321", sys_var, "部分已入库")
            '
            sys_var = Get_para_val("LOA_Str_state_scrwd_set_scrkd_qbrk")
            LOA_Str_state_scrwd_set_scrkd_qbrk = IIf(sys_var <> "-987654321", sys_var, "已完成")
            ''
            ''
            sys_var = Get_para_val("LOA_Str_state_xsdd_set_newadd")
            ' The sales order labels follow the same rule. 新增 is the same default text as the
            ' first purchase order label.
            LOA_Str_state_xsdd_set_newadd = IIf(sys_var <> "-987654321", sys_var, "新增")
            ''
            sys_var = Get_para_val("LOA_Str_state_xsdd_set_scrwd_sh")
            LOA_Str_state_xsdd_set_scrwd_sh = IIf(sys_var <> "-987654321", sys_var, "已转任务单")
            ''
            sys_var = Get_para_val("LOA_Str_state_xsdd_set_scrwd_bfrk")
            LOA_Str_state_xsdd_set_scrwd_bfrk = IIf(sys_var <> "-987654321", sys_var, "部分已入库")
            ''
            sys_var = Get_para_val("LOA_Str_state_xsdd_set_scrwd_qbrk")
            LOA_Str_state_xsdd_set_scrwd_qbrk = IIf(sys_var <> "-987654321", sys_var, "全部已入库")
            ''
            sys_var = Get_para_val("LOA_Str_state_xsdd_set_xsckd_bfck")
            LOA_Str_state_xsdd_set_xsckd_bfck = IIf(sys_var <> "-987654321", sys_var, "部分已出库")

            sys_var = Get_para_val("LOA_Str_state_xsdd_set_xsckd_qbck")
            ' 已完成 is the default for this last sales order label, the same text as the last
            ' purchase order and production task labels.
            LOA_Str_state_xsdd_set_xsckd_qbck = IIf(sys_var <> "-987654321", sys_var, "已完成")

            '============================================================================================
            '
            '（0表示：单据中剩余数量取单据中对应字段值；1表示：剩余数量重新计算）
            sys_var = Get_para_val("上期结存计算方式")
            ' Example: a stored "1" gives 1, and no row gives 0.
            LOA_Int_sqjc_comput_mode = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            sys_var = Get_para_val("LOA_Int_ywdj_xs_cg_allow_sl_xy0")
            ' The next four integer keys are spelled like their variables and default to 0.
            LOA_Int_ywdj_xs_cg_allow_sl_xy0 = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            sys_var = Get_para_val("LOA_int_zzyl_zz_or_zzxs_not_edit")
            LOA_int_zzyl_zz_or_zzxs_not_edit = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            sys_var = Get_para_val("LOA_int_cgrk_sh_update_cp_gys")
            LOA_int_cgrk_sh_update_cp_gys = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            sys_var = Get_para_val("LOA_Int_PC_Use_fill_sl")
            LOA_Int_PC_Use_fill_sl = Val(IIf(sys_var <> "-987654321", CInt(sys_var), 0))

            sys_var = Get_para_val("LOA_Str_userlist")
            ' The sentinel is swapped for "" first, so the missing-key case joins the empty case
            ' handled on the next line.
            LOA_Str_userlist = IIf(sys_var <> "-987654321", sys_var, "")
            ' Two cases fall back to the built-in address here. A missing or empty value takes it
            ' directly. A stored value goes through Str_DecryptData, which returns "" when it
            ' throws, and the next line then restores the default.
            If LOA_Str_userlist = "" Then LOA_Str_userlist = "https://www.vendor-app.example/xcx/userlist.ashx" Else LOA_Str_userlist = Str_DecryptData(LOA_Str_userlist)
            ' This catches the empty result from a failed decryption, so this setting is never
            ' left empty.
            If LOA_Str_userlist = "" Then LOA_Str_userlist = "https://www.vendor-app.example/xcx/userlist.ashx"

            ' Same three steps as LOA_Str_userlist: raw lookup, then decrypt or default, then
            ' default again if decryption gave "".
            sys_var = Get_para_val("LOA_Str_IMGlist_url_look_first")
            LOA_Str_IMGlist_url_look_first = IIf(sys_var <> "-987654321", sys_var, "")
            ' Example: with no row, the value is "" and takes the built-in image address. With a
            ' stored encrypted text that decrypts, the decrypted text replaces it.
            If LOA_Str_IMGlist_url_look_first = "" Then LOA_Str_IMGlist_url_look_first = "https://www.vendor-app.example/xcx_img/" Else LOA_Str_IMGlist_url_look_first = Str_DecryptData(LOA_Str_IMGlist_url_look_first)
            If LOA_Str_IMGlist_url_look_first = "" Then LOA_Str_IMGlist_url_look_first = "https://www.vendor-app.example/xcx_img/"

            sys_var = Get_para_val("LOA_Str_IMGlist_url_upload")
            LOA_Str_IMGlist_url_upload = IIf(sys_var <> "-987654321", sys_var, "")
            If LOA_Str_IMGlist_url_upload = "" Then LOA_Str_IMGlist_url_upload = "https://www.vendor-app.example/xcx/wximg.ashx" Else LOA_Str_IMGlist_url_upload = Str_DecryptData(LOA_Str_IMGlist_url_upload)
            If LOA_Str_IMGlist_url_upload = "" Then LOA_Str_IMGlist_url_upload = "https://www.vendor-app.example/xcx/wximg.ashx"
            '''
            ''''===========================================================================
            sys_var = Get_para_val("OCEAN_http_url")
            ' The four OCEAN values below use the same decrypt-or-default steps, each with its own
            ' built-in value.
            OCEAN_http_url = IIf(sys_var <> "-987654321", sys_var, "")
            If OCEAN_http_url = "" Then OCEAN_http_url = "www.vendor.example" Else OCEAN_http_url = Str_DecryptData(OCEAN_http_url)
            ' Example: a stored text that Str_DecryptData cannot handle yields "", and this line
            ' puts the built-in host back.
            If OCEAN_http_url = "" Then OCEAN_http_url = "www.vendor.example"
            '        
            sys_var = Get_para_val("OCEAN_ftp_ftppath")
            OCEAN_ftp_ftppath = IIf(sys_var <> "-987654321", sys_var, "")
            If OCEAN_ftp_ftppath = "" Then OCEAN_ftp_ftppath = "ftp://vendor.example/httpdocs/progam/" Else OCEAN_ftp_ftppath = Str_DecryptData(OCEAN_ftp_ftppath)
            If OCEAN_ftp_ftppath = "" Then OCEAN_ftp_ftppath = "ftp://vendor.example/httpdocs/progam/"
            '        
            sys_var = Get_para_val("OCEAN_ftp_userID")
            OCEAN_ftp_userID = IIf(sys_var <> "-987654321", sys_var, "")
            If OCEAN_ftp_userID = "" Then OCEAN_ftp_userID = "ftpuser" Else OCEAN_ftp_userID = Str_DecryptData(OCEAN_ftp_userID)
            If OCEAN_ftp_userID = "" Then OCEAN_ftp_userID = "ftpuser"
            '        
            sys_var = Get_para_val("OCEAN_ftp_ftppw")
            OCEAN_ftp_ftppw = IIf(sys_var <> "-987654321", sys_var, "")
            If OCEAN_ftp_ftppw = "" Then OCEAN_ftp_ftppw = "FTP_PASSWORD" Else OCEAN_ftp_ftppw = Str_DecryptData(OCEAN_ftp_ftppw)
            ' The Ftp_re_set call below runs only after all four FTP values are assigned. An
            ' exception anywhere earlier in this Try skips it.
            If OCEAN_ftp_ftppw = "" Then OCEAN_ftp_ftppw = "FTP_PASSWORD"

            ''
            '=========================================================================================================================
            Call Class_ocean.Ftp_re_set()
        Catch ex As Exception
            ' As in read_gsxx, an error stops the assignments partway and skips the Ftp_re_set
            ' call.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing here runs whether or not Ftp_re_set was reached.
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Str_EncryptData and Str_DecryptData both build Simple3Des from this same string. Values
    ''' saved by Write_sysinfo are read back through it, so both sides must keep using the same
    ''' string.
    ''' </summary>
    Private pass_str As String = "ENCRYPTION_KEY"

    '加密
    Public Function Str_EncryptData(ByVal 要加密锁字符串 As String) As String
        ' Any exception returns "" instead of propagating, so callers never see an encryption
        ' error.
        Dim encry As Simple3Des
        ' A new Simple3Des is built from pass_str on each call, so no instance is kept between
        ' calls.
        Try
            '初始化加密字符串
            encry = New Simple3Des(pass_str)
            ' The plain text goes to EncryptData unchanged, and whatever it returns is what
            ' Write_sysinfo stores.
            Return encry.EncryptData(要加密锁字符串)
        Catch ex As Exception
            Return ""

        End Try
    End Function

    '解密
    Public Function Str_DecryptData(ByVal 要解密的字符串 As String) As String
        ' Any exception returns "". Read_sysinfo relies on that empty result to restore its
        ' defaults.
        Dim encry As Simple3Des
        Try
            '同样使用加密时的密钥初始化解密字符串
            encry = New Simple3Des(pass_str)

            ' The decrypted text is returned as it is. If DecryptData gives "", Read_sysinfo
            ' treats that like a failure and restores the default.
            Return encry.DecryptData(要解密的字符串)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '

    '
    Public Sub Write_sysinfo()
        ' Writes every 新系统设置 key from the module variables, numbering from 1. Read_sysinfo must
        ' use the same key spellings, and the URL and FTP values must stay encrypted on this side.
        Dim SQLcmd As OleDb.OleDbCommand
        '
        i = 0
        i = i + 1
        Para_Item_name(i) = "新增产品名称相同提醒"
        ' Each entry uses the same bump-then-assign steps as write_gsxx, starting at index 1.
        Para_Item_val(i) = LOA_Int_Cpmcxttx.ToString

        i = i + 1
        Para_Item_name(i) = "是否使用单位2"
        Para_Item_val(i) = LOA_Int_Dw2_Use_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "是否启用批次功能"
        Para_Item_val(i) = LOA_Int_PC_Use_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "采购业务使用税率"
        Para_Item_val(i) = LOA_Int_SuiLi_Use_Cg_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "销售业务使用税率"
        Para_Item_val(i) = LOA_Int_SuiLi_Use_Xs_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "采购业务使用折扣"
        Para_Item_val(i) = LOA_Int_ZK_Use_Cg_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "销售业务使用折扣"
        Para_Item_val(i) = LOA_Int_ZK_Use_Xs_Flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "单价小数点"
        ' These format strings are assigned without ToString, so a Nothing value passes into the
        ' array without throwing here.
        Para_Item_val(i) = LOA_Str_dj_xsd

        i = i + 1
        Para_Item_name(i) = "数量小数点"
        ' OC_format_Num is saved as the raw format text, for example "0.########" while it still
        ' holds the Read_sysinfo default.
        Para_Item_val(i) = OC_format_Num
        '
        i = i + 1
        Para_Item_name(i) = "销售库存不足提醒"
        Para_Item_val(i) = LOA_Int_xskcbztx.ToString

        i = i + 1
        Para_Item_name(i) = "期初建帐"
        Para_Item_val(i) = LOA_Int_qcjz_flag.ToString
        '
        i = i + 1
        Para_Item_name(i) = "软件编号"
        Para_Item_val(i) = LOA_Str_softcode
        ''
        i = i + 1
        Para_Item_name(i) = "服务器密码"
        ' This 服务器密码 entry carries LOA_Str_reg_num and is written to 新系统设置 only.
        Para_Item_val(i) = LOA_Str_reg_num
        ''
        i = i + 1
        Para_Item_name(i) = "提示"
        ' 提示 is saved as one entry, but the update matches every row with that name. After a bulk
        ' save, all existing 提示 rows hold the same text.
        Para_Item_val(i) = LOA_Str_Soft_Open_Prompt_Text.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "单据编号每天从1开始"
        Para_Item_val(i) = LOA_Int_Djbh_Rq_From1_Start.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "业务单据审核要求引用订单为审核"
        Para_Item_val(i) = LOA_Int_ywdj_SH_Check_DD_State.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "业务单据引用订单产品数超出提醒"
        Para_Item_val(i) = LOA_Int_ywdj_SH_Check_DD_SL.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "采购订单的状态被更新已完成相关此订单的到货单验收单也自动置为完成状态"
        Para_Item_val(i) = LOA_Int_cgdd_wc_update_dhdysd_wc.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "采购订单审核后自动创建新单据"
        Para_Item_val(i) = LOA_Int_Cgdd_djsh_auto_creat_newdj.ToString
        '
        i = i + 1
        Para_Item_name(i) = "采购订单审核后自动创建新单据名称"
        Para_Item_val(i) = LOA_Str_Cgdd_djsh_auto_creat_newdj_name.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "采购到货单审核后自动创建采购验收单"
        Para_Item_val(i) = LOA_Int_Cgdhd_djsh_auto_creat_cgysd.ToString
        '
        i = i + 1
        Para_Item_name(i) = "采购验收单审核后自动创建采购入库单"
        Para_Item_val(i) = LOA_Int_Cgysd_djsh_auto_creat_cgrkd.ToString
        '
        i = i + 1
        Para_Item_name(i) = "检查同一个任务单里采购订单产品是否有重复"
        Para_Item_val(i) = LOA_Int_Cgdd_samp_scrwd_cp_check.ToString
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购询价"
        ' Message push texts are saved as plain text, matching the plain read in Read_sysinfo.
        Para_Item_val(i) = LOA_Str_sendmessage_Cgxj
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购合同"
        Para_Item_val(i) = LOA_Str_sendmessage_Cght
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购订单"
        Para_Item_val(i) = LOA_Str_sendmessage_Cgdd
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购到货单"
        Para_Item_val(i) = LOA_Str_sendmessage_Cgdhd
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购验收"
        Para_Item_val(i) = LOA_Str_sendmessage_Cgys
        ''
        i = i + 1
        Para_Item_name(i) = "消息推送_采购入库单"
        Para_Item_val(i) = LOA_Str_sendmessage_Cgrkd

        i = i + 1
        Para_Item_name(i) = "消息推送_报损单"
        Para_Item_val(i) = LOA_Str_sendmessage_Bsd

        i = i + 1
        Para_Item_name(i) = "消息推送_报废单"
        Para_Item_val(i) = LOA_Str_sendmessage_Bfd

        i = i + 1
        Para_Item_name(i) = "消息推送_调价单"
        Para_Item_val(i) = LOA_Str_sendmessage_Chtjd

        i = i + 1
        Para_Item_name(i) = "消息推送_领料出库单"
        Para_Item_val(i) = LOA_Str_sendmessage_LLckd

        i = i + 1
        Para_Item_name(i) = "消息推送_盘点单"
        Para_Item_val(i) = LOA_Str_sendmessage_Pdd

        i = i + 1
        Para_Item_name(i) = "消息推送_生产到货单"
        Para_Item_val(i) = LOA_Str_sendmessage_scrkdhd

        i = i + 1
        Para_Item_name(i) = "消息推送_生产验收单"
        Para_Item_val(i) = LOA_Str_sendmessage_scrkys

        i = i + 1
        Para_Item_name(i) = "消息推送_生产入库单"
        Para_Item_val(i) = LOA_Str_sendmessage_Scrkd

        i = i + 1
        Para_Item_name(i) = "消息推送_生产任务单"
        Para_Item_val(i) = LOA_Str_sendmessage_Scrwd

        i = i + 1
        Para_Item_name(i) = "消息推送_外加工出库单"
        Para_Item_val(i) = LOA_Str_sendmessage_Wjgckd

        i = i + 1
        Para_Item_name(i) = "消息推送_外加工到货单"
        Para_Item_val(i) = LOA_Str_sendmessage_wjgdhd

        i = i + 1
        Para_Item_name(i) = "消息推送_外加工验收单"
        Para_Item_val(i) = LOA_Str_sendmessage_wjgys


        i = i + 1
        Para_Item_name(i) = "消息推送_外加工入库单"
        Para_Item_val(i) = LOA_Str_sendmessage_Wjgrkd

        i = i + 1
        Para_Item_name(i) = "消息推送_销售报价"
        Para_Item_val(i) = LOA_Str_sendmessage_Xsbj

        i = i + 1
        Para_Item_name(i) = "消息推送_销售出库单"
        Para_Item_val(i) = LOA_Str_sendmessage_Xsckd

        i = i + 1
        Para_Item_name(i) = "消息推送_销售订单"
        Para_Item_val(i) = LOA_Str_sendmessage_Xsdd

        i = i + 1
        Para_Item_name(i) = "消息推送_销售合同"
        Para_Item_val(i) = LOA_Str_sendmessage_Xsht

        i = i + 1
        Para_Item_name(i) = "消息推送_转仓单"
        Para_Item_val(i) = LOA_Str_sendmessage_Zcd

        i = i + 1
        Para_Item_name(i) = "消息推送_委托外加工单"
        Para_Item_val(i) = LOA_Str_sendmessage_Wtwjgd

        i = i + 1
        Para_Item_name(i) = "消息推送_借入"
        Para_Item_val(i) = LOA_Str_sendmessage_JR

        i = i + 1
        Para_Item_name(i) = "消息推送_借入还回"
        Para_Item_val(i) = LOA_Str_sendmessage_JRHH

        i = i + 1
        Para_Item_name(i) = "消息推送_借出"
        Para_Item_val(i) = LOA_Str_sendmessage_JC

        i = i + 1
        Para_Item_name(i) = "消息推送_借出还回"
        Para_Item_val(i) = LOA_Str_sendmessage_JCHH

        i = i + 1
        Para_Item_name(i) = "消息推送_形态转换单"
        Para_Item_val(i) = LOA_Str_sendmessage_Xtzhd

        i = i + 1
        Para_Item_name(i) = "消息推送_生产流程表"
        Para_Item_val(i) = LOA_Str_sendmessage_SCLCB

        i = i + 1
        Para_Item_name(i) = "消息推送_其它收入"
        Para_Item_val(i) = LOA_Str_sendmessage_Qtsr

        i = i + 1
        Para_Item_name(i) = "消息推送_费用支出"
        Para_Item_val(i) = LOA_Str_sendmessage_Fyzc

        i = i + 1
        Para_Item_name(i) = "消息推送_其它入库"
        Para_Item_val(i) = LOA_Str_sendmessage_Qtrk

        i = i + 1
        Para_Item_name(i) = "消息推送_其它出库"
        Para_Item_val(i) = LOA_Str_sendmessage_Qtck
        '
        '
        i = i + 1
        Para_Item_name(i) = "softid"
        ' Class_ocean.SOFTID must be set before this ToString. Read_sysinfo assigns it "" when no
        ' softid row exists, once its load reaches that key.
        Para_Item_val(i) = Class_ocean.SOFTID.ToString

        '=====================================================================================
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_cgdd_set_newadd"
        ' Status labels are saved under keys spelled like their variables, which is how
        ' Read_sysinfo looks them up.
        Para_Item_val(i) = LOA_Str_state_cgdd_set_newadd.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_cgdd_set_cgrkd_bfrk"
        Para_Item_val(i) = LOA_Str_state_cgdd_set_cgrkd_bfrk.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_cgdd_set_cgrkd_qbrk"
        Para_Item_val(i) = LOA_Str_state_cgdd_set_cgrkd_qbrk.ToString
        '======================================================================================
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_newadd"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_newadd.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_cgdd_sh"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_cgdd_sh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_cgdd_qbrk"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_cgdd_qbrk.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_zcd_dsh"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_zcd_dsh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_zcd_sh"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_zcd_sh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_llckd_sh"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_llckd_sh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_scrkd_bfrk"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_scrkd_bfrk.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_scrwd_set_scrkd_qbrk"
        Para_Item_val(i) = LOA_Str_state_scrwd_set_scrkd_qbrk.ToString
        '======================================================================================
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_newadd"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_newadd.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_scrwd_sh"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_scrwd_sh.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_scrwd_bfrk"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_scrwd_bfrk.ToString

        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_scrwd_qbrk"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_scrwd_qbrk.ToString
        '
        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_xsckd_bfck"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_xsckd_bfck.ToString

        i = i + 1
        Para_Item_name(i) = "LOA_Str_state_xsdd_set_xsckd_qbck"
        Para_Item_val(i) = LOA_Str_state_xsdd_set_xsckd_qbck.ToString
        '
        '=======================================================================
        i = i + 1
        Para_Item_name(i) = "上期结存计算方式"
        Para_Item_val(i) = LOA_Int_sqjc_comput_mode.ToString


        i = i + 1
        Para_Item_name(i) = "LOA_Int_ywdj_xs_cg_allow_sl_xy0"
        Para_Item_val(i) = LOA_Int_ywdj_xs_cg_allow_sl_xy0.ToString

        i = i + 1
        Para_Item_name(i) = "LOA_int_zzyl_zz_or_zzxs_not_edit"
        Para_Item_val(i) = LOA_int_zzyl_zz_or_zzxs_not_edit.ToString


        i = i + 1
        Para_Item_name(i) = "LOA_Str_userlist"
        ' These URL and FTP values are written encrypted, and Read_sysinfo decrypts them. If
        ' encryption throws, "" is stored, and on the next read that empty value falls back to the
        ' built-in address.
        Para_Item_val(i) = Str_EncryptData(LOA_Str_userlist.ToString)


        i = i + 1
        Para_Item_name(i) = "LOA_Str_IMGlist_url_look_first"
        ' Encrypted like the user-list address. Read_sysinfo decrypts these same seven keys and no
        ' others.
        Para_Item_val(i) = Str_EncryptData(LOA_Str_IMGlist_url_look_first.ToString)

        i = i + 1
        Para_Item_name(i) = "LOA_Str_IMGlist_url_upload"
        Para_Item_val(i) = Str_EncryptData(LOA_Str_IMGlist_url_upload.ToString)


        i = i + 1
        Para_Item_name(i) = "OCEAN_http_url"
        Para_Item_val(i) = Str_EncryptData(OCEAN_http_url.ToString)

        i = i + 1
        Para_Item_name(i) = "OCEAN_ftp_ftppath"
        Para_Item_val(i) = Str_EncryptData(OCEAN_ftp_ftppath.ToString)


        i = i + 1
        Para_Item_name(i) = "OCEAN_ftp_userID"
        Para_Item_val(i) = Str_EncryptData(OCEAN_ftp_userID.ToString)

        i = i + 1
        Para_Item_name(i) = "OCEAN_ftp_ftppw"
        Para_Item_val(i) = Str_EncryptData(OCEAN_ftp_ftppw.ToString)
        '''==================================================================
        i = i + 1
        Para_Item_name(i) = "LOA_int_cgrk_sh_update_cp_gys"
        ' These last two integer keys come after the encrypted group, and their position has no
        ' effect on reading.
        Para_Item_val(i) = LOA_int_cgrk_sh_update_cp_gys.ToString


        i = i + 1
        Para_Item_name(i) = "LOA_Int_PC_Use_fill_sl"
        Para_Item_val(i) = LOA_Int_PC_Use_fill_sl.ToString

        '===========
        Para_Item_n = i
        ' Same upsert loop as write_gsxx, against 新系统设置 through CNmain. The first failure stops
        ' the loop.
        Try
            For j As Integer = 1 To Para_Item_n
                '先尝试更新
                SQLstr = New System.Text.StringBuilder
                SQLstr.Append("update  [新系统设置] set 值 = '" & Replace(Para_Item_val(j), "'", "''") & "' where 参数名='" & Replace(Para_Item_name(j), "'", "''") & "'")
                ' As in write_gsxx, the explicit 0 resets the count on each pass of the loop.
                Dim updatecount As Integer = 0
                CNmain.RunSql(SQLstr.ToString, updatecount)
                ' A count below 1 means the update found no row, so the pair is inserted.
                If updatecount < 1 Then
                    SQLstr = New System.Text.StringBuilder
                    SQLstr.Append("insert into  [新系统设置] (参数名,值) values ('" & Replace(Para_Item_name(j), "'", "''") & "','" & Replace(Para_Item_val(j), "'", "''") & "')")
                    CNmain.RunSql(SQLstr.ToString)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    '
    '=================================
    Public Function write_sysinfo_simp_para(Para_name As String, Para_Val As String) As Boolean
        '
        Try
            '先尝试更新
            SQLstr = New System.Text.StringBuilder
            ' Saves one pair in 新系统设置 by updating first and inserting only when no row changed.
            ' Single quotes are doubled in both the name and the value.
            SQLstr.Append("update  [新系统设置] set 值 = '" & Replace(Para_Val, "'", "''") & "' where 参数名='" & Replace(Para_name, "'", "''") & "'")
            ' Outside a loop, this plain Dim starts at 0, so an update that reports nothing leads
            ' to an insert.
            Dim updatecount As Integer
            ' The value is written exactly as given. A caller saving one of the keys Read_sysinfo
            ' decrypts must pass it through Str_EncryptData first, or the next read decrypts plain
            ' text.
            CNmain.RunSql(SQLstr.ToString, updatecount)
            If updatecount < 1 Then
                SQLstr = New System.Text.StringBuilder
                SQLstr.Append("insert into  [新系统设置] (参数名,值) values ('" & Replace(Para_name, "'", "''") & "','" & Replace(Para_Val, "'", "''") & "')")
                CNmain.RunSql(SQLstr.ToString)
            End If
            ' True is reached only when the update, and the insert if one was needed, ran without
            ' an exception.
            write_sysinfo_simp_para = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            write_sysinfo_simp_para = False
        End Try
    End Function
    '
    Public Function Read_sysinfo_simp_para(Para_name As String) As String
        ' Reads one value from 新系统设置 and returns "" when the name has no row or an error occurs.
        Dim SQLstr As System.Text.StringBuilder
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        '
        Try
            Call CNmain.RunSql("select 参数名,值 from 新系统设置 where 参数名='" & Replace(Para_name, "'", "''") & "'", thisdr)

            ' Checking HasRows first means neither branch below calls Read on an empty result.
            If thisdr.HasRows = False Then Return ""
            '
            If Para_name = "提示" Then
                ' 提示 can have several rows. The first one whose value is not empty wins, and
                ' all-empty rows fall through to "".
                While thisdr.Read
                    ' The 提示 rows are converted with OC_DbFiledVal_Ret_StrVal, while other names
                    ' use a plain CType.
                    If OC_DbFiledVal_Ret_StrVal(thisdr("值")) <> "" Then
                        ' The same field of the current row is converted a second time to return
                        ' it.
                        Return OC_DbFiledVal_Ret_StrVal(thisdr("值"))
                    End If
                End While
            Else
                ' Every other name uses only its first row.
                thisdr.Read()
                ' A null 值 fails this CType, and the Catch then shows a message and returns "".
                Return CType(thisdr("值"), String)
            End If

            '
            Return ""
            '
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try
    End Function
    '
    Public Sub Read_DGV_Alig_Format_Width()
        ' Loads column name, alignment, format and width for every row of 表格格式 into the ColName
        ' arrays.
        Dim SQLstr As System.Text.StringBuilder
        Dim thisdr As OleDb.OleDbDataReader = Nothing
        Dim sys_var As String

        Try
            ' select * returns all columns, and the loop reads four of them by name, so the table
            ' needs at least 名称, 对齐, 格式 and 列宽. A missing one ends the load in the Catch.
            Call CNsys.RunSql("select * from 表格格式 ", thisdr)
            '
            ColName_num = 0
            ' Unlike the parameter arrays, these arrays fill from index 0. After the loop,
            ' ColName_num holds the row count.
            While thisdr.Read
                ' Names, alignments and formats go through OC_DbFiledVal_Ret_StrVal, and the width
                ' goes through its integer counterpart, instead of direct casts.
                ColName(ColName_num) = OC_DbFiledVal_Ret_StrVal(thisdr("名称"))
                ColName_Alig(ColName_num) = OC_DbFiledVal_Ret_StrVal(thisdr("对齐"))
                ColName_format(ColName_num) = OC_DbFiledVal_Ret_StrVal(thisdr("格式"))
                ' The width is read before the format substitution below, so it is stored whatever
                ' the format text holds.
                ColName_width(ColName_num) = OC_DbFiledVal_Ret_IntegetVal(thisdr("列宽"))

                ' Formats stored as placeholder names are swapped for the current value of the
                ' variable with that name, matched without regard to case. Any other text is kept
                ' as a literal format string. LOA_Str_dj_xsd and OC_format_Num come from
                ' Read_sysinfo, so that should run first.
                Select Case ColName_format(ColName_num).ToUpper
                    ' Case Is = tests for exact equality after upper-casing, so
                    ' OC_format_ZK_Xsd_Per does not match the shorter OC_format_ZK_Xsd case.
                    Case Is = "OC_format_ZK_Xsd_Per".ToUpper
                        ColName_format(ColName_num) = OC_format_ZK_Xsd_Per
                    Case Is = "OC_format_ZK_Xsd".ToUpper
                        ColName_format(ColName_num) = OC_format_ZK_Xsd
                    ' Example: a row whose 格式 is stored as "oc_format_num" upper-cases to match
                    ' this case and receives the current OC_format_Num, which is "0.########" by
                    ' default.
                    Case Is = "OC_format_Num".ToUpper
                        ColName_format(ColName_num) = OC_format_Num
                    Case Is = "OC_format_Lsh".ToUpper
                        ColName_format(ColName_num) = OC_format_Lsh
                    Case Is = "OC_format_DateTime".ToUpper
                        ColName_format(ColName_num) = OC_format_DateTime
                    Case Is = "OC_format_Date".ToUpper
                        ColName_format(ColName_num) = OC_format_Date
                    Case Is = "LOA_Str_dj_xsd".ToUpper
                        ' The value is copied at load time. A later change to LOA_Str_dj_xsd does
                        ' not reach ColName_format until this routine runs again.
                        ColName_format(ColName_num) = LOA_Str_dj_xsd
                    Case Is = "OC_format_HSL_Xsd".ToUpper
                        ColName_format(ColName_num) = OC_format_HSL_Xsd
                End Select
                ' Arrays are filled in table read order, so the position of an entry follows the
                ' row order the query returns.
                ColName_num = ColName_num + 1
            End While
        Catch ex As Exception
            ' A failure keeps the rows already loaded, and ColName_num counts only those.
            MessageBox.Show("读取初始表格列宽定义出错！" & vbNewLine & ex.Message)
        Finally
            ' The reader is released here on both the normal and the error path.
            If Not IsNothing(thisdr) Then thisdr.Close()
        End Try

    End Sub

End Module
