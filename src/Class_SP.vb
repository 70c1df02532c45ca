' Loads, resets and saves product data in an OLE DB database: a product's picture kept as a binary
' column, and the main product row copied into the shared Spxx structure. The three database
' picture readers run the same single-row query through CNmain.RunSql and differ only in how they
' return the bytes: raw array, MemoryStream or a PictureBox image. SP_Write_Pic replaces a stored
' picture by deleting and then inserting on a connection it opens itself. SP_Read clears Spxx and
' the class arrays through SP_Init before filling Spxx, so Spxx is meaningful only after SP_Read
' returns True. SP_Read_Val fetches one column and SP_Read_Stop_state is built on it. Failures are
' shown in a message box and returned as Nothing or False rather than rethrown.
Option Explicit On
Imports System.Data.OleDb
Imports System.Linq
Imports System.IO
Imports System.IO.StreamReader
Imports lanrinia.MyProg

Partial Public Class Class_SP
    ''' <summary>
    ''' Scratch query text, overwritten by SP_Read_Val on each call, so its value after a call is
    ''' the last query built.
    ''' </summary>
    Dim SqlStr As String = ""
    Dim Dt As New DataTable
    Dim N As Integer

    ''' <summary>
    ''' Filled by SP_Read from one 产品信息 row. SP_Init blanks it, so it holds stale data only if read
    ''' without a successful SP_Read.
    ''' </summary>
    Public Spxx As _SP           '商品信息
    Private Spxx_From_In_Struct() As _SP         'For In 循环
    Public Dj_Copyinfo() As _CopyDj     '单据拷贝,入仓单和出仓单使用
    ''' <summary>
    ''' After SP_Init this array always holds four blank entries, indexes 0 to 3.
    ''' </summary>
    Public Doc_Path() As _Doc_Path
    ''' <summary>
    ''' SP_Init shrinks this array and Jhjg, KcTable, Kcdtb_Arr, GxJjDj, PcTable, Scgx and Zzqd to
    ''' one element with an empty Cpbh. Kcdtb, Dj_Copyinfo and XLH are left as they are.
    ''' </summary>
    Public Xsjg() As _Jyjg       '销售价格交易日志
    Public Jhjg() As _Jyjg       '进货价格交易日志
    Public KcTable() As _KcTable
    Public Kcdtb As _Kcdtb         '产品库存表
    Public Kcdtb_Arr() As _Kcdtb
    Public GxJjDj() As _GxJjDj
    Public PcTable() As _PcTable
    Public Scgx() As _ScGx
    Public Zzqd() As _Zzqd
    Public XLH() As _XLH

    '=======================商品图片读取和存储=========================================
#Region "商品图片读取和存储"
    ''' <summary>
    ''' Clears the structure passed ByRef, and also the class-level arrays, whichever structure is
    ''' passed. Strings become "", numbers 0 and flags False, except Dw2_Hs, which starts at 1.
    ''' </summary>
    Public Sub SP_Init(ByRef spxx As _SP)
        spxx.Cpbh = ""
        spxx.Fzbh1 = ""
        spxx.Fzbh2 = ""
        spxx.Cpmc = ""
        spxx.Cpmc_Py = ""
        spxx.Ggxh = ""
        spxx.Lb = ""
        spxx.Cz = ""
        spxx.Pp = ""
        spxx.Cd = ""
        spxx.Hjh = ""
        spxx.Cpzt = ""
        spxx.Dw = ""
        spxx.Dw2 = ""
        spxx.Dw2_Hs = 1
        spxx.Jhj = 0
        spxx.Xsj = 0
        spxx.Wjgdj = 0
        spxx.Cbj = 0
        spxx.Zhjhj = 0
        spxx.Dpzl = 0
        spxx.wjgs = 0
        spxx.Kcsl = 0
        spxx.KcSx = 0
        spxx.KcXx = 0
        spxx.Bsl = 0
        spxx.Xql = 0
        spxx.Qql = 0
        spxx.Kll = 0
        spxx.Zzsp_Flag = False
        spxx.Use_Flag = False
        spxx.Stop_Flag = False
        spxx.Wjg_Flag = False
        spxx.Pic_Path_Filename = ""
        spxx.SPjj = ""
        spxx.Bzq = ""
        spxx.MinCgSL = 0
        spxx.Zhchgsj = ""
        spxx.Zhjhsj = ""
        spxx.Creatsj = ""
        spxx.Qtsx = ""
        spxx.GYS = ""
        spxx.zjlb = ""
        spxx.Scrq_str = ""
        spxx.Dqrq_str = ""
        spxx.Gy1 = ""
        spxx.Gy2 = ""
        spxx.Gy3 = ""
        spxx.Gy4 = ""
        spxx.Gy5 = ""

        ReDim Doc_Path(0)
        Doc_Path(0).Cpbh = ""
        Doc_Path(0).Name = ""
        Doc_Path(0).Path = ""

        ReDim Xsjg(0)
        Xsjg(0).Cpbh = ""
        ReDim Jhjg(0)
        Jhjg(0).Cpbh = ""
        ReDim KcTable(0)
        KcTable(0).Cpbh = ""
        KcTable(0).Ckname = ""
        ReDim Kcdtb_Arr(0)
        Kcdtb_Arr(0).Cpbh = ""
        ReDim GxJjDj(0)
        GxJjDj(0).Cpbh = ""
        ReDim Scgx(0)
        Scgx(0).Cpbh = ""

        ' ReDim without Preserve discards the one-element Doc_Path made above, so the end state is
        ' four blank entries.
        ReDim Doc_Path(3)
        For i As Integer = 0 To 3
            Doc_Path(i).Cpbh = ""
            Doc_Path(i).Name = ""
            Doc_Path(i).Path = ""
        Next
        ReDim PcTable(0)
        PcTable(0).Cpbh = ""

        ReDim Zzqd(0)
        Zzqd(0).Cpbh = ""

    End Sub
    '==================================================================================
    '功能:读取商品图片,以Byte方式返回
    '输入:Cpbh--产品编号
    '返回:如果成功返回byte()值,否则返回nothing
    '=================================================================================
    Public Function SP_Read_Pic_To_Byte(ByVal Cpbh As String) As Byte()
        ' An empty code returns Nothing before any query runs.
        If Cpbh = "" Then Return Nothing

        Dim da As OleDbDataReader = Nothing
        Try
            ' Doubling each apostrophe keeps a code such as A'1 inside the SQL literal as A''1.
            ' RunSql is the call that assigns the reader to da, which is read and then closed in
            ' Finally.
            CNmain.RunSql("select * from [产品图片] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'", da)
            ' No matching row gives Nothing, with no message. Finally still closes the reader.
            If da.HasRows = False Then
                Return Nothing
            End If
            da.Read()

            ' Only the first matching row is used. A DBNull picture fails this cast, which the
            ' Catch turns into a message and Nothing.
            Return CType(da("图片"), Byte())

        Catch ex As Exception
            MessageBox.Show("读取商品图片失败！" & vbCrLf & ex.Message)
            Return Nothing
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
        End Try

    End Function
    '==================================================================================
    '功能:读取商品图片,以memorystream方式返回
    '输入:Cpbh--产品编号
    '返回:如果成功返回MemoryStream,否则返回nothing
    '=================================================================================
    Public Function SP_Read_Pic_To_memoryStream(ByVal Cpbh As String) As IO.MemoryStream
        If Cpbh = "" Then Return Nothing

        Dim da As OleDbDataReader = Nothing
        Dim bytes() As Byte
        Dim MemS As IO.MemoryStream
        Try
            CNmain.RunSql("select * from [产品图片] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'", da)
            If da.HasRows = False Then
                Return Nothing
            End If
            da.Read()

            bytes = CType(da("图片"), Byte())
            ' The stream wraps the array and starts at position 0. The caller gets it undisposed
            ' and is responsible for it.
            MemS = New IO.MemoryStream(bytes)
            Return MemS

        Catch ex As Exception
            MessageBox.Show("读取商品图片失败！" & vbCrLf & ex.Message)
            Return Nothing
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
        End Try

    End Function
    '==================================================================================
    '功能:读取商品图片,保存到图片框中
    '输入:Cpbh--产品编号
    '返回:True 成功;False 失败
    '=================================================================================
    Public Function SP_Read_Pic(ByVal Cpbh As String, ByRef Pic As PictureBox) As Boolean
        ' The box is cleared first, so an empty code, a missing row or a failure all leave it
        ' without an image.
        Pic.Image = Nothing
        If Cpbh = "" Then Return False

        Dim da As OleDbDataReader = Nothing
        Dim bytes() As Byte
        Dim MemS As IO.MemoryStream

        Try
            CNmain.RunSql("select * from [产品图片] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'", da)
            If da.HasRows = False Then
                Return False
            End If
            da.Read()

            bytes = CType(da("图片"), Byte())
            MemS = New IO.MemoryStream(bytes)

            ' GDI+ needs the source stream kept open for the life of a Bitmap built from it.
            ' Copying into a second Bitmap gives the PictureBox an image that no longer depends on
            ' MemS, so the stream can be disposed.
            Using TmpBmp As New Bitmap(MemS)
                Pic.Image = New Bitmap(TmpBmp)
            End Using
            MemS.Dispose()
            Return True
        Catch ex As Exception
            MessageBox.Show("读取商品图片失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
        End Try
    End Function
    '==================================================================================
    '功能:读取商品图片,以Byte方式返回，从指定的图片文件读取
    '输入:Pic_Path_FileName--图片文件名
    '返回:如果成功返回byte()值,否则返回nothing
    '=================================================================================
    Public Function SP_Read_Pic_To_Byte_from_picfilename(ByVal Pic_Path_FileName As String) As Byte()
        Dim FS As FileStream = Nothing
        Dim SR As StreamReader = Nothing
        Dim bytes() As Byte

        Try
            ' FileShare.Read lets other readers keep the file open while it is read.
            FS = New FileStream(Pic_Path_FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            SR = New StreamReader(FS)
            ' The upper bound is Length-1, so the array has exactly Length elements. For example,
            ' a 2048-byte file gives bytes(2047). A file over Integer range makes CInt throw, and
            ' the Catch returns Nothing.
            ReDim bytes(CInt(FS.Length - 1))
            FS.Read(bytes, 0, CInt(FS.Length))
            Return bytes
        Catch ex As Exception
            MessageBox.Show("读取商品图片失败！" & vbCrLf & ex.Message)
            Return Nothing
        Finally
            If IsNothing(SR) = False Then SR.Close() : SR = Nothing
            If IsNothing(FS) = False Then FS.Close() : FS = Nothing
        End Try
    End Function
    '==================================================================================
    '功能:保存图片到数据库
    '输入:Cpbh 产品编号，不能为空
    '     Pic_Path_FileName 图片文件名 如果文件不存在则返回False
    '输出:True,成功;False,失败
    '=================================================================================
    Public Function SP_Write_Pic(ByVal Cpbh As String, ByVal Pic_Path_FileName As String) As Boolean
        ' An empty code returns False before the file is touched.
        If Cpbh = "" Then Return False

        Dim FS As FileStream = Nothing
        Dim SR As StreamReader = Nothing
        Dim SqlCmd As New OleDbCommand
        ' Uses its own connection built from CNmain's connection string instead of CNmain.RunSql.
        ' It is opened below and closed in Finally.
        Dim CN As New OleDbConnection(CNmain.ConnString)
        Dim bytes() As Byte
        Dim da As OleDbDataReader = Nothing
        Try
            ' A missing file returns False without a message, unlike the other failures here.
            If (System.IO.File.Exists(Pic_Path_FileName) = False) Then Return False
            FS = New FileStream(Pic_Path_FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            SR = New StreamReader(FS)
            ReDim bytes(CInt(FS.Length - 1))
            FS.Read(bytes, 0, CInt(FS.Length))

            CN.Open()

            '--------先删除已有的图片------------------------
            SqlCmd = New OleDbCommand
            SqlCmd.Connection = CN
            SqlCmd.CommandType = CommandType.Text
            ' Access expects DELETE * FROM while other engines take DELETE FROM. IIf adds the *
            ' only when LOC_Str_DbType equals "access", ignoring case. The delete runs first so
            ' that the insert leaves a single picture row for the code.
            SqlCmd.CommandText = "delete  " & IIf(LOC_Str_DbType.ToUpper = "access".ToUpper, "*", "") & " from [产品图片] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            SqlCmd.ExecuteNonQuery()
            SqlCmd = Nothing
            '------------再添加图片---------------
            SqlCmd = New OleDbCommand
            SqlCmd.Connection = CN
            SqlCmd.CommandType = CommandType.Text
            ' OleDb binds parameters by position, not by name. In both branches the code must be
            ' added before the bytes, matching the order of the placeholders. The Access provider
            ' accepts @names as placeholders, while the other branch uses ?.
            Select Case LOC_Str_DbType
                Case "access"
                    SqlCmd.CommandText = "INSERT INTO 产品图片 (产品编号,图片) VALUES (@spbh,@img)"
                    SqlCmd.Parameters.Add("@spbh", OleDbType.VarChar).Value = Cpbh
                    SqlCmd.Parameters.Add("@img", OleDbType.Binary).Value = bytes
                Case Else
                    SqlCmd.CommandText = "INSERT INTO 产品图片 (产品编号,图片) VALUES (?,?)"
                    SqlCmd.Parameters.Add("?", OleDbType.VarChar).Value = Cpbh
                    SqlCmd.Parameters.Add("?", OleDbType.Binary).Value = bytes
            End Select

            SqlCmd.ExecuteNonQuery()
            SqlCmd = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show("保存商品图片失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
            If CN.State = ConnectionState.Open Then CN.Close()
            CN.Close()
            If IsNothing(SR) = False Then SR.Close() : SR = Nothing
            If IsNothing(FS) = False Then FS.Close() : FS = Nothing
        End Try
    End Function
#End Region

#Region "新函数"
    '==============================================================
    '--------------------------------------------------
    '功能:读取商品信息
    '参数:cpbh 产品编号
    '     ExTab_flag 是否读取扩展表
    '返回:true 成功,false 失败
    '--------------------------------------------------
    Public Function SP_Read(ByVal Cpbh As String, ByVal ExTab_flag As Boolean) As Boolean
        ' SP_Init runs before the empty check, so Spxx and the arrays are cleared even when the
        ' call returns False.
        SP_Init(Spxx)
        If Cpbh = "" Then Return False

        Dim da As OleDbDataReader = Nothing

        Try
            ' Apostrophes are doubled as in the picture queries. Only the first row returned is
            ' copied.
            CNmain.RunSql("select * from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'", da)
            If da.HasRows = False Then
                Return False
            End If
            da.Read()

            Spxx.Cpbh = OC_DbFiledVal_Ret_StrVal(da("产品编号"))
            Spxx.Fzbh1 = OC_DbFiledVal_Ret_StrVal(da("辅助编号1"))
            Spxx.Fzbh2 = OC_DbFiledVal_Ret_StrVal(da("辅助编号2"))
            Spxx.Cpmc = OC_DbFiledVal_Ret_StrVal(da("产品名称"))
            Spxx.Cpmc_Py = OC_DbFiledVal_Ret_StrVal(da("拼音编号"))
            Spxx.Ggxh = OC_DbFiledVal_Ret_StrVal(da("规格型号"))
            Spxx.Lb = OC_DbFiledVal_Ret_StrVal(da("类别"))
            Spxx.Cz = OC_DbFiledVal_Ret_StrVal(da("材质"))
            Spxx.Cd = OC_DbFiledVal_Ret_StrVal(da("产地"))
            Spxx.Pp = OC_DbFiledVal_Ret_StrVal(da("品牌"))
            Spxx.Hjh = OC_DbFiledVal_Ret_StrVal(da("货架号"))
            Spxx.Cpzt = OC_DbFiledVal_Ret_StrVal(da("产品状态"))
            Spxx.Dw = OC_DbFiledVal_Ret_StrVal(da("单位"))
            Spxx.Dw2 = OC_DbFiledVal_Ret_StrVal(da("单位2"))
            Spxx.Dw2_Hs = OC_DbFiledVal_Ret_DecimalVal(da("单位2_换算"))
            Spxx.Jhj = OC_DbFiledVal_Ret_DecimalVal(da("进货价"))
            Spxx.Xsj = OC_DbFiledVal_Ret_DecimalVal(da("销售价"))
            Spxx.Wjgdj = OC_DbFiledVal_Ret_DecimalVal(da("外加工单价"))
            Spxx.Cbj = OC_DbFiledVal_Ret_DecimalVal(da("成本单价"))
            Spxx.Zhjhj = OC_DbFiledVal_Ret_DecimalVal(da("最后进货价"))
            Spxx.Dpzl = OC_DbFiledVal_Ret_DecimalVal(da("单品重量"))
            Spxx.Kcsl = OC_DbFiledVal_Ret_DecimalVal(da("数量"))
            Spxx.KcSx = OC_DbFiledVal_Ret_DecimalVal(da("库存上限"))
            Spxx.KcXx = OC_DbFiledVal_Ret_DecimalVal(da("库存下限"))
            Spxx.Bsl = OC_DbFiledVal_Ret_DecimalVal(da("报损数"))
            Spxx.Xql = OC_DbFiledVal_Ret_DecimalVal(da("需求数"))
            Spxx.Qql = OC_DbFiledVal_Ret_DecimalVal(da("欠缺数"))
            Spxx.Kll = OC_DbFiledVal_Ret_DecimalVal(da("可领数"))
            ' Any nonzero integer counts as True. For example, -1 (Access Yes) and 1 both set the
            ' flag, and only 0 clears it.
            Spxx.Zzsp_Flag = Not (OC_DbFiledVal_Ret_IntegetVal(da("组装")) = 0)
            Spxx.Use_Flag = Not (OC_DbFiledVal_Ret_IntegetVal(da("使用")) = 0)
            Spxx.Stop_Flag = Not (OC_DbFiledVal_Ret_IntegetVal(da("停用")) = 0)
            Spxx.Wjg_Flag = Not (OC_DbFiledVal_Ret_IntegetVal(da("外加工产品")) = 0)
            Spxx.Pic_Path_Filename = OC_DbFiledVal_Ret_StrVal(da("图片路径"))
            Spxx.SPjj = OC_DbFiledVal_Ret_StrVal(da("产品简介"))
            Spxx.SPjj = OC_Str_Rules_BZ_to_char(Spxx.SPjj)
            Spxx.Zhchgsj = OC_DbFiledVal_Ret_StrVal(da("最后变更时间"))
            Spxx.Zhjhsj = OC_DbFiledVal_Ret_StrVal(da("最后进货时间"))
            Spxx.Creatsj = OC_DbFiledVal_Ret_StrVal(da("建档时间"))
            Spxx.Qtsx = OC_DbFiledVal_Ret_StrVal(da("其它属性"))
            Spxx.zjlb = OC_DbFiledVal_Ret_StrVal(da("质检类别"))
            Spxx.GYS = OC_DbFiledVal_Ret_StrVal(da("供应商"))
            Spxx.wjgs = OC_DbFiledVal_Ret_DecimalVal(da("外加工数"))
            Spxx.Bzq = OC_DbFiledVal_Ret_StrVal(da("保质期"))
            Spxx.MinCgSL = OC_DbFiledVal_Ret_DecimalVal(da("最低采购量"))
            Spxx.Scrq_str = OC_DbFiledVal_Ret_StrVal(da("生产日期"))
            Spxx.Dqrq_str = OC_DbFiledVal_Ret_StrVal(da("到期日期"))
            Spxx.Gy1 = OC_DbFiledVal_Ret_StrVal(da("工艺1"))
            Spxx.Gy2 = OC_DbFiledVal_Ret_StrVal(da("工艺2"))
            Spxx.Gy3 = OC_DbFiledVal_Ret_StrVal(da("工艺3"))
            Spxx.Gy4 = OC_DbFiledVal_Ret_StrVal(da("工艺4"))
            Spxx.Gy5 = OC_DbFiledVal_Ret_StrVal(da("工艺5"))
            Return True

        Catch ex As Exception
            MsgBox("读取商品信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
        End Try
    End Function
    '==============================================================
    '--------------------------------------------------
    '功能:读取商品信息某个字段
    '参数:cpbh 产品编号
    '     Field_Name 数据表字段名称
    '返回:如果参数正确返回读取的字段值,否则返回空值
    '-------------------------------------------------
    Public Function SP_Read_Val(ByVal Cpbh As String, ByVal Field_Name As String) As Object
        Dim da As OleDbDataReader = Nothing
        Try
            ' The field name is placed inside brackets, so a name with Chinese characters or
            ' spaces works. A name that is not a column makes the query throw, which shows a
            ' message and returns Nothing.
            SqlStr = "select [" & Field_Name & "] from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, da)
            If da.HasRows = False Then
                ' A missing product returns the Boolean False, not Nothing. Callers can therefore
                ' tell "no such product" (False) from "null column or error" (Nothing).
                Return False
            End If
            da.Read()

            If IsDBNull(da(Field_Name)) Then
                Return Nothing
            End If
            ' Returns the value as the provider types it, for example Boolean for a yes/no column
            ' or Integer for a number column.
            Return da(Field_Name)

        Catch ex As Exception
            MsgBox("读取商品信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        Finally
            If IsNothing(da) = False Then
                da.Close()
            End If
        End Try
    End Function
    '==============================================================
    '--------------------------------------------------
    '功能:判断商品是否停用
    '参数:cpbh 产品编号
    '     Prompt_Flag 是否弹出消息框 
    '返回:true 停用,false 没有停用
    '--------------------------------------------------
    Public Function SP_Read_Stop_state(ByVal Cpbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Try
            Dim StopVal As Object
            StopVal = SP_Read_Val(Cpbh, "停用")
            ' Nothing comes from a null 停用 column or a read error, and both count as stopped. An
            ' unknown code comes back as False from SP_Read_Val, so CBool(False) reports it as not
            ' stopped.
            If StopVal Is Nothing Then Return True

            ' CBool treats any nonzero number as True. The message appears only when the product
            ' is stopped and Prompt_Flag is set.
            If CBool(StopVal) And Prompt_Flag Then
                MessageBox.Show("产品" & Cpbh & " 已经停用！")
            End If
            Return CBool(StopVal)
        Catch ex As Exception
            ' A value CBool cannot convert, such as a non-Boolean string, lands here and is
            ' reported as stopped.
            Return True
        End Try
    End Function
#End Region

End Class
