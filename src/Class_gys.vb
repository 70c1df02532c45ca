Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.MyRunTimes.Mdl_加密
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.ExcelProc.Mdl_npoi
Imports lanrinia.ComboboxBhMc

''' <summary>
''' Keeps one supplier record in the public Gysxx buffer and moves it between that buffer and the
''' [供应商信息] table through the shared CNmain connection. Gys_Read fills the buffer, Check_info
''' validates it, and Gys_Add, Gys_Chg and gys_Add_To_Out turn it into INSERT or UPDATE text.
''' Imports stage rows from a chosen mdb or Excel file in gysxx_From_In_Struct, then copy each one
''' into Gysxx and add it. Exports read each code into Gysxx and write it to a copied mdb. Balance
''' helpers derive the amount owed as 总金额 minus 已付款 minus 预付款, and renames and deletes spread their
''' changes into related tables inside transactions.
''' </summary>
Public Class Class_GYS
    ''' <summary>
    ''' Shared scratch buffer for SQL text that most methods overwrite before running, so its value
    ''' only means something right after the statement that built it.
    ''' </summary>
    Private SqlStr As String = ""
    Private Dt As New DataTable
    Private N As Integer
    ''' <summary>
    ''' Holds one contact person's fields. Gys_Read, Gys_Add and Gys_Chg map Lxr slots 0 to 2 to the
    ''' numbered columns 联系人1 to 联系人3 and their 职务, 电话, 手机, qq and email companions.
    ''' </summary>
    Structure _Lxh
        Dim Xm As String
        Dim Zw As String
        Dim Dh As String
        Dim Sj As String
        Dim Qq As String
        Dim Email As String
    End Structure
    ''' <summary>
    ''' Flat image of one [供应商信息] row. Khh0 to Khh3 and Zh0 to Zh3 map to the columns numbered 1 to
    ''' 4. Zqk is never written to the table; it is derived as Zje - Zfk - Yfk. GYS_Init must
    ''' allocate Lxr before any contact slot is touched.
    ''' </summary>
    Structure _Gys
        Dim gysbh As String
        Dim gysmc As String
        Dim Lxr As _Lxh()
        Dim Dh As String
        Dim Sj As String
        Dim Cz As String
        Dim Email As String
        Dim Http As String
        Dim qq As String
        Dim Yb As String
        Dim Dz As String
        Dim Khh0 As String
        Dim Khh1 As String
        Dim Khh2 As String
        Dim Khh3 As String
        Dim Zh0 As String
        Dim Zh1 As String
        Dim Zh2 As String
        Dim Zh3 As String
        Dim Sh As String
        Dim Use_flag As Boolean
        Dim Fkqx As Integer
        Dim Lb As String
        Dim Bz As String
        Dim Jsfs As String
        Dim Fhfs As String
        Dim Jyfw As String
        Dim Xydj As String
        Dim Zje As Decimal
        Dim Zfk As Decimal
        Dim Yfk As Decimal
        Dim Zqk As Decimal
        Dim Stop_Flag As Boolean
    End Structure
    Structure _Yg
        Dim gh As String
    End Structure
    ''' <summary>
    ''' Working record shared by the read, validate, add, change and export paths. Callers fill it,
    ''' or let Gys_Read fill it, before calling Gys_Add, Gys_Chg or Check_info, because those
    ''' methods read it instead of taking parameters.
    ''' </summary>
    Public Gysxx As _Gys
    ''' <summary>
    ''' Staging array for imports. 从文件导入供应商 resets it, the mdb or Excel reader grows it by one slot
    ''' per accepted row, and the import loop then copies it into Gysxx one element at a time.
    ''' </summary>
    Public gysxx_From_In_Struct As _Gys()
    ''' <summary>
    ''' Allocates Gysxx.Lxr up front. Gys_Read never reinitialises the record, so without this its
    ''' Lxr(n) assignments would hit an unallocated array.
    ''' </summary>
    Public Sub New()
        GYS_Init(Gysxx)
    End Sub
    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a '...' SQL literal, e.g. a'b becomes
    ''' a''b. Nothing comes back as an empty string, so the concatenations never see a null.
    ''' </summary>
    Private Shared Function SqlStrVal(ByVal Val As String) As String
        If Val Is Nothing Then Return ""
        Return Val.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Resets a record in place through ByRef, so it works both on Gysxx and directly on an element
    ''' of gysxx_From_In_Struct. Strings become empty, flags become False and amounts become 0.
    ''' </summary>
    Public Sub GYS_Init(ByRef gysxx As _Gys)
        gysxx.gysbh = ""
        gysxx.gysmc = ""
        ' ReDim (3) creates indices 0 to 3 and drops any earlier contacts, so each record gets its
        ' own fresh contact array.
        ReDim gysxx.Lxr(3)
        For i = 0 To gysxx.Lxr.GetUpperBound(0)
            gysxx.Lxr(i).Xm = ""
            gysxx.Lxr(i).Zw = ""
            gysxx.Lxr(i).Dh = ""
            gysxx.Lxr(i).Sj = ""
            gysxx.Lxr(i).Qq = ""
            gysxx.Lxr(i).Email = ""
        Next
        gysxx.Dh = ""
        gysxx.Sj = ""
        gysxx.Cz = ""
        gysxx.Email = ""
        gysxx.Http = ""
        gysxx.qq = ""
        gysxx.Yb = ""
        gysxx.Dz = ""
        gysxx.Khh0 = ""
        gysxx.Khh1 = ""
        gysxx.Khh2 = ""
        gysxx.Khh3 = ""
        gysxx.Zh0 = ""
        gysxx.Zh1 = ""
        gysxx.Zh2 = ""
        gysxx.Zh3 = ""
        gysxx.Sh = ""
        gysxx.Use_flag = False
        gysxx.Fkqx = 0
        gysxx.Lb = ""
        gysxx.Bz = ""
        gysxx.Jsfs = ""
        gysxx.Fhfs = ""
        gysxx.Jyfw = ""
        gysxx.Xydj = ""
        gysxx.Zje = 0
        gysxx.Zfk = 0
        gysxx.Yfk = 0
        gysxx.Zqk = 0
        gysxx.Stop_Flag = False
    End Sub
    ''' <summary>
    ''' Loads one row into Gysxx, matching on the code when gysbh is non-empty and on the exact name
    ''' otherwise. Only the first matching row is read. Returns False when both keys are empty, when
    ''' no row matches, or when reading fails; a failure is also shown in a message box.
    ''' </summary>
    Public Function Gys_Read(ByVal gysbh As String, ByVal gysmc As String) As Boolean
        ' Cleared first so that after any failed read Gysxx.gysbh is empty and Check_info rejects
        ' the stale buffer; the other fields keep whatever the previous record held.
        Gysxx.gysbh = ""
        If gysbh = "" And gysmc = "" Then Return False
        Dim RsGYS As OleDb.OleDbDataReader = Nothing
        Try
            ' The code takes priority: when both arguments are given, gysmc is ignored.
            If gysbh <> "" Then
                SqlStr = "select * from [供应商信息] where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            Else
                SqlStr = "select * from [供应商信息] where [供应商]='" & SqlStrVal(gysmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, RsGYS)
            ' No matching row: returns before Read, so the buffer is left with an empty gysbh.
            If RsGYS.HasRows = False Then Return False
            RsGYS.Read()
            Gysxx.gysbh = OC_DbFiledVal_Ret_StrVal(RsGYS("供应商编号"))
            Gysxx.gysmc = OC_DbFiledVal_Ret_StrVal(RsGYS("供应商"))
            Gysxx.Dh = OC_DbFiledVal_Ret_StrVal(RsGYS("电话"))
            Gysxx.Sj = OC_DbFiledVal_Ret_StrVal(RsGYS("手机"))
            Gysxx.Cz = OC_DbFiledVal_Ret_StrVal(RsGYS("传真"))
            Gysxx.Email = OC_DbFiledVal_Ret_StrVal(RsGYS("email"))
            Gysxx.Http = OC_DbFiledVal_Ret_StrVal(RsGYS("http"))
            Gysxx.qq = OC_DbFiledVal_Ret_StrVal(RsGYS("qq"))
            Gysxx.Yb = OC_DbFiledVal_Ret_StrVal(RsGYS("邮编"))
            Gysxx.Dz = OC_DbFiledVal_Ret_StrVal(RsGYS("地址"))
            Gysxx.Khh0 = OC_DbFiledVal_Ret_StrVal(RsGYS("开户行1"))
            Gysxx.Khh1 = OC_DbFiledVal_Ret_StrVal(RsGYS("开户行2"))
            Gysxx.Khh2 = OC_DbFiledVal_Ret_StrVal(RsGYS("开户行3"))
            Gysxx.Khh3 = OC_DbFiledVal_Ret_StrVal(RsGYS("开户行4"))
            Gysxx.Zh0 = OC_DbFiledVal_Ret_StrVal(RsGYS("帐号1"))
            Gysxx.Zh1 = OC_DbFiledVal_Ret_StrVal(RsGYS("帐号2"))
            Gysxx.Zh2 = OC_DbFiledVal_Ret_StrVal(RsGYS("帐号3"))
            Gysxx.Zh3 = OC_DbFiledVal_Ret_StrVal(RsGYS("帐号4"))
            Gysxx.Sh = OC_DbFiledVal_Ret_StrVal(RsGYS("税号"))
            ' 使用 goes through the integer helper and is then assigned to a Boolean, so any
            ' non-zero value becomes True.
            Gysxx.Use_flag = OC_DbFiledVal_Ret_IntegetVal(RsGYS("使用"))
            Gysxx.Fkqx = OC_DbFiledVal_Ret_IntegetVal(RsGYS("付款期限"))
            Gysxx.Lb = OC_DbFiledVal_Ret_StrVal(RsGYS("类别"))
            Gysxx.Jsfs = OC_DbFiledVal_Ret_StrVal(RsGYS("货款结算方式"))
            Gysxx.Fhfs = OC_DbFiledVal_Ret_StrVal(RsGYS("发货方式"))
            Gysxx.Bz = OC_DbFiledVal_Ret_StrVal(RsGYS("备注"))
            ' 备注 is stored in a converted form. OC_Str_Rules_BZ_to_char turns it back here, and
            ' Gys_Add and Gys_Chg apply OC_Str_Rules_BZ_to_zy before writing, so the two
            ' conversions must stay paired.
            Gysxx.Bz = OC_Str_Rules_BZ_to_char(Gysxx.Bz)
            Gysxx.Jyfw = OC_DbFiledVal_Ret_StrVal(RsGYS("经营范围"))
            Gysxx.Xydj = OC_DbFiledVal_Ret_StrVal(RsGYS("信用等级"))
            Gysxx.Zje = OC_DbFiledVal_Ret_DecimalVal(RsGYS("总金额"))
            Gysxx.Zfk = OC_DbFiledVal_Ret_DecimalVal(RsGYS("已付款"))
            Gysxx.Yfk = OC_DbFiledVal_Ret_DecimalVal(RsGYS("预付款"))
            ' The outstanding amount is derived rather than read, e.g. 总金额 1000, 已付款 600 and 预付款
            ' 100 give Zqk = 1000 - 600 - 100 = 300.
            Gysxx.Zqk = Gysxx.Zje - Gysxx.Zfk - Gysxx.Yfk
            Gysxx.Stop_Flag = OC_DbFiledVal_Ret_BooleanVal(RsGYS("停用"))
            Gysxx.Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人1"))
            Gysxx.Lxr(0).Zw = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人职务1"))
            Gysxx.Lxr(0).Dh = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人电话1"))
            Gysxx.Lxr(0).Sj = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人手机1"))
            Gysxx.Lxr(0).Qq = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人qq1"))
            Gysxx.Lxr(0).Email = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人email1"))
            Gysxx.Lxr(1).Xm = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人2"))
            Gysxx.Lxr(1).Zw = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人职务2"))
            Gysxx.Lxr(1).Dh = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人电话2"))
            Gysxx.Lxr(1).Sj = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人手机2"))
            Gysxx.Lxr(1).Qq = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人qq2"))
            Gysxx.Lxr(1).Email = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人email2"))
            Gysxx.Lxr(2).Xm = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人3"))
            Gysxx.Lxr(2).Zw = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人职务3"))
            Gysxx.Lxr(2).Dh = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人电话3"))
            Gysxx.Lxr(2).Sj = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人手机3"))
            Gysxx.Lxr(2).Qq = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人qq3"))
            Gysxx.Lxr(2).Email = OC_DbFiledVal_Ret_StrVal(RsGYS("联系人email3"))
            Return True
        Catch ex As Exception
            MsgBox("读取供应商信息出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical)
            Return False
        Finally
            ' Closing in Finally covers the early Return False, the normal return and the
            ' exception path alike.
            If Not IsNothing(RsGYS) Then RsGYS.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 both for a real zero and for anything Gys_Read_Val reports as Nothing: an empty
    ''' code, no row, a null 付款期限 or a query error.
    ''' </summary>
    Public Function Gys_Read_Fkqx(ByVal gysbh As String) As Integer
        Dim Val As Object = Nothing
        Val = Gys_Read_Val(gysbh, "", "付款期限")
        If Val Is Nothing Then Return 0
        Return CType(Val, Integer)
    End Function
    ''' <summary>
    ''' Looks up the name by code through Gys_Read_Val. No row, a null value and a failed conversion
    ''' all give an empty string.
    ''' </summary>
    Public Function Get_Gys_Mc(ByVal bh As String) As String
        Dim Vals As Object = Nothing
        Try
            Vals = Gys_Read_Val(bh, "", "供应商")
            If Vals Is Nothing Then Return ""
            Return CType(Vals, String)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reverse of Get_Gys_Mc: passes the name with an empty code, so Gys_Read_Val matches on [供应商].
    ''' </summary>
    Public Function Get_Gys_BH(ByVal MC As String) As String
        Dim Vals As Object = Nothing
        Try
            Vals = Gys_Read_Val("", MC, "供应商编号")
            If Vals Is Nothing Then Return ""
            Return CType(Vals, String)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads one column by name for one supplier, using the same code-first matching as Gys_Read.
    ''' Field_Name is placed inside brackets exactly as given, so it must name a real column of
    ''' [供应商信息]. Nothing stands for empty keys, no row, a DBNull value and any exception alike, so
    ''' callers cannot tell these cases apart.
    ''' </summary>
    Public Function Gys_Read_Val(ByVal gysbh As String, ByVal gysmc As String, ByVal Field_Name As String) As Object
        If gysbh = "" And gysmc = "" Then Return Nothing
        Dim RsGYS As OleDb.OleDbDataReader = Nothing
        Try
            If gysbh <> "" Then
                SqlStr = "select [" & Field_Name & "] from [供应商信息] where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            Else
                SqlStr = "select [" & Field_Name & "] from [供应商信息] where [供应商]='" & SqlStrVal(gysmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, RsGYS)
            If RsGYS.HasRows = False Then Return Nothing
            RsGYS.Read()
            If IsDBNull(RsGYS(Field_Name)) Then Return Nothing
            Return RsGYS(Field_Name)
        Catch ex As Exception
            Return Nothing
        Finally
            If Not IsNothing(RsGYS) Then RsGYS.Close()
        End Try
    End Function
    ''' <summary>
    ''' Gives a three-way answer as text: 停用 when the flag is set, 没停用 when it is not, and 无此供应商 for
    ''' empty keys, no row or any error. An error therefore reads the same as a missing supplier.
    ''' </summary>
    Public Function Gys_Read_Stop_state(ByVal gysbh As String, ByVal gysmc As String) As String
        If gysbh = "" And gysmc = "" Then Return "无此供应商"
        Dim RsGYS As OleDb.OleDbDataReader = Nothing
        Try
            If gysbh <> "" Then
                SqlStr = "select [停用] from [供应商信息] where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            Else
                SqlStr = "select [停用] from [供应商信息] where [供应商]='" & SqlStrVal(gysmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, RsGYS)

            If RsGYS.HasRows = False Then Return "无此供应商"
            RsGYS.Read()
            If OC_DbFiledVal_Ret_BooleanVal(RsGYS("停用")) = True Then Return "停用"
            Return "没停用"
        Catch ex As Exception
            Return "无此供应商"
        Finally
            If Not IsNothing(RsGYS) Then RsGYS.Close()
        End Try
    End Function
    ''' <summary>
    ''' Minimum rule for writing Gysxx: both the code and the name must be non-empty. It stops at
    ''' the first failure and shows that failure's own message.
    ''' </summary>
    Public Function Check_info() As Boolean
        If Gysxx.gysbh = "" Then
            MsgBox("供应商编号不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Gysxx.gysmc = "" Then
            MsgBox("供应商名称不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Inserts Gysxx as a new row. For Add_Type 导入供应商 and 旧版导入 it skips validation, the duplicate
    ''' checks and the success message; the import loop in 从文件导入供应商 checks existence itself before
    ''' calling with 导入供应商. Returns True once RunSql completes, and False for a rejected record or
    ''' any exception.
    ''' </summary>
    Public Function Gys_Add(ByVal Add_Type As String) As Boolean
        If Add_Type <> "导入供应商" And Add_Type <> "旧版导入" Then
            If Check_info() = False Then Return False
            ' The code is checked before the name, so a record that clashes on both reports only
            ' the code.
            If Check_Exist_Gysbh(Gysxx.gysbh) = True Then
                MsgBox("供应商编号:" & Gysxx.gysbh & " 已存在，增加失败！", MsgBoxStyle.Information)
                Return False
            End If
            If Check_Exist_Gysmc(Gysxx.gysmc) = True Then
                MsgBox("供应商名称:" & Gysxx.gysmc & " 已存在，增加失败？", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Try
            ' Converts 备注 inside Gysxx itself, so after the call the buffer holds the stored form
            ' rather than the form Gys_Read produced.
            Gysxx.Bz = OC_Str_Rules_BZ_to_zy(Gysxx.Bz)
            ' The column list here and the value list below must stay in the same order, 49
            ' columns against 49 values.
            SqlStr = "insert into [供应商信息] (供应商编号,供应商,电话,手机,传真,email,http,qq,邮编,地址"
            SqlStr = SqlStr & ",开户行1,开户行2,开户行3,开户行4,帐号1,帐号2,帐号3,帐号4"
            SqlStr = SqlStr & ",税号,使用,付款期限,类别,货款结算方式,发货方式,经营范围,信用等级,总金额,已付款,预付款,停用,备注"
            SqlStr = SqlStr & ",联系人1,联系人职务1,联系人电话1,联系人手机1,联系人qq1,联系人email1"
            SqlStr = SqlStr & ",联系人2,联系人职务2,联系人电话2,联系人手机2,联系人qq2,联系人email2"
            SqlStr = SqlStr & ",联系人3,联系人职务3,联系人电话3,联系人手机3,联系人qq3,联系人email3"
            SqlStr = SqlStr & ") Values ("
            SqlStr = SqlStr & "'" & SqlStrVal(Gysxx.gysbh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.gysmc) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Cz) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Http) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Yb) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Dz) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh0) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh1) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh2) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh3) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh0) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh1) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh2) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh3) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Sh) & "'"
            ' 使用 always starts as False for a new row, whatever Gysxx.Use_flag holds.
            SqlStr = SqlStr & "," & CStr(False)
            SqlStr = SqlStr & "," & CStr(Gysxx.Fkqx)
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lb) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Jsfs) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Fhfs) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Jyfw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Xydj) & "'"
            ' Only 旧版导入 carries the three totals across. Every other add starts 总金额, 已付款 and 预付款
            ' at 0, so a new supplier's derived balance starts at 0.
            If Add_Type <> "旧版导入" Then
                SqlStr = SqlStr & "," & CStr(0)
                SqlStr = SqlStr & "," & CStr(0)
                SqlStr = SqlStr & "," & CStr(0)
            Else
                SqlStr = SqlStr & "," & CStr(Gysxx.Zje)
                SqlStr = SqlStr & "," & CStr(Gysxx.Zfk)
                SqlStr = SqlStr & "," & CStr(Gysxx.Yfk)
            End If
            SqlStr = SqlStr & "," & CStr(Gysxx.Stop_Flag)
            SqlStr = SqlStr & ",'" & Gysxx.Bz & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Email) & "'"
            SqlStr = SqlStr & ")"
            CNmain.RunSql(SqlStr.ToString)
            ' Imports stay silent so that a batch does not raise one message per row.
            If Add_Type <> "导入供应商" And Add_Type <> "旧版导入" Then 'Add_Type=导入供应商 为导入时
                MsgBox("供应商增加成功！", vbInformation)
            End If
            Return True
        Catch ex As Exception

            MsgBox("增加失败！" & vbCrLf & "供应商编号:" & Gysxx.gysbh & ",名称:" & Gysxx.gysmc & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 导出供应商信息到新的mdb文件
    ''' </summary>
    ''' <param name="gysbh">供应商编号数组</param>
    Public Function 导出供应商到MDB(ByVal gysbh() As String, ByVal Prompt_flag As Boolean) As Integer
        ' Asks for confirmation first. Answering No returns -1, the same value used for a missing
        ' template or for stopping after a failed supplier. An exception returns 0, and normal
        ' completion returns the number of suppliers written.
        If MessageBox.Show("您现在确认要把这些供应商导出生成mdb文件吗？" & vbCrLf & "复制生成的mdb文件，可以导入回到大洋软件里" & vbCrLf & "导入方法:软件窗口的【供应商信息】-按钮【工具】-【导入】-【从mdb文件导入】", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return -1
        ' The output name carries the current time down to the second. File.Copy below is told to
        ' overwrite, so two exports within the same second end up in one file.
        Dim CncopyFileName As String = Get_Output_Path() & "\" & "导出供应商信息_" & Now.ToString("yyyyMMddHHmmss") & ".mdb"
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Dim RsTem As OleDb.OleDbDataReader = Nothing
        Dim CncopyDB As New MyDB
        Dim Spkc As New Class_SP
        Dim Gys_count As Integer = 0
        Try
            ' The empty database beside the executable serves as the template; without it nothing
            ' can be written.
            If System.IO.File.Exists(Application.StartupPath & "\" & Main_Mdb_EMP_Filename) = False Then
                MessageBox.Show("在软件路径 " & Application.StartupPath & " 里缺少 " & Main_Mdb_EMP_Filename & " 文件！")
                Return -1
            End If
            ' The copy, not the template, receives the rows, and CncopyDB is closed in Finally on
            ' every path.
            System.IO.File.Copy(Application.StartupPath & "\" & Main_Mdb_EMP_Filename, CncopyFileName, True)
            CncopyDB.OpenDb("access", CncopyFileName, "admin", Mdb_Pass, "")
            '生成mdb文件，并向mdb文件写入供应商信息
            For gsn = 0 To gysbh.GetUpperBound(0)
                If gysbh(gsn) = "" Then Continue For
                If Gys_Read(gysbh(gsn), "") = False Then
                    If MessageBox.Show("不能找到供应商:" & gysbh(gsn) & " ，您要继续导出吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return -1
                Else
                    If gys_Add_To_Out(CncopyDB) = False Then
                        If MessageBox.Show("供应商:" & gysbh(gsn) & " 导出失改，您要继续导出吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return -1
                        Continue For
                    End If
                    ' Counted only after gys_Add_To_Out succeeds, so Gys_count equals the number
                    ' of rows actually in the new file.
                    Gys_count += 1
                End If
            Next
            '检查是否有记录导出生成
            If Prompt_flag = True Then
                If Gys_count > 0 Then
                    MessageBox.Show("导出成功，共导出了 " & Gys_count.ToString & " 个供应商!" & vbCrLf & "导出文件:" & CncopyFileName)
                Else
                    MessageBox.Show("导出失败,没有商品被导出！")
                End If
            End If
            Return Gys_count
        Catch ex As Exception
            MessageBox.Show("导出供应商信息有误！" & vbCrLf & ex.Message)
            Return 0
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
            If Not IsNothing(RsTem) Then RsTem.Close()
            CncopyDB.Close()
        End Try
    End Function


    ''' <summary>
    ''' Writes Gysxx into the export database with its totals at zero and both 停用 and 使用 False, so
    ''' the copy carries contact, bank and terms data but no balances. Check_info runs first, so a
    ''' record with an empty code or name is not written. Any failure, including one in the category
    ''' insert, shows a message and returns False.
    ''' </summary>
    Private Function gys_Add_To_Out(ByRef CncopyDB As MyDB) As Boolean
        If Check_info() = False Then Return False
        Try
            ' Runs once per exported supplier, so a 类别 shared by several suppliers is inserted
            ' once for each of them. If this insert throws, the supplier row below is not written.
            SqlStr = "insert into 类别 (顺序,类别,类别层次,项目) values (0,'" & SqlStrVal(Gysxx.Lb) & "',1,'供应商')" '向类别表中添加供货商的类别，出口文件mdb主要用类别的id辨识
            CncopyDB.RunSql(SqlStr)
            SqlStr = "insert into [供应商信息] (供应商编号,供应商,电话,手机,传真,email,http,qq,邮编,地址"
            SqlStr = SqlStr & ",开户行1,开户行2,开户行3,开户行4,帐号1,帐号2,帐号3,帐号4"
            SqlStr = SqlStr & ",税号,使用,付款期限,类别,货款结算方式,发货方式,经营范围,信用等级,总金额,已付款,预付款,停用,备注"
            SqlStr = SqlStr & ",联系人1,联系人职务1,联系人电话1,联系人手机1,联系人qq1,联系人email1"
            SqlStr = SqlStr & ",联系人2,联系人职务2,联系人电话2,联系人手机2,联系人qq2,联系人email2"
            SqlStr = SqlStr & ",联系人3,联系人职务3,联系人电话3,联系人手机3,联系人qq3,联系人email3"
            SqlStr = SqlStr & ") Values ("
            SqlStr = SqlStr & "'" & SqlStrVal(Gysxx.gysbh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.gysmc) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Cz) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Http) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Yb) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Dz) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh0) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh1) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh2) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Khh3) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh0) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh1) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh2) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Zh3) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Sh) & "'"
            SqlStr = SqlStr & "," & CStr(False)
            SqlStr = SqlStr & "," & CStr(Gysxx.Fkqx)
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lb) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Jsfs) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Fhfs) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Jyfw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Xydj) & "'"
            SqlStr = SqlStr & "," & CStr(0)
            SqlStr = SqlStr & "," & CStr(0)
            SqlStr = SqlStr & "," & CStr(0)
            SqlStr = SqlStr & "," & CStr(False)
            ' 备注 goes out in the form Gys_Read left in the buffer, escaped for the literal.
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Bz) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(0).Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(1).Email) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlStrVal(Gysxx.Lxr(2).Email) & "'"
            SqlStr = SqlStr & ")"
            CncopyDB.RunSql(SqlStr.ToString)
            Return True
        Catch ex As Exception
            MsgBox("增加失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick an mdb, stages every row of its [供应商信息] table in gysxx_From_In_Struct,
    ''' and collects the distinct 类别 values in GYSLB. Returns the number of staged rows, or -1 when
    ''' the dialog is cancelled, the table is empty or reading fails. Only the single 联系人 column is
    ''' read, into contact slot 0; totals, 使用 and 停用 are reset rather than imported.
    ''' </summary>
    Private Function 导入mdb_读取供应商信息与类别(ByRef GYSLB() As String) As Integer
        Dim Finds As New FrmFrom_Select_file("")
        Finds.Find_File_Type = "Mdb文件|*.mdb"
        Finds.LBmain.Text = "选择要导入的Mdb文件"
        Finds.LBfile.Text = "MDB文件:"
        Finds.Text = Finds.LBmain.Text
        If Finds.ShowDialog <> Windows.Forms.DialogResult.OK Then Return -1
        Dim Filename As String = Finds.TxtPath_Filename.Text
        Dim n As Integer = -1
        Dim Dbmain As New MyDB
        Dim TmpDr As OleDb.OleDbDataReader = Nothing
        Try
            ' Opens the chosen file with the same admin account and Mdb_Pass that the export uses
            ' for its copy.
            Dbmain.OpenDb("access", Filename, "admin", Mdb_Pass, "")
            Dbmain.RunSql("select * from [供应商信息] ", TmpDr)
            If TmpDr.HasRows = False Then Return -1
            Do While TmpDr.Read = True
                n += 1
                ' Grows the staging array by one slot per row, and ReDim Preserve keeps the
                ' earlier records. GYS_Init must then allocate this record's own Lxr array, or the
                ' Lxr(0) assignment below would hit an unallocated array.
                ReDim Preserve gysxx_From_In_Struct(n)
                GYS_Init(gysxx_From_In_Struct(n))
                gysxx_From_In_Struct(n).gysbh = OC_DbFiledVal_Ret_StrVal(TmpDr("供应商编号"))
                gysxx_From_In_Struct(n).gysmc = OC_DbFiledVal_Ret_StrVal(TmpDr("供应商"))
                gysxx_From_In_Struct(n).Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(TmpDr("联系人"))
                gysxx_From_In_Struct(n).Dh = OC_DbFiledVal_Ret_StrVal(TmpDr("电话"))
                gysxx_From_In_Struct(n).Sj = OC_DbFiledVal_Ret_StrVal(TmpDr("手机"))
                gysxx_From_In_Struct(n).Cz = OC_DbFiledVal_Ret_StrVal(TmpDr("传真"))
                gysxx_From_In_Struct(n).Email = OC_DbFiledVal_Ret_StrVal(TmpDr("email"))
                gysxx_From_In_Struct(n).Http = OC_DbFiledVal_Ret_StrVal(TmpDr("http"))
                gysxx_From_In_Struct(n).qq = OC_DbFiledVal_Ret_StrVal(TmpDr("qq"))
                gysxx_From_In_Struct(n).Yb = OC_DbFiledVal_Ret_StrVal(TmpDr("邮编"))
                gysxx_From_In_Struct(n).Dz = OC_DbFiledVal_Ret_StrVal(TmpDr("地址"))
                gysxx_From_In_Struct(n).Khh0 = OC_DbFiledVal_Ret_StrVal(TmpDr("开户行1"))
                gysxx_From_In_Struct(n).Khh1 = OC_DbFiledVal_Ret_StrVal(TmpDr("开户行2"))
                gysxx_From_In_Struct(n).Khh2 = OC_DbFiledVal_Ret_StrVal(TmpDr("开户行3"))
                gysxx_From_In_Struct(n).Khh3 = OC_DbFiledVal_Ret_StrVal(TmpDr("开户行4"))
                gysxx_From_In_Struct(n).Zh0 = OC_DbFiledVal_Ret_StrVal(TmpDr("帐号1"))
                gysxx_From_In_Struct(n).Zh1 = OC_DbFiledVal_Ret_StrVal(TmpDr("帐号2"))
                gysxx_From_In_Struct(n).Zh2 = OC_DbFiledVal_Ret_StrVal(TmpDr("帐号3"))
                gysxx_From_In_Struct(n).Zh3 = OC_DbFiledVal_Ret_StrVal(TmpDr("帐号4"))
                gysxx_From_In_Struct(n).Sh = OC_DbFiledVal_Ret_StrVal(TmpDr("税号"))
                gysxx_From_In_Struct(n).Use_flag = False
                gysxx_From_In_Struct(n).Fkqx = OC_DbFiledVal_Ret_IntegetVal(TmpDr("付款期限"))
                gysxx_From_In_Struct(n).Lb = OC_DbFiledVal_Ret_StrVal(TmpDr("类别"))
                gysxx_From_In_Struct(n).Jsfs = OC_DbFiledVal_Ret_StrVal(TmpDr("货款结算方式"))
                gysxx_From_In_Struct(n).Fhfs = OC_DbFiledVal_Ret_StrVal(TmpDr("发货方式"))
                gysxx_From_In_Struct(n).Bz = OC_DbFiledVal_Ret_StrVal(TmpDr("备注"))
                gysxx_From_In_Struct(n).Jyfw = OC_DbFiledVal_Ret_StrVal(TmpDr("经营范围"))
                gysxx_From_In_Struct(n).Xydj = OC_DbFiledVal_Ret_StrVal(TmpDr("信用等级"))
                gysxx_From_In_Struct(n).Zje = 0
                gysxx_From_In_Struct(n).Zfk = 0
                gysxx_From_In_Struct(n).Yfk = 0
                gysxx_From_In_Struct(n).Zqk = 0
                gysxx_From_In_Struct(n).Stop_Flag = False
            Loop
            ReDim GYSLB(0)
            ' The first reader is closed before the variable is reused for the distinct-category
            ' query.
            If Not IsNothing(TmpDr) Then TmpDr.Close()
            Dbmain.RunSql("select distinct 类别 from [供应商信息] ", TmpDr)
            ' With no category rows GYSLB becomes Nothing, which 从文件导入供应商 checks before looping;
            ' otherwise the loop below rebuilds it from index 0.
            If TmpDr.HasRows = False Then GYSLB = Nothing
            Dim GK As Integer = -1
            Do While TmpDr.Read = True
                GK += 1
                ReDim Preserve GYSLB(GK)
                GYSLB(GK) = OC_DbFiledVal_Ret_StrVal(TmpDr("类别"))
            Loop
            ' n started at -1, so n + 1 is the row count, e.g. three rows leave n = 2 and return
            ' 3.
            Return n + 1
        Catch ex As Exception
            MsgBox("读取导入mdb文件的供应商信息出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical)
            Return -1
        Finally
            If Not IsNothing(TmpDr) Then TmpDr.Close()
            Dbmain.Close()
        End Try
    End Function
    ''' <summary>
    ''' Excel counterpart of the mdb reader: it stages rows from the chosen sheet and gathers
    ''' categories as it goes. Returns 0 when ReadExcelToDatatable gives Nothing, and -1 on cancel,
    ''' an empty table or an error. Otherwise it returns the number of rows kept, which is 0 when
    ''' every row lacks a code or a name.
    ''' </summary>
    Private Function 导入excel_读取供应商信息与类别(ByRef GYSLB() As String) As Integer
        Dim Finds As New FrmFrom_Select_file("")
        Finds.Find_File_Type = "Excel文件|*.xls;*.xlsx"
        Finds.LBmain.Text = "选择要导入的Excel文件"
        Finds.LBfile.Text = "Excel文件:"
        Finds.Text = Finds.LBmain.Text
        Finds.Look_Find_PathFilename = MyVal.Mdl_全局常量.Con_供应商信息格式范例文件
        If Finds.ShowDialog <> Windows.Forms.DialogResult.OK Then Return -1
        Dim Filename As String = Finds.TxtPath_Filename.Text
        Dim TmpVal As String = ""
        Dim Row_key As Boolean = False
        Dim n As Integer = -1
        Try
            Dim Tmp_dt = New DataTable()
            Tmp_dt = ReadExcelToDatatable(Filename)
            If Tmp_dt Is Nothing Then
                Return 0
            End If
            If Tmp_dt.Rows.Count = 0 Then
                Return -1
            Else
                Dim GK As Integer = -1
                For Each Dr As DataRow In Tmp_dt.Rows
                    ' Rows without both a code and a name are skipped and not counted. Every
                    ' column read below must exist in the sheet, because DataRow throws on an
                    ' unknown column name and the whole read then returns -1.
                    If OC_DbFiledVal_Ret_StrVal(Dr("供应商编号")) = "" Or OC_DbFiledVal_Ret_StrVal(Dr("供应商")) = "" Then Continue For
                    n += 1
                    ReDim Preserve gysxx_From_In_Struct(n)
                    GYS_Init(gysxx_From_In_Struct(n))
                    gysxx_From_In_Struct(n).gysbh = OC_DbFiledVal_Ret_StrVal(Dr("供应商编号"))
                    gysxx_From_In_Struct(n).gysmc = OC_DbFiledVal_Ret_StrVal(Dr("供应商"))
                    gysxx_From_In_Struct(n).Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(Dr("联系人"))
                    gysxx_From_In_Struct(n).Dh = OC_DbFiledVal_Ret_StrVal(Dr("电话"))
                    gysxx_From_In_Struct(n).Sj = OC_DbFiledVal_Ret_StrVal(Dr("手机"))
                    gysxx_From_In_Struct(n).Cz = OC_DbFiledVal_Ret_StrVal(Dr("传真"))
                    gysxx_From_In_Struct(n).Email = OC_DbFiledVal_Ret_StrVal(Dr("email"))
                    gysxx_From_In_Struct(n).Http = OC_DbFiledVal_Ret_StrVal(Dr("http"))
                    gysxx_From_In_Struct(n).qq = OC_DbFiledVal_Ret_StrVal(Dr("qq"))
                    gysxx_From_In_Struct(n).Yb = OC_DbFiledVal_Ret_StrVal(Dr("邮编"))
                    gysxx_From_In_Struct(n).Dz = OC_DbFiledVal_Ret_StrVal(Dr("地址"))
                    gysxx_From_In_Struct(n).Khh0 = OC_DbFiledVal_Ret_StrVal(Dr("开户行1"))
                    gysxx_From_In_Struct(n).Khh1 = OC_DbFiledVal_Ret_StrVal(Dr("开户行2"))
                    gysxx_From_In_Struct(n).Khh2 = OC_DbFiledVal_Ret_StrVal(Dr("开户行3"))
                    gysxx_From_In_Struct(n).Khh3 = OC_DbFiledVal_Ret_StrVal(Dr("开户行4"))
                    gysxx_From_In_Struct(n).Zh0 = OC_DbFiledVal_Ret_StrVal(Dr("帐号1"))
                    gysxx_From_In_Struct(n).Zh1 = OC_DbFiledVal_Ret_StrVal(Dr("帐号2"))
                    gysxx_From_In_Struct(n).Zh2 = OC_DbFiledVal_Ret_StrVal(Dr("帐号3"))
                    gysxx_From_In_Struct(n).Zh3 = OC_DbFiledVal_Ret_StrVal(Dr("帐号4"))
                    gysxx_From_In_Struct(n).Sh = OC_DbFiledVal_Ret_StrVal(Dr("税号"))
                    gysxx_From_In_Struct(n).Use_flag = False
                    gysxx_From_In_Struct(n).Fkqx = OC_DbFiledVal_Ret_IntegetVal(Dr("付款期限"))
                    gysxx_From_In_Struct(n).Lb = OC_DbFiledVal_Ret_StrVal(Dr("类别"))
                    gysxx_From_In_Struct(n).Jsfs = OC_DbFiledVal_Ret_StrVal(Dr("货款结算方式"))
                    gysxx_From_In_Struct(n).Fhfs = OC_DbFiledVal_Ret_StrVal(Dr("发货方式"))
                    gysxx_From_In_Struct(n).Jyfw = OC_DbFiledVal_Ret_StrVal(Dr("经营范围"))
                    gysxx_From_In_Struct(n).Xydj = OC_DbFiledVal_Ret_StrVal(Dr("信用等级"))
                    gysxx_From_In_Struct(n).Zje = 0
                    gysxx_From_In_Struct(n).Zfk = 0
                    gysxx_From_In_Struct(n).Yfk = 0
                    gysxx_From_In_Struct(n).Zqk = 0
                    gysxx_From_In_Struct(n).Stop_Flag = False
                    gysxx_From_In_Struct(n).Bz = OC_DbFiledVal_Ret_StrVal(Dr("备注"))

                    ' Adds a category only when Check_arr_samp_strval reports it absent. The
                    ' caller passes GYSLB with one empty slot and GK starts at -1, so the first
                    ' new category overwrites index 0 instead of leaving a blank entry.
                    If Check_arr_samp_strval(GYSLB, OC_DbFiledVal_Ret_StrVal(Dr("类别"))) = False Then
                        GK += 1
                        ReDim Preserve GYSLB(GK)
                        GYSLB(GK) = OC_DbFiledVal_Ret_StrVal(Dr("类别"))
                    End If
                Next
                Return n + 1
            End If
        Catch ex As Exception
            MsgBox("读取导入Excel文件的供应商信息出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Import driver. It stages records from an mdb when In_Type is MDB in any letter case, or from
    ''' Excel otherwise, then asks for confirmation. It adds each record whose code and name are
    ''' both new, then registers categories not yet in SysVal_Gyslb_name; existing suppliers are
    ''' neither added nor updated. Returns the number added, or -1 on a read failure, a No answer, a
    ''' declined continuation after a failed add, or an exception.
    ''' </summary>
    Public Function 从文件导入供应商(ByVal In_Type As String, ByVal Prompt_Flag As Boolean) As Integer
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Dim RsTem As OleDb.OleDbDataReader = Nothing
        Dim n As Integer = 0 '计数器
        ' Starts from one default slot. The readers overwrite index 0 first because their counters
        ' start at -1, so afterwards the array length equals the number of staged rows.
        ReDim gysxx_From_In_Struct(0)
        Dim GYSLB(0) As String '供应商类别数组
        Dim Flag_GYSLB As Boolean = False
        Dim frmproc As frmproc_in = Nothing
        Try
            Select Case In_Type.ToUpper
                Case "MDB"
                    If 导入mdb_读取供应商信息与类别(GYSLB) = -1 Then
                        System.Windows.Forms.MessageBox.Show("没能读取到供应商，导入失败！")
                        Return -1
                    End If
                Case Else
                    ' The Excel reader's 0 (no table or no usable rows) is treated as a failure
                    ' along with -1.
                    If 导入excel_读取供应商信息与类别(GYSLB) <= 0 Then
                        System.Windows.Forms.MessageBox.Show("没能读取到供应商，导入失败！")
                        Return -1
                    End If
            End Select
            If MessageBox.Show("共从导入文件中读取到:" & CStr(gysxx_From_In_Struct.GetUpperBound(0) + 1).ToString & " 个供应商资料，您确认要导入吗？" & vbCrLf & vbCrLf & "注:如果导入的供应商名称或供应商编号已存在将不会再导入也不会更新！", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return -1
            ' The progress form is sized to the staged count. It is disposed both after the loop
            ' and in Finally, so early returns close it too.
            frmproc = New frmproc_in(1, gysxx_From_In_Struct.GetUpperBound(0) + 1)
            frmproc.Show()
            For m = 0 To gysxx_From_In_Struct.GetUpperBound(0)
                ' Stopping only leaves the loop: the category step still runs and the count added
                ' so far is returned.
                If frmproc.Get_End_Flag = True Then Exit For '进度窗口里的放弃按钮会设置Get_End_Flag为True，按下后就不继续执行
                frmproc.Add_1() '进度窗口进度加1
                ' DoEvents lets the progress form repaint and handle its stop button between rows.
                System.Windows.Forms.Application.DoEvents()
                ' Structure assignment copies the fields into Gysxx. Lxr is an array, though, so
                ' Gysxx.Lxr refers to the staged record's own contact array.
                Gysxx = gysxx_From_In_Struct(m)
                ' This skip test is the only duplicate guard here, because Gys_Add with 导入供应商 does
                ' no check of its own.
                If Check_Exist_Gysbh(Gysxx.gysbh) = True Or Check_Exist_Gysmc(Gysxx.gysmc) = True Then Continue For
                If Gys_Add("导入供应商") = False Then
                    If MessageBox.Show("供应商:" & Gysxx.gysbh & " 导入失改，您要继续导入吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return -1
                Else
                    n = n + 1
                End If
            Next
            '向供应商类别表写入新增类别
            SysVal_read("供应商类别")
            If GYSLB Is Nothing = False Then
                For m = 0 To GYSLB.GetUpperBound(0)
                    Flag_GYSLB = False
                    ' Compares each category read from the file with SysVal_Gyslb_name by exact
                    ' string equality, after the SysVal_read call above.
                    For o = 0 To SysVal_Gyslb_name.GetUpperBound(0)
                        If SysVal_Gyslb_name(o) = GYSLB(m) Then Flag_GYSLB = True
                    Next
                    ' A new category gets a 顺序 of 10000 plus the current year, month, day, hour,
                    ' minute and second added together as numbers before & joins the text. For
                    ' example, at 10:30:15 the time parts add 10 + 30 + 15 = 55 on top of 10000
                    ' and the date parts. Empty categories and ones already known are not
                    ' inserted.
                    If Flag_GYSLB = False And GYSLB(m) <> "" Then CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & 10000 + Today.Year + Today.Month + Today.Day + Now.Hour + Now.Minute + Now.Second & ",'" & SqlStrVal(GYSLB(m)) & "',1,'供应商类别')")
                Next
            End If
            ' Called again after the inserts so that SysVal_read runs with the new category rows
            ' in place.
            SysVal_read("供应商类别")
            frmproc.Dispose()
            ' The summary shows both counts, e.g. 10 rows read with 3 already present gives 7
            ' added when no add fails.
            If Prompt_Flag = True Then MessageBox.Show("导入操作完成，共读取到" & CStr(gysxx_From_In_Struct.GetUpperBound(0) + 1) & " 个供应商，导入成功了 " & n.ToString & " 个供应商!")
            Return n
        Catch ex As Exception
            MessageBox.Show("导入供应商信息有误！" & vbCrLf & ex.Message)
            Return -1
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
            If Not IsNothing(RsTem) Then RsTem.Close()
            If Not IsNothing(frmproc) Then frmproc.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Updates the row identified by Sou_Gysbh with the contents of Gysxx. When the code or name
    ''' changes, it also rewrites the copies of the old value kept in other tables, all in one
    ''' transaction. Sou_Gysbh must be non-empty and Gysxx must pass Check_info. Returns False with
    ''' a message when the new code or name is taken or the original row is gone.
    ''' </summary>
    Public Function Gys_Chg(ByVal Sou_Gysbh As String, ByVal Sou_Gysmc As String) As Boolean
        Dim TranF As Boolean = False
        If Sou_Gysbh = "" Then Return False
        If Check_info() = False Then Return False
        ' The comparison ignores case, so changing only the letter case, e.g. g001 to G001, skips
        ' the existence check that would otherwise find the row being edited.
        If Sou_Gysbh.ToUpper <> Gysxx.gysbh.ToUpper Then
            If Check_Exist_Gysbh(Gysxx.gysbh) = True Then
                MessageBox.Show("供应商编号:" & Gysxx.gysbh & " 已存在，增加失败！")
                Return False
            End If
        End If
        If Sou_Gysmc.ToUpper <> Gysxx.gysmc.ToUpper Then
            If Check_Exist_Gysmc(Gysxx.gysmc) = True Then
                MessageBox.Show("供应商名称:" & Gysxx.gysmc & " 已存在，增加失败！")
                Return False
            End If
        End If
        ' Checked just before the transaction, so a row deleted or renamed elsewhere since it was
        ' loaded is reported instead of updated.
        If Check_Exist_Gysbh(Sou_Gysbh) = False Then
            MessageBox.Show(Sou_Gysbh & " 不存在（可能已被其它用户删除或修改，操作不成功！")
            Return False
        End If
        ' TranF stays True from here until Commit, so Finally rolls back any exit that does not
        ' reach Commit.
        CNmain.BeginTransaction()
        TranF = True
        Try
            ' Converts 备注 in place the same way Gys_Add does, so Gysxx holds the stored form
            ' afterwards.
            Gysxx.Bz = OC_Str_Rules_BZ_to_zy(Gysxx.Bz)
            SqlStr = "update [供应商信息] set "
            SqlStr = SqlStr & "  供应商编号='" & SqlStrVal(Gysxx.gysbh) & "'"
            SqlStr = SqlStr & "  ,供应商='" & SqlStrVal(Gysxx.gysmc) & "'"
            SqlStr = SqlStr & "  ,电话='" & SqlStrVal(Gysxx.Dh) & "'"
            SqlStr = SqlStr & "  ,手机='" & SqlStrVal(Gysxx.Sj) & "'"
            SqlStr = SqlStr & "  ,传真='" & SqlStrVal(Gysxx.Cz) & "'"
            SqlStr = SqlStr & "  ,email='" & SqlStrVal(Gysxx.Email) & "'"
            SqlStr = SqlStr & "  ,http='" & SqlStrVal(Gysxx.Http) & "'"
            SqlStr = SqlStr & "  ,qq='" & SqlStrVal(Gysxx.qq) & "'"
            SqlStr = SqlStr & "  ,邮编='" & SqlStrVal(Gysxx.Yb) & "'"
            SqlStr = SqlStr & "  ,地址='" & SqlStrVal(Gysxx.Dz) & "'"
            SqlStr = SqlStr & "  ,开户行1='" & SqlStrVal(Gysxx.Khh0) & "'"
            SqlStr = SqlStr & "  ,开户行2='" & SqlStrVal(Gysxx.Khh1) & "'"
            SqlStr = SqlStr & "  ,开户行3='" & SqlStrVal(Gysxx.Khh2) & "'"
            SqlStr = SqlStr & "  ,开户行4='" & SqlStrVal(Gysxx.Khh3) & "'"
            SqlStr = SqlStr & "  ,帐号1='" & SqlStrVal(Gysxx.Zh0) & "'"
            SqlStr = SqlStr & "  ,帐号2='" & SqlStrVal(Gysxx.Zh1) & "'"
            SqlStr = SqlStr & "  ,帐号3='" & SqlStrVal(Gysxx.Zh2) & "'"
            SqlStr = SqlStr & "  ,帐号4='" & SqlStrVal(Gysxx.Zh3) & "'"
            SqlStr = SqlStr & "  ,税号='" & SqlStrVal(Gysxx.Sh) & "'"
            SqlStr = SqlStr & "  ,付款期限=" & CStr(Gysxx.Fkqx)
            SqlStr = SqlStr & "  ,类别='" & SqlStrVal(Gysxx.Lb) & "'"
            SqlStr = SqlStr & "  ,货款结算方式='" & SqlStrVal(Gysxx.Jsfs) & "'"
            SqlStr = SqlStr & "  ,发货方式='" & SqlStrVal(Gysxx.Fhfs) & "'"
            SqlStr = SqlStr & "  ,经营范围='" & SqlStrVal(Gysxx.Jyfw) & "'"
            SqlStr = SqlStr & "  ,信用等级='" & SqlStrVal(Gysxx.Xydj) & "'"
            ' 使用 and the three totals are not in the SET list, so an edit never changes the
            ' balance columns.
            SqlStr = SqlStr & "  ,停用=" & CStr(Gysxx.Stop_Flag)
            SqlStr = SqlStr & "  ,备注='" & Gysxx.Bz & "'"
            SqlStr = SqlStr & "  ,联系人1='" & SqlStrVal(Gysxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务1='" & SqlStrVal(Gysxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话1='" & SqlStrVal(Gysxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机1='" & SqlStrVal(Gysxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq1='" & SqlStrVal(Gysxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email1='" & SqlStrVal(Gysxx.Lxr(0).Email) & "'"
            SqlStr = SqlStr & "  ,联系人2='" & SqlStrVal(Gysxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务2='" & SqlStrVal(Gysxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话2='" & SqlStrVal(Gysxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机2='" & SqlStrVal(Gysxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq2='" & SqlStrVal(Gysxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email2='" & SqlStrVal(Gysxx.Lxr(1).Email) & "'"
            SqlStr = SqlStr & "  ,联系人3='" & SqlStrVal(Gysxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务3='" & SqlStrVal(Gysxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话3='" & SqlStrVal(Gysxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机3='" & SqlStrVal(Gysxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq3='" & SqlStrVal(Gysxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email3='" & SqlStrVal(Gysxx.Lxr(2).Email) & "'"
            If Sou_Gysbh <> "" Then
                SqlStr = SqlStr & "  where [供应商编号]='" & SqlStrVal(Sou_Gysbh) & "'"
            Else
                SqlStr = SqlStr & "  where [供应商]='" & SqlStrVal(Sou_Gysmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString)
            ' Code-change step: each table below that stores the supplier code is moved from
            ' Sou_Gysbh to the new code inside the same transaction. Tables that hold several
            ' party types are filtered by 单位类型='供应商'.
            If Sou_Gysbh.ToUpper <> Gysxx.gysbh.ToUpper Then
                Dim TmpSqlStr(100) As String
                N = 0
                N += 1 : TmpSqlStr(N) = "记忆价格"
                N += 1 : TmpSqlStr(N) = "金额表"
                N += 1 : TmpSqlStr(N) = "库存动态表"
                N += 1 : TmpSqlStr(N) = "收付款单"
                N += 1 : TmpSqlStr(N) = "收入费用"
                N += 1 : TmpSqlStr(N) = "业务单据"
                N += 1 : TmpSqlStr(N) = "结帐表_供应商"
                N += 1 : TmpSqlStr(N) = "产品信息"
                SqlStr = "update [记忆价格] set [单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [金额表] set [单位类型_单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位类型_单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [库存动态表] set [单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [库存动态表] set [单位名称]='" & SqlStrVal(Gysxx.gysmc) & "' where [单位编号]='" & SqlStrVal(Sou_Gysmc) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [收付款单] set [单位类型_单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位类型_单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [收入费用] set [单位类型_单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位类型_单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [业务单据] set [单位编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [结帐表_供应商] set [供应商编号]='" & SqlStrVal(Gysxx.gysbh) & "' where [供应商编号]='" & SqlStrVal(Sou_Gysbh) & "'" : CNmain.RunSql(SqlStr.ToString)
            End If
            ' Name-change step: tables that store the supplier name instead of the code are
            ' updated. These include 借取人 in 产品借取数 and the 业务单据 rows of the four types in the IN
            ' clause, whose 单位编号 is set to the name.
            If Sou_Gysmc.ToUpper <> Gysxx.gysmc.ToUpper Then
                SqlStr = "update [库存动态表] set [单位名称]='" & SqlStrVal(Gysxx.gysmc) & "' where [单位编号]='" & SqlStrVal(Sou_Gysbh) & "' and [单位类型]='供应商'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [产品借取数] set  [借取人]='" & SqlStrVal(Gysxx.gysmc) & "' where [借取人]='" & SqlStrVal(Sou_Gysmc) & "'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [库存动态表] set  [单位名称]='" & SqlStrVal(Gysxx.gysmc) & "' where [单位名称]='" & SqlStrVal(Sou_Gysmc) & "'" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [业务单据] set  [单位编号]='" & SqlStrVal(Gysxx.gysmc) & "' where [单位编号]='" & SqlStrVal(Sou_Gysmc) & "' and 业务类型 in('借入','借入还回','借出','借出还回')" : CNmain.RunSql(SqlStr.ToString)
                SqlStr = "update [产品信息] set [供应商]='" & SqlStrVal(Gysxx.gysmc) & "' where [供应商]='" & SqlStrVal(Sou_Gysmc) & "'" : CNmain.RunSql(SqlStr.ToString)
            End If
            ' Commits first and only then clears TranF, so Finally never rolls back a committed
            ' change.
            CNmain.Commit()
            TranF = False
            MsgBox("供应商更改成功！", MsgBoxStyle.Information)
            Return True
        Catch ex As Exception
            If TranF = True Then CNmain.Rollback()
            MsgBox("更改失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If TranF = True Then CNmain.Rollback()
        End Try
    End Function
    ''' <summary>
    ''' 根据供应商的总金额,付款金额,预收款重新计算欠款金额
    ''' </summary>
    Public Function Sys_re_creat_yfk() As Boolean
        Dim RsTmp As OleDb.OleDbDataReader = Nothing
        Try
            ' Computes each balance in SQL with the same 总金额 - 已付款 - 预付款 formula used elsewhere,
            ' and each result becomes that supplier's opening entry through Set_GYS_QCJE. The loop
            ' stops at the first failure and returns False; suppliers already processed keep their
            ' new entries.
            CNmain.RunSql("select 供应商编号,总金额-已付款-预付款 as 金额 from 供应商信息  ", RsTmp)
            Do While RsTmp.Read()
                If Set_GYS_QCJE(CStr(RsTmp("供应商编号")), CDec(RsTmp("金额"))) = False Then Return False
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show("系统重建供应商欠款失败" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(RsTmp) Then RsTmp.Close()
        End Try
    End Function
    ''' <summary>
    ''' Replaces a supplier's opening entry in 金额表 with one for QCJE. The 单据编号 of an existing 期初建帐
    ''' row is looked up and passed to Jeb_Del. JEB_Add then writes a new entry numbered QCJZ_ plus
    ''' the code (G001 gives QCJZ_G001), dated now, marked 现金 and carrying OC_Curr_Gh and
    ''' OC_Curr_jqbh. Returns False when either call reports False, or on an exception.
    ''' </summary>
    Public Function Set_GYS_QCJE(ByVal gysbh As String, ByVal QCJE As Decimal) As Boolean
        Dim TmpRs As OleDb.OleDbDataReader = Nothing
        Try
            Dim Djbh As String = "QCJZ_" & gysbh '缺省的期初建帐单据编号
            CNmain.RunSql("select 单据编号 from 金额表 where 单位类型_单位编号='" & SqlStrVal(gysbh) & "' and 单位类型='供应商' and 业务类型 ='期初建帐'", TmpRs)
            If TmpRs.HasRows = True Then
                TmpRs.Read()
                Djbh = CStr(TmpRs("单据编号"))
            Else
                Djbh = "QCJZ_" & gysbh
            End If
            If MyDJ.Mdl_金额_收款单_付款单.Jeb_Del("期初建帐", Djbh, "供应商", gysbh) = False Then Return False
            ' The new entry always uses the default number, even when the old entry found above
            ' was numbered differently.
            Djbh = "QCJZ_" & gysbh '期初建帐的单据编号
            Dim JebStruct As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb
            JebStruct.Ywlx = "期初建帐"
            JebStruct.Djbh = Djbh
            JebStruct.Rq = Now()
            JebStruct.DwType = "供应商"
            JebStruct.DwType_Dwbh = gysbh
            JebStruct.Je = QCJE
            JebStruct.Bz = ""
            JebStruct.Jsfs = "现金"
            JebStruct.Jsr = OC_Curr_Gh
            JebStruct.Jqbh = OC_Curr_jqbh
            If MyDJ.Mdl_金额_收款单_付款单.JEB_Add(JebStruct, True) = False Then Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("供应商设置期初金额有误！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(TmpRs) Then TmpRs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Applies increments, not new values, to the three totals in one UPDATE. For example, Zje 200
    ''' and Zfk 50 raise 总金额 by 200 and 已付款 by 50, so the derived balance rises by 150; negative
    ''' arguments subtract. All-zero increments return True without touching the database.
    ''' </summary>
    Public Function Gys_Je_Chg(ByVal gysbh As String, ByVal Zje As Decimal, ByVal Zfk As Decimal, ByVal yfje As Decimal) As Boolean
        If gysbh = "" Then Return False
        Dim raf As Integer
        If Zje = 0 And Zfk = 0 And yfje = 0 Then Return True
        Try
            SqlStr = "update [供应商信息] set [总金额]=[总金额] + " & CStr(Zje) & ",[已付款]=[已付款] + " & CStr(Zfk) & ",[预付款]=[预付款] + " & CStr(yfje) & " where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            ' The result depends on raf after this call: above 0 means a row was changed, and 0
            ' means no row matched the code.
            CNmain.RunSql(SqlStr.ToString, raf)
            If raf > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("供应商总金额变更有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the three totals and the derived balance through ByRef arguments, e.g. 1000, 600 and
    ''' 100 give Ret_yfzk = 300. Returns False for an empty code, no row or an error.
    ''' </summary>
    Public Function Get_Gys_Je(ByVal gysbh As String, ByRef Ret_Zje As Decimal, ByRef Ret_fkje As Decimal, ByRef Ret_yfk As Decimal, ByRef Ret_yfzk As Decimal) As Boolean
        If gysbh = "" Then Return False
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Ret_Zje = 0
        Ret_fkje = 0
        Ret_yfzk = 0
        Try
            SqlStr = "select 总金额,已付款,预付款  from [供应商信息]  where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then Return False
            Rs.Read()
            Ret_Zje = OC_DbFiledVal_Ret_DecimalVal(Rs("总金额"))
            Ret_fkje = OC_DbFiledVal_Ret_DecimalVal(Rs("已付款"))
            Ret_yfk = OC_DbFiledVal_Ret_DecimalVal(Rs("预付款"))
            Ret_yfzk = Ret_Zje - Ret_fkje - Ret_yfk
            Return True
        Catch ex As Exception
            MsgBox("读取供应商金额信息有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(Rs) Then Rs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the same balance as Get_Gys_Je's Ret_yfzk directly. 0 also stands for an empty code,
    ''' a missing supplier or an error, so it cannot be told apart from a settled account.
    ''' </summary>
    Public Function Get_Gys_Yfk(ByVal gysbh As String) As Decimal
        If gysbh = "" Then Return 0
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select 总金额,已付款,预付款  from [供应商信息]  where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then Return 0
            Rs.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(Rs("总金额")) - OC_DbFiledVal_Ret_DecimalVal(Rs("已付款")) - OC_DbFiledVal_Ret_DecimalVal(Rs("预付款"))
        Catch ex As Exception
            MsgBox("读取供应商应付款信息有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If Not IsNothing(Rs) Then Rs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Deletes each listed supplier and its 记忆价格 rows in one transaction that is committed once
    ''' after the whole list, so a failure on any code rolls back the earlier ones too. It requires
    ''' OC_Check_Ygqx to grant 删除供应商 and a non-empty array; a zero-length array has upper bound -1.
    ''' </summary>
    Public Function Gys_Del(ByVal gysbh() As String) As Boolean
        Dim TranF As Boolean = False
        If OC_Check_Ygqx("删除供应商", True, "") = False Then Return False
        If gysbh.GetUpperBound(0) = -1 Then
            MsgBox("请先选择一个供应商！", MsgBoxStyle.Information)
            Return False
        End If
        Dim TmpSqlStr(100) As String
        Dim Gk As Integer
        N = 0
        N += 1 : TmpSqlStr(N) = "供应商信息"
        N += 1 : TmpSqlStr(N) = "记忆价格"
        Try
            CNmain.BeginTransaction()
            TranF = True
            For Gk = 0 To gysbh.GetUpperBound(0)
                SqlStr = "delete * from  [供应商信息]  where [供应商编号]='" & SqlStrVal(gysbh(Gk)) & "'"
                CNmain.RunSql(SqlStr.ToString)
                SqlStr = "delete * from  [记忆价格]  where 单位类型='供应商' and [单位编号]='" & SqlStrVal(gysbh(Gk)) & "'"
                CNmain.RunSql(SqlStr.ToString)
                ' When LOA_Int_qcjz_flag is 1, Set_GYS_QCJE first resets the opening entry to 0,
                ' and then every 金额表 row for the supplier is deleted.
                If LOA_Int_qcjz_flag = 1 Then
                    Set_GYS_QCJE(gysbh(Gk), 0)
                    SqlStr = "delete * from  [金额表]  where [单位类型]='供应商' and [单位类型_单位编号]='" & SqlStrVal(gysbh(Gk)) & "'"
                    CNmain.RunSql(SqlStr.ToString)
                End If
            Next
            CNmain.Commit()
            TranF = False
            Return True
        Catch ex As Exception
            If TranF = True Then CNmain.Rollback()
            MsgBox("删除供应商出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If TranF = True Then CNmain.Rollback()
        End Try
    End Function
    ''' <summary>
    ''' True only when a row with exactly this code is found. Nothing gives False without a query.
    ''' An error is reported and also gives False, which callers read as "not present".
    ''' </summary>
    Public Function Check_Exist_Gysbh(ByVal gysbh As String) As Boolean
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Try
            If IsNothing(gysbh) = True Then Return False
            SqlStr = "select 供应商编号 from [供应商信息] where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rsmain)
            If Rsmain.HasRows = False Then Return False
            Return True
        Catch ex As Exception
            MsgBox("检测供应商编号是否存在的操作:出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
        End Try
    End Function
    ''' <summary>
    ''' Same test on the name column. Gys_Add, Gys_Chg and the import loop rely on this pair to keep
    ''' both codes and names unique.
    ''' </summary>
    Public Function Check_Exist_Gysmc(ByVal gysmc As String) As Boolean
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Try
            If IsNothing(gysmc) = True Then Return False
            SqlStr = "select 供应商 from [供应商信息] where [供应商]='" & SqlStrVal(gysmc) & "'"
            CNmain.RunSql(SqlStr.ToString, Rsmain)
            If Rsmain.HasRows = False Then Return False
            Return True
        Catch ex As Exception
            MsgBox("检测供应商是否存在的操作:出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
        End Try
    End Function
    ''' <summary>
    ''' Builds a code and name array from rows whose 停用 is false, ordered by name. Unless
    ''' OC_Curr_Gh_Gysqx_ALL_Flag is set, it keeps only the categories listed for OC_Curr_Gh in
    ''' 员工供应商. Every path returns at least one element: no rows or an error yield a single entry
    ''' with an empty code and name.
    ''' </summary>
    Public Function Get_gysxx_To_structBhMc() As Struct_BhMc()
        Dim gk As Integer = -1
        Dim TmpSqlStr As String
        Dim GysxxT() As Struct_BhMc = Nothing
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select [供应商编号],[供应商]  from [供应商信息] where 停用=false  "
            If OC_Curr_Gh_Gysqx_ALL_Flag = False Then
                TmpSqlStr = "select 类别 from 员工供应商 where 工号='" & SqlStrVal(OC_Curr_Gh) & "'"
                ' The category limit is a subquery in the same statement, so a user with no 员工供应商
                ' rows gets only the single blank entry.
                SqlStr = SqlStr & " and 类别 in (" & TmpSqlStr & ")"
            End If
            SqlStr = SqlStr & " order by 供应商"
            CNmain.RunSql(SqlStr.ToString, Rsmain)
            If Rsmain.HasRows = False Then
                ReDim GysxxT(0)
                GysxxT(0).Bh = ""
                GysxxT(0).Mc = ""
                Return GysxxT
            End If
            Do While Rsmain.Read()
                gk += 1
                ReDim Preserve GysxxT(gk)
                GysxxT(gk).Bh = Rsmain("供应商编号").ToString
                GysxxT(gk).Mc = Rsmain("供应商").ToString
            Loop
            Return GysxxT
        Catch ex As Exception
            MsgBox("读取供应商信息到数组失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ReDim GysxxT(0)
            GysxxT(0).Bh = ""
            GysxxT(0).Mc = ""
            Return GysxxT
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
        End Try
    End Function
#Region "打开窗体"
    ''' <summary>
    ''' Opens the editing form in 新增 mode; if the form refuses that mode, it is disposed and False
    ''' is returned. After the dialog closes, SysVal_read always runs for 供应商类别, and runs for 供应商
    ''' only when the form sets Chg_Add_Del_Flag.
    ''' </summary>
    Public Function OPEN_window_GYS_Add() As Boolean
        Dim Find_Win_Obj As New frmgys("")
        If Find_Win_Obj.Set_Window_Work_State("新增") = False Then
            Find_Win_Obj.Dispose()
            Return False
        End If
        Find_Win_Obj.ShowDialog()
        SysVal_read("供应商类别")
        If Find_Win_Obj.Chg_Add_Del_Flag = True Then SysVal_read("供应商")
        Return True
    End Function
    Public Function OPEN_window_GYS_Look(ByVal bh As String) As Boolean
        ' Nothing is turned into an empty string before it reaches the form constructor.
        If IsNothing(bh) = True Or bh = "" Then bh = ""
        Dim Find_Win_Obj As New frmgys(bh)
        Dim Win_Work_State As String = "查看"
        ' Users who pass OC_Check_Ygqx for 更改供应商 get 更改 mode; everyone else gets 查看.
        If OC_Check_Ygqx("更改供应商", False, "") = True Then Win_Work_State = "更改"
        If Find_Win_Obj.Set_Window_Work_State(Win_Work_State) = False Then
            Find_Win_Obj.Dispose()
            Return False
        End If
        Find_Win_Obj.ShowDialog()
        If Find_Win_Obj.Chg_Add_Del_Flag = True Then SysVal_read("供应商")
        Return True
    End Function
    ''' <summary>
    ''' Opens the search form for a single pick and returns Select_gys_2(0) on OK. Cancel or a
    ''' refused mode returns an empty string, and the form is disposed on every path.
    ''' </summary>
    Public Function Select_Bh() As String
        Dim Find_Win_Obj As New frmgys_Find
        If Find_Win_Obj.Set_Window_Work_State("单选") = False Then
            Find_Win_Obj.Dispose()
            Return ""
        End If
        Find_Win_Obj.WindowState = FormWindowState.Normal
        ' Guards against a form that setup left disposed, before ShowDialog is attempted.
        If Find_Win_Obj Is Nothing OrElse Find_Win_Obj.IsDisposed Then
            Return ""
        End If
        If Find_Win_Obj.ShowDialog() = DialogResult.OK Then
            Dim Ret As String = Find_Win_Obj.Select_gys_2(0)
            Find_Win_Obj.Dispose()
            Return Ret
        End If
        Find_Win_Obj.Dispose()
        Return ""
    End Function
    ''' <summary>
    ''' Same flow as Select_Bh, but returns Select_gysmc_2(0).
    ''' </summary>
    Public Function Select_Mc() As String
        Dim Find_Win_Obj As New frmgys_Find
        If Find_Win_Obj.Set_Window_Work_State("单选") = False Then
            Find_Win_Obj.Dispose()
            Return ""
        End If
        Find_Win_Obj.WindowState = FormWindowState.Normal
        If Find_Win_Obj Is Nothing OrElse Find_Win_Obj.IsDisposed Then
            Return ""
        End If
        If Find_Win_Obj.ShowDialog() = DialogResult.OK Then
            Dim Ret As String = Find_Win_Obj.Select_gysmc_2(0)
            Find_Win_Obj.Dispose()
            Return Ret
        End If
        Find_Win_Obj.Dispose()
        Return ""
    End Function
#End Region
    ''' <summary>
    ''' Balance carried into date Rq for one supplier. In LOA_Int_sqjc_comput_mode 0 it starts from
    ''' the 结帐表_供应商 closing row at the date Get_Jz_Date gives and adds the 金额表 movements before Rq.
    ''' Any other mode takes the current balance and subtracts the movements dated on or after Rq.
    ''' Errors show a message and return 0, and Prompt_Proc_Close runs in Finally on every path.
    ''' </summary>
    Public Function Get_Gys_Yfk(ByVal gysbh As String, ByVal Rq As Date) As Decimal '上期结存金额=期初建帐金额+收入金额
        '   1.计算期初建帐后的金额
        Dim TmpRq As Date
        ' This local SqlStr shadows the shared field, so the method leaves the field unchanged.
        Dim SqlStr As String
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Dim Retstr As Decimal = 0
        Try
            If Mdl_全局变量.LOA_Int_sqjc_comput_mode = 0 Then
                TmpRq = Get_Jz_Date(Rq)
                ' When TmpRq is exactly one second before Rq, the closing row alone is the answer
                ' and no 金额表 sum is added.
                If TmpRq = Rq.AddSeconds(-1) Then '当后一秒还是期初建帐日期，说明这就是期初建帐时综合的结果
                    SqlStr = "select 供应商编号,结余金额 from 结帐表_供应商 where 结帐日期=###" & TmpRq.ToString(Mdl_全局变量.OC_format_DateTime) & "### and 供应商编号='" & SqlStrVal(gysbh) & "'"
                    If IsNothing(Rsmain) = False Then Rsmain.Close()
                    CNmain.RunSql(SqlStr, Rsmain)
                    If Rsmain.HasRows = True Then
                        Rsmain.Read()
                        Retstr += OC_DbFiledVal_Ret_DecimalVal(Rsmain("结余金额"))
                    End If
                Else
                    ' A real closing date exists: the result is the closing balance plus the sum
                    ' of amounts strictly between that date and Rq, e.g. 500 closing plus 120 of
                    ' later movements gives 620.
                    If TmpRq <> MyVal.Mdl_全局常量.OC_Min_Date Then
                        '1.获得结帐日期
                        SqlStr = "select 供应商编号,结余金额  "
                        SqlStr = SqlStr & " from 结帐表_供应商 "
                        SqlStr = SqlStr & " where 结帐日期=###" & TmpRq.ToString(Mdl_全局变量.OC_format_DateTime) & "### and 供应商编号='" & SqlStrVal(gysbh) & "'"
                        If IsNothing(Rsmain) = False Then Rsmain.Close()
                        CNmain.RunSql(SqlStr, Rsmain)
                        If Rsmain.HasRows = True Then
                            Rsmain.Read()
                            Retstr += OC_DbFiledVal_Ret_DecimalVal(Rsmain("结余金额"))
                        End If
                        '2.统计此供货商单位----------------------------
                        SqlStr = "select  sum(金额) as 动态金额  "
                        SqlStr = SqlStr & " from  金额表 "
                        SqlStr = SqlStr & " where 日期 > ###" & TmpRq.ToString(Mdl_全局变量.OC_format_DateTime) & "###" & " and 日期< ###" & Rq.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                        SqlStr = SqlStr & " and 单位类型='供应商' and 单位类型_单位编号= '" & SqlStrVal(gysbh) & "'"
                        If IsNothing(Rsmain) = False Then Rsmain.Close()
                        CNmain.RunSql(SqlStr, Rsmain)
                        If Rsmain.HasRows = True Then
                            Rsmain.Read()
                            Retstr += OC_DbFiledVal_Ret_DecimalVal(Rsmain("动态金额"))
                        End If
                    Else
                        ' No closing date (OC_Min_Date): the result is the sum of every 金额表 amount
                        ' for the supplier dated before Rq.
                        SqlStr = "select  sum(金额) as 动态金额  "
                        SqlStr = SqlStr & " from  金额表 "
                        SqlStr = SqlStr & " where  日期< ###" & Rq.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                        SqlStr = SqlStr & " and 单位类型='供应商' and 单位类型_单位编号= '" & SqlStrVal(gysbh) & "'"
                        If IsNothing(Rsmain) = False Then Rsmain.Close()
                        CNmain.RunSql(SqlStr, Rsmain)
                        If Rsmain.HasRows = True Then
                            Rsmain.Read()
                            Retstr += OC_DbFiledVal_Ret_DecimalVal(Rsmain("动态金额"))
                        End If
                    End If
                End If
            Else '完全从金额表里计算
                Dim SqlStr1 As String = ""
                Dim SqlStr2 As String = ""
                ' Sums this supplier's 金额表 amounts dated on or after Rq; these movements are taken
                ' back off the current balance.
                SqlStr1 = "select 单位类型_单位编号 as 供应商编号,sum(金额) as 付款单金额  "
                SqlStr1 = SqlStr1 & " from 金额表 "
                SqlStr1 = SqlStr1 & " where  日期>= ###" & Rq.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                SqlStr1 = SqlStr1 & " and  单位类型='供应商' "
                SqlStr1 = SqlStr1 & " and 单位类型_单位编号='" & SqlStrVal(gysbh) & "'"
                SqlStr1 = SqlStr1 & " group by 单位类型_单位编号 "

                ' Access's ISNULL takes a single argument, so the Access text uses
                ' iif(ISNULL(...)) for the same fallback. When the left join finds no later
                ' movements, the current balance is used unchanged; otherwise, e.g. a current
                ' balance of 800 with 300 of movements on or after Rq gives 500.
                Select Case LOC_Str_DbType
                    Case "access"
                        SqlStr2 = "select kh.供应商编号, kh.供应商, ( iif(ISNULL(fkd.付款单金额),kh.总金额-kh.已付款-kh.预付款,kh.总金额-kh.已付款-kh.预付款-fkd.付款单金额))   as 上期结存金额 "
                    Case Else
                        SqlStr2 = "select kh.供应商编号, kh.供应商, ( ISNULL(kh.总金额-kh.已付款-kh.预付款-fkd.付款单金额,kh.总金额-kh.已付款-kh.预付款 )  )      as 上期结存金额 "
                End Select
                SqlStr2 = SqlStr2 & " from 供应商信息 as kh left join (" & SqlStr1 & ") as fkd on kh.供应商编号=fkd.供应商编号"
                SqlStr2 = SqlStr2 & " where kh.供应商编号='" & SqlStrVal(gysbh) & "'"
                CNmain.RunSql(SqlStr2, Rsmain)
                If Rsmain.HasRows = True Then
                    Rsmain.Read()
                    Retstr += OC_DbFiledVal_Ret_DecimalVal(Rsmain("上期结存金额"))
                End If
            End If
            Return Retstr
        Catch ex As Exception
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If IsNothing(Rsmain) = False Then Rsmain.Close()
            Prompt_Proc_Close()
        End Try
    End Function
    ''' <summary>
    ''' Proposes the next code from the highest existing 供应商编号 in descending text order, within
    ''' category gyslb when one is given, by passing it to OC_Bh_Add_1. Returns an empty string with
    ''' a message when no row is found. It does the same when OC_Bh_Add_1 returns the code
    ''' unchanged, which the message treats as a code not ending in digits.
    ''' </summary>
    Public Function Get_gys_New_gysbh(ByVal gyslb As String) As String
        '生成新的供应商编号
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Dim OldBh As String = "" '上一个单位编号
        Dim NewBh As String = "" '生成的新编号
        Try
            '1.先找到上一个供应商，单位编号
            SqlStr = "select top 1 供应商编号 from [供应商信息] "
            If gyslb <> "" Then SqlStr = SqlStr & " where 类别='" & SqlStrVal(gyslb) & "'"
            SqlStr = SqlStr & " order by 供应商编号 desc"
            CNmain.RunSql(SqlStr.ToString, Rsmain)
            If Rsmain.HasRows = False Then
                If gyslb <> "" Then
                    MessageBox.Show("在类别 " & gyslb & " 里没能找到一个供应商，因此不能从上一个供应商计算得出新的编号！")
                Else
                    MessageBox.Show("没能找到一个供应商，因此不能从上一个供应商计算得出新的编号！")
                End If
                Return ""
            End If
            Rsmain.Read()
            OldBh = OC_DbFiledVal_Ret_StrVal(Rsmain("供应商编号")).Trim
            NewBh = OC_Bh_Add_1(OldBh)
            If OldBh = NewBh Then
                If gyslb <> "" Then
                    MessageBox.Show("在类别 " & gyslb & " 里搜索到的最大编号 " & OldBh & " 的后面不是数字，不能生成新编号！")
                Else
                    MessageBox.Show("搜索到的最大编号 " & OldBh & " 的后面不是数字，不能生成新编号！")
                End If
                Return ""
            End If
            Return NewBh
        Catch ex As Exception
            MsgBox("获取新供应商编号出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
        End Try
    End Function
    ''' <summary>
    ''' True only for an existing row whose 停用 is set. A missing code or an error returns False, the
    ''' same as an active supplier.
    ''' </summary>
    Public Function Check_Stop_gysbh_FLag(ByVal gysbh As String) As Boolean
        Dim Rsmain As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select 停用 from [供应商信息] where [供应商编号]='" & SqlStrVal(gysbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rsmain)
            If Rsmain.HasRows = False Then Return False
            Rsmain.Read()
            Return OC_DbFiledVal_Ret_BooleanVal(Rsmain("停用"))
        Catch ex As Exception
            MsgBox("检测供应商是否停用失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(Rsmain) Then Rsmain.Close()
        End Try
    End Function
End Class
