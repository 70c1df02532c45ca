Imports System.Data.OleDb
Imports lanrinia.MyRunTimes
Imports lanrinia.MyVal
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.ExcelProc

''' <summary>
''' Holds one customer record in the public Khxx structure and moves it between that structure, the
''' [客户信息] table on the main connection CNmain, import files and an export mdb. The read methods
''' fill Khxx or return single columns. Each builds a SQL string with single quotes doubled by
''' SqlText and closes its reader in Finally. KH_Add and KH_Chg write whatever Khxx holds, so a
''' caller must fill Khxx (through KH_Read, or KH_Init plus assignments) before calling them.
''' Imports load rows into Khxx_From_In_Struct, copy each entry into Khxx and insert it through
''' KH_Add; export reads each chosen code with KH_Read and writes Khxx into a copy of a template
''' mdb. The amount methods keep 总金额, 已收款 and 预收款 and derive the owed amount as 总金额 - 已收款 - 预收款.
''' </summary>
Public Class Class_Kh
    ''' <summary>
    ''' Scratch buffer for the statement being built. Many methods of this class assign it from
    ''' scratch, so its value means something only until the next call on the same instance.
    ''' </summary>
    Dim SqlStr As String = ""
    Dim Dt As New DataTable
    ''' <summary>
    ''' Class-level counter that KH_Chg and KH_Del use to fill CNtableName. 导出客户到MDB and
    ''' Get_Khxx_To_structBhMc declare a local N that hides this field.
    ''' </summary>
    Dim N As Integer
    ''' <summary>
    ''' One customer as a flat copy of a [客户信息] row. Khh0..Khh3 and Zh0..Zh3 map to the columns
    ''' numbered 1..4 (开户行1..4, 帐号1..4). Zqk has no column of its own; KH_Read computes it.
    ''' </summary>
    Structure _Kh
        Dim Khbh As String
        Dim Khmc As String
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
        ''' <summary>
        ''' Filled from 使用 through the integer helper, so any nonzero value becomes True under VB
        ''' conversion; KH_Add and KH_Add_To_Out always write False to that column.
        ''' </summary>
        Dim Use_flag As Boolean
        Dim Qkqx As Integer
        Dim Qksx As Decimal
        Dim Lb As String
        Dim Jsfs As String
        Dim Fhfs As String
        Dim Bz As String
        Dim Jyfw As String
        Dim Xydj As String
        ''' <summary>
        ''' Zje, Zsk and Ysk mirror 总金额, 已收款 and 预收款. Zqk is derived from them as Zje - Zsk - Ysk,
        ''' so 1000, 600 and 100 give 300.
        ''' </summary>
        Dim Zje As Decimal
        Dim Zsk As Decimal
        Dim Ysk As Decimal
        Dim Zqk As Decimal
        Dim Stop_Flag As Boolean
        Dim pq_gb As String
        Dim pq_sf As String
        Dim pq_dq As String
        ''' <summary>
        ''' KH_Init allocates four slots (0..3), but only slots 0..2 are read from or written to the
        ''' columns 联系人1..3 and their related columns; slot 3 always stays empty.
        ''' </summary>
        Dim Lxr() As _Lxh
    End Structure

    ''' <summary>
    ''' Working record that KH_Read fills and that KH_Add, KH_Chg, Check_info and KH_Add_To_Out
    ''' read. Export and import overwrite it, so after either one it holds the last customer
    ''' handled.
    ''' </summary>
    Public Khxx As _Kh
    ''' <summary>
    ''' Import buffer that 导入mdb_读取客户信息与类别 or 导入excel_读取客户信息与类别 fills from index 0 upward. 从文件导入客户
    ''' then walks it entry by entry.
    ''' </summary>
    Public Khxx_From_In_Struct() As _Kh

    ''' <summary>
    ''' One contact. The six fields map to 联系人N, 联系人职务N, 联系人电话N, 联系人手机N, 联系人qqN and 联系人emailN, with
    ''' N one higher than the Lxr index.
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
    ''' Allocates Lxr before any method runs. Without it, code that indexes Khxx.Lxr(0..2), such as
    ''' KH_Add, would meet a Nothing array and throw.
    ''' </summary>
    Public Sub New()
        KH_Init(Me.Khxx)
    End Sub

    ''' <summary>
    ''' Resets every field of the record passed in: strings to "", numbers to 0, flags to False. It
    ''' takes the record ByRef so it can reset an element of Khxx_From_In_Struct in place as well as
    ''' Khxx.
    ''' </summary>
    Public Sub KH_Init(ByRef Khxx As _Kh)
        Khxx.Khbh = ""
        Khxx.Khmc = ""
        ' ReDim assigns a new four-element array instead of clearing the old one. Another _Kh copy
        ' that still refers to the previous array keeps its old contacts.
        ReDim Khxx.Lxr(3)
        Dim xI As Integer
        For xI = 0 To Khxx.Lxr.GetUpperBound(0)
            Khxx.Lxr(xI).Xm = ""
            Khxx.Lxr(xI).Zw = ""
            Khxx.Lxr(xI).Dh = ""
            Khxx.Lxr(xI).Sj = ""
            Khxx.Lxr(xI).Qq = ""
            Khxx.Lxr(xI).Email = ""
        Next
        Khxx.Dh = ""
        Khxx.Sj = ""
        Khxx.Cz = ""
        Khxx.Email = ""
        Khxx.Http = ""
        Khxx.pq_gb = ""
        Khxx.pq_sf = ""
        Khxx.pq_dq = ""
        Khxx.qq = ""
        Khxx.Yb = ""
        Khxx.Dz = ""
        Khxx.Khh0 = ""
        Khxx.Khh1 = ""
        Khxx.Khh2 = ""
        Khxx.Khh3 = ""
        Khxx.Zh0 = ""
        Khxx.Zh1 = ""
        Khxx.Zh2 = ""
        Khxx.Zh3 = ""
        Khxx.Sh = ""
        Khxx.Use_flag = False
        Khxx.Qkqx = 0
        Khxx.Qksx = 0
        Khxx.Lb = ""
        Khxx.Jsfs = ""
        Khxx.Fhfs = ""
        Khxx.Bz = ""
        Khxx.Jyfw = ""
        Khxx.Xydj = ""
        Khxx.Zje = 0
        Khxx.Zsk = 0
        Khxx.Ysk = 0
        Khxx.Zqk = 0
        Khxx.Stop_Flag = False
    End Sub
    ''' <summary>
    ''' Loads one customer into Khxx. A non-empty Khbh takes precedence over Khmc. Khxx is cleared
    ''' first, so on every False return (both keys empty, no row, or an error) Khxx is left empty
    ''' instead of holding the previous customer. On an error the method also shows a message box.
    ''' </summary>
    Public Function KH_Read(ByVal Khbh As String, ByVal Khmc As String) As Boolean
        KH_Init(Me.Khxx)
        If Khbh = "" And Khmc = "" Then
            Return False
        End If
        Dim Rs As OleDbDataReader = Nothing
        Try
            ' Khbh is matched against [客户编号]. Khmc is used only when Khbh is empty and is matched
            ' against [客户]. Both are exact SQL equality matches.
            If Khbh <> "" Then
                SqlStr = "select * from [客户信息] where [客户编号]='" & SqlText(Khbh) & "'"
            Else
                SqlStr = "select * from [客户信息] where [客户]='" & SqlText(Khmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, Rs)
            ' No match returns False while Khxx is still in the empty state set by KH_Init.
            If Rs.HasRows = False Then
                Return False
            End If
            ' Only the first row is consumed. If several rows share a name, the one the reader
            ' returns first wins.
            Rs.Read()
            Me.Khxx.Khbh = OC_DbFiledVal_Ret_StrVal(Rs("客户编号"))
            Me.Khxx.Khmc = OC_DbFiledVal_Ret_StrVal(Rs("客户"))
            Me.Khxx.Dh = OC_DbFiledVal_Ret_StrVal(Rs("电话"))
            Me.Khxx.Sj = OC_DbFiledVal_Ret_StrVal(Rs("手机"))
            Me.Khxx.Cz = OC_DbFiledVal_Ret_StrVal(Rs("传真"))
            Me.Khxx.Email = OC_DbFiledVal_Ret_StrVal(Rs("email"))
            Me.Khxx.pq_gb = OC_DbFiledVal_Ret_StrVal(Rs("国别"))
            Me.Khxx.pq_sf = OC_DbFiledVal_Ret_StrVal(Rs("省份"))
            Me.Khxx.pq_dq = OC_DbFiledVal_Ret_StrVal(Rs("地区"))
            Me.Khxx.Http = OC_DbFiledVal_Ret_StrVal(Rs("http"))
            Me.Khxx.qq = OC_DbFiledVal_Ret_StrVal(Rs("qq"))
            Me.Khxx.Yb = OC_DbFiledVal_Ret_StrVal(Rs("邮编"))
            Me.Khxx.Dz = OC_DbFiledVal_Ret_StrVal(Rs("地址"))
            Me.Khxx.Khh0 = OC_DbFiledVal_Ret_StrVal(Rs("开户行1"))
            Me.Khxx.Khh1 = OC_DbFiledVal_Ret_StrVal(Rs("开户行2"))
            Me.Khxx.Khh2 = OC_DbFiledVal_Ret_StrVal(Rs("开户行3"))
            Me.Khxx.Khh3 = OC_DbFiledVal_Ret_StrVal(Rs("开户行4"))
            Me.Khxx.Zh0 = OC_DbFiledVal_Ret_StrVal(Rs("帐号1"))
            Me.Khxx.Zh1 = OC_DbFiledVal_Ret_StrVal(Rs("帐号2"))
            Me.Khxx.Zh2 = OC_DbFiledVal_Ret_StrVal(Rs("帐号3"))
            Me.Khxx.Zh3 = OC_DbFiledVal_Ret_StrVal(Rs("帐号4"))
            Me.Khxx.Sh = OC_DbFiledVal_Ret_StrVal(Rs("税号"))
            ' The helper's integer result is assigned to a Boolean field, so 0 gives False and any
            ' other value gives True.
            Me.Khxx.Use_flag = OC_DbFiledVal_Ret_IntegetVal(Rs("使用"))
            Me.Khxx.Qkqx = OC_DbFiledVal_Ret_IntegetVal(Rs("欠款期限"))
            Me.Khxx.Qksx = OC_DbFiledVal_Ret_DecimalVal(Rs("欠款上限"))
            Me.Khxx.Lb = OC_DbFiledVal_Ret_StrVal(Rs("类别"))
            Me.Khxx.Jsfs = OC_DbFiledVal_Ret_StrVal(Rs("货款结算方式"))
            Me.Khxx.Fhfs = OC_DbFiledVal_Ret_StrVal(Rs("发货方式"))
            Me.Khxx.Jyfw = OC_DbFiledVal_Ret_StrVal(Rs("经营范围"))
            Me.Khxx.Xydj = OC_DbFiledVal_Ret_StrVal(Rs("信用等级"))
            Me.Khxx.Zje = OC_DbFiledVal_Ret_DecimalVal(Rs("总金额"))
            Me.Khxx.Zsk = OC_DbFiledVal_Ret_DecimalVal(Rs("已收款"))
            Me.Khxx.Ysk = OC_DbFiledVal_Ret_DecimalVal(Rs("预收款"))
            ' The owed amount is computed here rather than read from a column. With 总金额 1000, 已收款
            ' 600 and 预收款 100, Zqk is 300.
            Me.Khxx.Zqk = Me.Khxx.Zje - Me.Khxx.Zsk - Me.Khxx.Ysk
            Me.Khxx.Stop_Flag = OC_DbFiledVal_Ret_BooleanVal(Rs("停用"))
            Me.Khxx.Bz = OC_DbFiledVal_Ret_StrVal(Rs("备注"))
            ' The stored 备注 text is passed through OC_Str_Rules_BZ_to_char. KH_Add and KH_Chg pass
            ' Khxx.Bz through OC_Str_Rules_BZ_to_zy before they write it, so the two helpers form
            ' the read and write sides of this column.
            Me.Khxx.Bz = OC_Str_Rules_BZ_to_char(Me.Khxx.Bz)
            ' The numbered contact columns 1..3 land in Lxr(0..2); this index shift must be kept
            ' in KH_Add, KH_Add_To_Out and KH_Chg.
            Me.Khxx.Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(Rs("联系人1"))
            Me.Khxx.Lxr(0).Zw = OC_DbFiledVal_Ret_StrVal(Rs("联系人职务1"))
            Me.Khxx.Lxr(0).Dh = OC_DbFiledVal_Ret_StrVal(Rs("联系人电话1"))
            Me.Khxx.Lxr(0).Sj = OC_DbFiledVal_Ret_StrVal(Rs("联系人手机1"))
            Me.Khxx.Lxr(0).Qq = OC_DbFiledVal_Ret_StrVal(Rs("联系人qq1"))
            Me.Khxx.Lxr(0).Email = OC_DbFiledVal_Ret_StrVal(Rs("联系人email1"))
            Me.Khxx.Lxr(1).Xm = OC_DbFiledVal_Ret_StrVal(Rs("联系人2"))
            Me.Khxx.Lxr(1).Zw = OC_DbFiledVal_Ret_StrVal(Rs("联系人职务2"))
            Me.Khxx.Lxr(1).Dh = OC_DbFiledVal_Ret_StrVal(Rs("联系人电话2"))
            Me.Khxx.Lxr(1).Sj = OC_DbFiledVal_Ret_StrVal(Rs("联系人手机2"))
            Me.Khxx.Lxr(1).Qq = OC_DbFiledVal_Ret_StrVal(Rs("联系人qq2"))
            Me.Khxx.Lxr(1).Email = OC_DbFiledVal_Ret_StrVal(Rs("联系人email2"))
            Me.Khxx.Lxr(2).Xm = OC_DbFiledVal_Ret_StrVal(Rs("联系人3"))
            Me.Khxx.Lxr(2).Zw = OC_DbFiledVal_Ret_StrVal(Rs("联系人职务3"))
            Me.Khxx.Lxr(2).Dh = OC_DbFiledVal_Ret_StrVal(Rs("联系人电话3"))
            Me.Khxx.Lxr(2).Sj = OC_DbFiledVal_Ret_StrVal(Rs("联系人手机3"))
            Me.Khxx.Lxr(2).Qq = OC_DbFiledVal_Ret_StrVal(Rs("联系人qq3"))
            Me.Khxx.Lxr(2).Email = OC_DbFiledVal_Ret_StrVal(Rs("联系人email3"))
            Return True
        Catch ex As Exception
            MsgBox("读取客户信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns 欠款期限 for a customer code. Every case where KH_Read_Val gives Nothing (empty code, no
    ''' row, DBNull or a swallowed error) becomes 0, so 0 cannot be told apart from a stored zero.
    ''' </summary>
    Public Function Kh_Read_Fkqx(ByVal khbh As String) As Integer
        Dim Ret As Object = Nothing
        Ret = KH_Read_Val(khbh, "", "欠款期限")
        If Ret Is Nothing Then
            Return 0
        End If
        Return CType(Ret, Integer)
    End Function

    ''' <summary>
    ''' Looks up the code for an exact name. It returns "" when the name is absent, the column is
    ''' null, or the lookup or conversion throws.
    ''' </summary>
    Public Function Get_kh_BH(ByVal mc As String) As String
        Dim Rettemp As Object = Nothing
        Try
            Rettemp = KH_Read_Val("", mc, "客户编号")
            If Rettemp Is Nothing Then
                Return ""
            End If
            Return CType(Rettemp, String)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reverse of Get_kh_BH: looks up the name for a code, with the same "" result for every
    ''' failure.
    ''' </summary>
    Public Function Get_kh_Mc(ByVal bh As String) As String
        Dim Rettemp As Object = Nothing
        Try
            Rettemp = KH_Read_Val(bh, "", "客户")
            If Rettemp Is Nothing Then
                Return ""
            End If
            Return CType(Rettemp, String)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads one column of one customer as a raw Object. A non-empty khbh is used before khmc.
    ''' Field_Name is placed between brackets exactly as given, so callers must pass a real column
    ''' name of [客户信息]. Unlike KH_Read, errors are swallowed without a message and return Nothing,
    ''' the same value as "no row" or DBNull.
    ''' </summary>
    Public Function KH_Read_Val(ByVal khbh As String, ByVal khmc As String, ByVal Field_Name As String) As Object
        If khbh = "" And khmc = "" Then
            Return Nothing
        End If
        Dim Rs As OleDbDataReader = Nothing
        Try
            If khbh <> "" Then
                SqlStr = "select [" & Field_Name & "] from [客户信息] where [客户编号]='" & SqlText(khbh) & "'"
            Else
                SqlStr = "select [" & Field_Name & "] from [客户信息] where [客户]='" & SqlText(khmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return Nothing
            End If
            Rs.Read()
            ' Converting DBNull to Nothing lets callers test a single "Is Nothing" case for every
            ' kind of missing value.
            If IsDBNull(Rs(Field_Name)) Then
                Return Nothing
            Else
                Return Rs(Field_Name)
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Reports a customer's 停用 state as one of three strings. "无此客户" covers empty keys, no matching
    ''' row and any error; "停用" means the flag is set; "没停用" covers every other row. Callers compare
    ''' against these exact literals.
    ''' </summary>
    Public Function Kh_Read_Stop_state(ByVal khbh As String, ByVal khmc As String) As String
        If khbh = "" And khmc = "" Then
            Return "无此客户"
        End If
        Dim Rs As OleDbDataReader = Nothing
        Try
            If khbh <> "" Then
                SqlStr = "select [停用] from [客户信息] where [客户编号]='" & SqlText(khbh) & "'"
            Else
                SqlStr = "select [停用] from [客户信息] where [客户]='" & SqlText(khmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return "无此客户"
            End If
            Rs.Read()
            ' The flag goes through the Boolean helper, so a null 停用 is handled by that helper
            ' rather than by a direct cast.
            If OC_DbFiledVal_Ret_BooleanVal(Rs("停用")) = True Then
                Return "停用"
            End If
            Return "没停用"
        Catch ex As Exception
            Return "无此客户"
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Prepares a value for a '...' SQL literal by doubling each single quote, so ab'c becomes
    ''' ab''c. Nothing becomes "", which lets uninitialised structure fields be concatenated without
    ''' throwing.
    ''' </summary>
    Private Shared Function SqlText(ByVal Val As String) As String
        If Val Is Nothing Then
            Return ""
        End If
        Return Val.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Rejects a Khxx with an empty code or name and tells the user why. KH_Add (for non-import
    ''' types), KH_Chg and KH_Add_To_Out call it before they write.
    ''' </summary>
    Public Function Check_info() As Boolean
        If Khxx.Khbh = "" Then
            MsgBox("客户编号不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        If Khxx.Khmc = "" Then
            MsgBox("客户名称不能为空，操作失败！", MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Inserts Khxx as a new [客户信息] row. Add_Type "导入客户" and "旧版导入" skip validation, both duplicate
    ''' checks and the success message, because the import loop checks duplicates itself. Only
    ''' "旧版导入" writes the amounts held in Khxx; every other type starts them at 0.
    ''' </summary>
    Public Function KH_Add(ByVal Add_Type As String) As Boolean
        If Add_Type <> "导入客户" And Add_Type <> "旧版导入" Then
            If Check_info() = False Then
                Return False
            End If
            ' The code is checked before the name, and both checks are exact SQL matches, so a
            ' name that differs only in spacing counts as new.
            If Check_Exist_Khbh(Me.Khxx.Khbh) = True Then
                MsgBox("客户编号:" & Me.Khxx.Khbh & " 已存在，增加失败！", MsgBoxStyle.Information)
                Return False
            End If
            If Check_Exist_Khmc(Me.Khxx.Khmc) = True Then
                MsgBox("客户名称:" & Me.Khxx.Khmc & " 已存在，增加失败？", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Try
            ' Khxx.Bz is converted in place, so after the call it holds the stored form rather
            ' than the form KH_Read produced.
            Khxx.Bz = OC_Str_Rules_BZ_to_zy(Khxx.Bz)
            ' The column list has 53 entries and the values below must follow the same order. A
            ' column added or removed here needs its value inserted at the same position below.
            SqlStr = "insert into [客户信息] (客户编号,客户,电话,手机,传真,email,国别,省份,地区,http,qq,邮编,地址"
            SqlStr = SqlStr & ",开户行1,开户行2,开户行3,开户行4,帐号1,帐号2,帐号3,帐号4"
            SqlStr = SqlStr & ",税号,使用,欠款期限,欠款上限,类别,货款结算方式,发货方式,经营范围,信用等级,总金额,已收款,预收款,停用,备注"
            SqlStr = SqlStr & ",联系人1,联系人职务1,联系人电话1,联系人手机1,联系人qq1,联系人email1"
            SqlStr = SqlStr & ",联系人2,联系人职务2,联系人电话2,联系人手机2,联系人qq2,联系人email2"
            SqlStr = SqlStr & ",联系人3,联系人职务3,联系人电话3,联系人手机3,联系人qq3,联系人email3"
            SqlStr = SqlStr & ") Values ("
            SqlStr = SqlStr & "'" & SqlText(Me.Khxx.Khbh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khmc) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Cz) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Email) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_gb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_sf) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_dq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Http) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Yb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Dz) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh0) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh1) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh2) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh3) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh0) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh1) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh2) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh3) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Sh) & "'"
            ' Concatenating the Boolean False puts the text False into the statement, which the
            ' SQL reads as a Boolean literal. 使用 is therefore always False for a new row, whatever
            ' Use_flag holds.
            SqlStr = SqlStr & "," & False
            SqlStr = SqlStr & "," & Me.Khxx.Qkqx
            SqlStr = SqlStr & "," & Me.Khxx.Qksx
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Jsfs) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Fhfs) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Jyfw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Xydj) & "'"
            ' The balance columns 总金额, 已收款 and 预收款 are written only for "旧版导入"; all other adds
            ' begin with zero balances.
            If Add_Type <> "旧版导入" Then
                SqlStr = SqlStr & "," & 0
                SqlStr = SqlStr & "," & 0
                SqlStr = SqlStr & "," & 0
            Else
                SqlStr = SqlStr & "," & Me.Khxx.Zje
                SqlStr = SqlStr & "," & Me.Khxx.Zsk
                SqlStr = SqlStr & "," & Me.Khxx.Ysk
            End If
            ' 停用 takes the current Stop_Flag, written as a True/False literal like 使用.
            SqlStr = SqlStr & "," & Me.Khxx.Stop_Flag
            SqlStr = SqlStr & ",'" & Me.Khxx.Bz & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Email) & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Email) & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Email) & "'"
            SqlStr = SqlStr & ")"
            ' This overload is given no reader and is used here for a statement that returns no
            ' rows. Any database error jumps to the Catch, which reports the code and name.
            CNmain.RunSql(SqlStr.ToString)
            ' The success message appears only for interactive adds. The import loop counts its
            ' successes and reports them once at the end.
            If Add_Type <> "导入客户" And Add_Type <> "旧版导入" Then
                MsgBox("客户增加成功！", MsgBoxStyle.Information)
            End If
            Return True
        Catch ex As Exception
            MsgBox("增加失败！" & vbCrLf &
                   "客户编号:" & Me.Khxx.Khbh & ",名称:" & Me.Khxx.Khmc & vbCrLf &
                   ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Exports the given customer codes into a new mdb made by copying the template
    ''' Main_Mdb_EMP_Filename. It returns -1 when the user declines, the template is missing, or the
    ''' user stops after a failure. It returns 0 on an exception and otherwise the number of
    ''' customers written. Each code is loaded through KH_Read, so Khxx ends up holding the last
    ''' customer read.
    ''' </summary>
    Public Function 导出客户到MDB(khbh() As String, ByVal Prompt_flag As Boolean) As Integer
        If MessageBox.Show("您现在确认要把这些客户导出生成mdb文件吗？" & vbCrLf &
                         "复制生成的mdb文件，可以导入回到大洋软件里" & vbCrLf &
                           "导入方法:软件窗口的【客户信息】-按钮【工具】-【导入】-【从mdb文件导入】",
                          "提示",
                          MessageBoxButtons.YesNo) = vbNo Then
            Return -1
        End If
        ' The timestamp has second resolution (yyyyMMddHHmmss). Two exports in the same second get
        ' the same name, and the Copy below, with overwrite True, replaces the first file.
        Dim OutFilename As String = Get_Output_Path() & "\导出客户信息_" & Now.ToString("yyyyMMddHHmmss") & ".mdb"

        Dim Rs As OleDbDataReader = Nothing
        Dim rs_yg As OleDbDataReader = Nothing
        Dim CncopyDB As New MyDB

        Dim spcls As New Class_SP
        Dim RN As Integer = 0
        Dim N As Integer
        Try
            ' The template must sit next to the executable; it supplies the empty tables that
            ' KH_Add_To_Out inserts into.
            If System.IO.File.Exists(Application.StartupPath & "\" & Main_Mdb_EMP_Filename) = False Then
                MessageBox.Show("在软件路径 " & Application.StartupPath & " 里缺少 " & Main_Mdb_EMP_Filename & " 文件！")
                Return -1
            End If
            ' The copy overwrites an existing file of the same name; only the copy is opened, so
            ' the template itself is never modified.
            System.IO.File.Copy(Application.StartupPath & "\" & Main_Mdb_EMP_Filename, OutFilename, True)
            CncopyDB.OpenDb("access", OutFilename, "admin", Mdb_Pass, "")
            ' For an array of length 0, GetUpperBound(0) is -1, so the loop body never runs and RN
            ' stays 0.
            For N = 0 To khbh.GetUpperBound(0)
                ' Blank entries are skipped silently and are not counted as failures.
                If khbh(N) = "" Then
                    Continue For
                End If
                If KH_Read(khbh(N), "") = False Then
                    If MessageBox.Show("不能找到客户:" & khbh(N) & " ，您要继续导出吗？", "提示", MessageBoxButtons.YesNo) = vbNo Then
                        Return -1
                    Else
                        Continue For
                    End If
                End If
                If KH_Add_To_Out(CncopyDB) = False Then
                    If MessageBox.Show("客户:" & khbh(N) & " 导出失改，您要继续导出吗？", "提示", MessageBoxButtons.YesNo) = vbNo Then
                        Return -1
                    Else
                        Continue For
                    End If

                End If
                ' RN counts only customers that both loaded and inserted, which is the figure the
                ' message and the return value report.
                RN += 1
            Next
            If Prompt_flag = True Then
                If RN > 0 Then
                    MessageBox.Show("导出成功，共导出了 " & RN.ToString & " 个客户!" & vbCrLf & "导出文件:" & OutFilename)
                Else
                    ' Shown only when Prompt_flag is set and nothing was written.
                    MessageBox.Show("导出失败,没有商品被导出！")
                End If
            End If
            Return RN
        Catch ex As Exception
            MessageBox.Show("导出客户信息有误！" & vbCrLf & ex.Message)
            Return 0
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
            If IsNothing(rs_yg) = False Then rs_yg.Close()
            ' The export database is closed on every exit path, including Return -1 from inside
            ' the loop, so the file is released.
            CncopyDB.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes the current Khxx into the export database. First it inserts a 类别 row for the
    ''' customer's category, then the customer row. If either statement throws, the Catch reports it
    ''' and returns False. Every exported customer adds its own 类别 row, even when the category
    ''' repeats.
    ''' </summary>
    Private Function KH_Add_To_Out(ByRef CncopyDB As MyDB) As Boolean
        If Check_info() = False Then
            Return False
        End If
        Try
            ' The category row uses fixed values: 顺序 0, 类别层次 1, 项目 '客户'.
            SqlStr = "insert into 类别 (顺序,类别,类别层次,项目) values (0,'" & SqlText(Khxx.Lb) & "',1,'客户')"
            CncopyDB.RunSql(SqlStr)
            SqlStr = "insert into [客户信息] (客户编号,客户,电话,手机,传真,email,国别,省份,地区,http,qq,邮编,地址"
            SqlStr = SqlStr & ",开户行1,开户行2,开户行3,开户行4,帐号1,帐号2,帐号3,帐号4"
            SqlStr = SqlStr & ",税号,使用,欠款期限,欠款上限,类别,货款结算方式,发货方式,经营范围,信用等级,总金额,已收款,预收款,停用,备注"
            SqlStr = SqlStr & ",联系人1,联系人职务1,联系人电话1,联系人手机1,联系人qq1,联系人email1"
            SqlStr = SqlStr & ",联系人2,联系人职务2,联系人电话2,联系人手机2,联系人qq2,联系人email2"
            SqlStr = SqlStr & ",联系人3,联系人职务3,联系人电话3,联系人手机3,联系人qq3,联系人email3"
            SqlStr = SqlStr & ") Values ("
            SqlStr = SqlStr & "'" & SqlText(Me.Khxx.Khbh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khmc) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Cz) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Email) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_gb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_sf) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.pq_dq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Http) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Yb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Dz) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh0) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh1) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh2) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Khh3) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh0) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh1) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh2) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Zh3) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Sh) & "'"
            ' The export always writes 使用 as False, zero balances and 停用 False, whatever Khxx
            ' holds. A re-imported customer therefore starts active with no balance.
            SqlStr = SqlStr & "," & False
            SqlStr = SqlStr & "," & Me.Khxx.Qkqx
            SqlStr = SqlStr & "," & Me.Khxx.Qksx
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lb) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Jsfs) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Fhfs) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Jyfw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Xydj) & "'"

            SqlStr = SqlStr & "," & 0
            SqlStr = SqlStr & "," & 0
            SqlStr = SqlStr & "," & 0

            SqlStr = SqlStr & "," & False
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Bz) & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(0).Email) & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(1).Email) & "'"

            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & ",'" & SqlText(Me.Khxx.Lxr(2).Email) & "'"
            SqlStr = SqlStr & ")"
            CncopyDB.RunSql(SqlStr.ToString)
            Return True
        Catch ex As Exception
            MsgBox("增加失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick an mdb and loads every row of its [客户信息] into Khxx_From_In_Struct, then
    ''' collects that file's distinct 类别 values into KHLB. It returns the number of customers
    ''' loaded, or -1 when the dialog is cancelled, the table is empty or an error occurs. Unlike
    ''' the Excel reader, it keeps rows whose code or name is empty.
    ''' </summary>
    Private Function 导入mdb_读取客户信息与类别(ByRef KHLB As String()) As Integer
        Dim open_file As New FrmFrom_Select_file("")
        open_file.Find_File_Type = "Mdb文件|*.mdb"
        open_file.LBmain.Text = "选择要导入的Mdb文件"
        open_file.LBfile.Text = "MDB文件:"
        open_file.Text = open_file.LBmain.Text
        If open_file.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return -1
        End If
        Dim Filename As String = open_file.TxtPath_Filename.Text
        Dim sumN As Integer = -1
        Dim Rs As OleDbDataReader = Nothing
        Dim DB As New MyDB
        Try
            DB.OpenDb("access", Filename, "admin", Mdb_Pass, "")
            DB.RunSql("select * from [客户信息] ", Rs)
            If Rs.HasRows = False Then
                Return -1
            End If
            Do While Rs.Read
                sumN += 1
                ' The buffer grows by one element per row, so row k of the reader lands at index
                ' k; earlier elements are preserved.
                ReDim Preserve Khxx_From_In_Struct(sumN)
                ' Resets the new element and allocates its Lxr. Without this, the write to
                ' Lxr(0).Xm just below would hit a Nothing array.
                KH_Init(Khxx_From_In_Struct(sumN))
                Khxx_From_In_Struct(sumN).Khbh = OC_DbFiledVal_Ret_StrVal(Rs("客户编号"))
                Khxx_From_In_Struct(sumN).Khmc = OC_DbFiledVal_Ret_StrVal(Rs("客户"))
                ' The file supplies a single 联系人 column, which becomes the first contact's name;
                ' the other contact fields stay empty.
                Khxx_From_In_Struct(sumN).Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(Rs("联系人"))
                Khxx_From_In_Struct(sumN).Dh = OC_DbFiledVal_Ret_StrVal(Rs("电话"))
                Khxx_From_In_Struct(sumN).Sj = OC_DbFiledVal_Ret_StrVal(Rs("手机"))
                Khxx_From_In_Struct(sumN).Cz = OC_DbFiledVal_Ret_StrVal(Rs("传真"))
                Khxx_From_In_Struct(sumN).Email = OC_DbFiledVal_Ret_StrVal(Rs("email"))
                Khxx_From_In_Struct(sumN).pq_gb = OC_DbFiledVal_Ret_StrVal(Rs("国别"))
                Khxx_From_In_Struct(sumN).pq_sf = OC_DbFiledVal_Ret_StrVal(Rs("省份"))
                Khxx_From_In_Struct(sumN).pq_dq = OC_DbFiledVal_Ret_StrVal(Rs("地区"))
                Khxx_From_In_Struct(sumN).Http = OC_DbFiledVal_Ret_StrVal(Rs("http"))
                Khxx_From_In_Struct(sumN).qq = OC_DbFiledVal_Ret_StrVal(Rs("qq"))
                Khxx_From_In_Struct(sumN).Yb = OC_DbFiledVal_Ret_StrVal(Rs("邮编"))
                Khxx_From_In_Struct(sumN).Dz = OC_DbFiledVal_Ret_StrVal(Rs("地址"))
                Khxx_From_In_Struct(sumN).Khh0 = OC_DbFiledVal_Ret_StrVal(Rs("开户行1"))
                Khxx_From_In_Struct(sumN).Khh1 = OC_DbFiledVal_Ret_StrVal(Rs("开户行2"))
                Khxx_From_In_Struct(sumN).Khh2 = OC_DbFiledVal_Ret_StrVal(Rs("开户行3"))
                Khxx_From_In_Struct(sumN).Khh3 = OC_DbFiledVal_Ret_StrVal(Rs("开户行4"))
                Khxx_From_In_Struct(sumN).Zh0 = OC_DbFiledVal_Ret_StrVal(Rs("帐号1"))
                Khxx_From_In_Struct(sumN).Zh1 = OC_DbFiledVal_Ret_StrVal(Rs("帐号2"))
                Khxx_From_In_Struct(sumN).Zh2 = OC_DbFiledVal_Ret_StrVal(Rs("帐号3"))
                Khxx_From_In_Struct(sumN).Zh3 = OC_DbFiledVal_Ret_StrVal(Rs("帐号4"))
                Khxx_From_In_Struct(sumN).Sh = OC_DbFiledVal_Ret_StrVal(Rs("税号"))
                ' Use and stop flags and the balance fields are not taken from the file, so each
                ' imported customer starts active with zero balances.
                Khxx_From_In_Struct(sumN).Use_flag = False
                Khxx_From_In_Struct(sumN).Qkqx = OC_DbFiledVal_Ret_IntegetVal(Rs("欠款期限"))
                Khxx_From_In_Struct(sumN).Qksx = OC_DbFiledVal_Ret_DecimalVal(Rs("欠款上限"))
                Khxx_From_In_Struct(sumN).Lb = OC_DbFiledVal_Ret_StrVal(Rs("类别"))
                Khxx_From_In_Struct(sumN).Jsfs = OC_DbFiledVal_Ret_StrVal(Rs("货款结算方式"))
                Khxx_From_In_Struct(sumN).Fhfs = OC_DbFiledVal_Ret_StrVal(Rs("发货方式"))
                Khxx_From_In_Struct(sumN).Jyfw = OC_DbFiledVal_Ret_StrVal(Rs("经营范围"))
                Khxx_From_In_Struct(sumN).Xydj = OC_DbFiledVal_Ret_StrVal(Rs("信用等级"))
                Khxx_From_In_Struct(sumN).Zje = 0
                Khxx_From_In_Struct(sumN).Zsk = 0
                Khxx_From_In_Struct(sumN).Zsk = 0
                Khxx_From_In_Struct(sumN).Zqk = 0
                Khxx_From_In_Struct(sumN).Stop_Flag = False
                Khxx_From_In_Struct(sumN).Bz = OC_DbFiledVal_Ret_StrVal(Rs("备注"))
            Loop
            Dim lbN As Integer = -1
            ' KHLB starts as one element. If the second query finds no rows it is set to Nothing,
            ' which 从文件导入客户 checks before adding categories.
            ReDim KHLB(0)
            ' The first reader must be closed before the same variable receives the category
            ' reader.
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
            DB.RunSql("select distinct 类别 from [客户信息] ", Rs)
            If Rs.HasRows = False Then
                KHLB = Nothing
            End If
            ' Every distinct value is appended, including an empty one; the caller skips "" when
            ' it inserts categories.
            Do While Rs.Read
                lbN += 1
                ReDim Preserve KHLB(lbN)
                KHLB(lbN) = OC_DbFiledVal_Ret_StrVal(Rs("类别"))
            Loop
            ' sumN is the last index used, so three rows give sumN 2 and a return value of 3.
            Return sumN + 1
        Catch ex As Exception

            MsgBox("读取导入mdb文件的客户信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return -1
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
            DB.Close()
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick an Excel file, reads it with ReadExcelToDatatable and fills
    ''' Khxx_From_In_Struct from rows that have both 客户编号 and 客户. Each new 类别 is added to KHLB. It
    ''' returns 0 when the sheet cannot be read into a table, -1 on an empty table, a cancelled
    ''' dialog or an error, and otherwise the count of kept rows. A header missing from the sheet
    ''' makes the DataRow indexer throw, which ends the whole read with -1.
    ''' </summary>
    Private Function 导入excel_读取客户信息与类别(ByRef KHLB As String()) As Integer
        Dim open_file As New FrmFrom_Select_file("")
        open_file.Find_File_Type = "Excel文件|*.xls;*.xlsx"
        open_file.LBmain.Text = "选择要导入的Excel文件"
        open_file.LBfile.Text = "Excel文件:"
        open_file.Text = open_file.LBmain.Text
        open_file.Look_Find_PathFilename = Con_客户信息格式范例文件
        If open_file.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return -1
        End If
        Dim excelfilename As String = open_file.TxtPath_Filename.Text

        Dim proTime As String = ""
        Dim Huan_flag As Boolean = False
        Dim sumN As Integer = -1
        Dim klbN As Integer
        Dim dt As DataTable

        Try
            dt = New DataTable

            dt = ReadExcelToDatatable(excelfilename)
            If dt Is Nothing Then
                Return 0
            End If
            If dt.Rows.Count = 0 Then
                Return -1
            End If

            ' klbN starts at -1, so the first new category goes to index 0 and replaces the single
            ' empty slot the caller created.
            klbN = -1
            For Each Dr As DataRow In dt.Rows
                ' Rows without a code or a name are skipped and leave no gap in the buffer,
                ' because sumN advances only for kept rows.
                If OC_DbFiledVal_Ret_StrVal(Dr("客户编号")) = "" Or OC_DbFiledVal_Ret_StrVal(Dr("客户")) = "" Then
                    Continue For
                End If
                sumN += 1
                ReDim Preserve Khxx_From_In_Struct(sumN)
                KH_Init(Khxx_From_In_Struct(sumN))
                Khxx_From_In_Struct(sumN).Khbh = OC_DbFiledVal_Ret_StrVal(Dr("客户编号"))
                Khxx_From_In_Struct(sumN).Khmc = OC_DbFiledVal_Ret_StrVal(Dr("客户"))
                Khxx_From_In_Struct(sumN).Lxr(0).Xm = OC_DbFiledVal_Ret_StrVal(Dr("联系人"))
                Khxx_From_In_Struct(sumN).Dh = OC_DbFiledVal_Ret_StrVal(Dr("电话"))
                Khxx_From_In_Struct(sumN).Sj = OC_DbFiledVal_Ret_StrVal(Dr("手机"))
                Khxx_From_In_Struct(sumN).Cz = OC_DbFiledVal_Ret_StrVal(Dr("传真"))
                Khxx_From_In_Struct(sumN).Email = OC_DbFiledVal_Ret_StrVal(Dr("email"))
                Khxx_From_In_Struct(sumN).pq_gb = OC_DbFiledVal_Ret_StrVal(Dr("国别"))
                Khxx_From_In_Struct(sumN).pq_sf = OC_DbFiledVal_Ret_StrVal(Dr("省份"))
                Khxx_From_In_Struct(sumN).pq_dq = OC_DbFiledVal_Ret_StrVal(Dr("地区"))
                Khxx_From_In_Struct(sumN).Http = OC_DbFiledVal_Ret_StrVal(Dr("http"))
                Khxx_From_In_Struct(sumN).qq = OC_DbFiledVal_Ret_StrVal(Dr("qq"))
                Khxx_From_In_Struct(sumN).Yb = OC_DbFiledVal_Ret_StrVal(Dr("邮编"))
                Khxx_From_In_Struct(sumN).Dz = OC_DbFiledVal_Ret_StrVal(Dr("地址"))
                Khxx_From_In_Struct(sumN).Khh0 = OC_DbFiledVal_Ret_StrVal(Dr("开户行1"))
                Khxx_From_In_Struct(sumN).Khh1 = OC_DbFiledVal_Ret_StrVal(Dr("开户行2"))
                Khxx_From_In_Struct(sumN).Khh2 = OC_DbFiledVal_Ret_StrVal(Dr("开户行3"))
                Khxx_From_In_Struct(sumN).Khh3 = OC_DbFiledVal_Ret_StrVal(Dr("开户行4"))
                Khxx_From_In_Struct(sumN).Zh0 = OC_DbFiledVal_Ret_StrVal(Dr("帐号1"))
                Khxx_From_In_Struct(sumN).Zh1 = OC_DbFiledVal_Ret_StrVal(Dr("帐号2"))
                Khxx_From_In_Struct(sumN).Zh2 = OC_DbFiledVal_Ret_StrVal(Dr("帐号3"))
                Khxx_From_In_Struct(sumN).Zh3 = OC_DbFiledVal_Ret_StrVal(Dr("帐号4"))
                Khxx_From_In_Struct(sumN).Sh = OC_DbFiledVal_Ret_StrVal(Dr("税号"))
                Khxx_From_In_Struct(sumN).Use_flag = False
                Khxx_From_In_Struct(sumN).Qkqx = OC_DbFiledVal_Ret_IntegetVal(Dr("欠款期限"))
                Khxx_From_In_Struct(sumN).Qksx = OC_DbFiledVal_Ret_DecimalVal(Dr("欠款上限"))
                Khxx_From_In_Struct(sumN).Lb = OC_DbFiledVal_Ret_StrVal(Dr("类别"))
                Khxx_From_In_Struct(sumN).Jsfs = OC_DbFiledVal_Ret_StrVal(Dr("货款结算方式"))
                Khxx_From_In_Struct(sumN).Fhfs = OC_DbFiledVal_Ret_StrVal(Dr("发货方式"))
                Khxx_From_In_Struct(sumN).Jyfw = OC_DbFiledVal_Ret_StrVal(Dr("经营范围"))
                Khxx_From_In_Struct(sumN).Xydj = OC_DbFiledVal_Ret_StrVal(Dr("信用等级"))
                Khxx_From_In_Struct(sumN).Zje = 0
                Khxx_From_In_Struct(sumN).Zsk = 0
                Khxx_From_In_Struct(sumN).Ysk = 0
                ' Both operands were just set to 0, so Zqk is always 0 here.
                Khxx_From_In_Struct(sumN).Zqk = Khxx_From_In_Struct(sumN).Zje - Khxx_From_In_Struct(sumN).Zsk
                Khxx_From_In_Struct(sumN).Stop_Flag = False
                Khxx_From_In_Struct(sumN).Bz = OC_DbFiledVal_Ret_StrVal(Dr("备注"))
                ' Check_arr_samp_strval is used to add each category only once; each new value
                ' grows KHLB by one.
                If Check_arr_samp_strval(KHLB, OC_DbFiledVal_Ret_StrVal(Dr("类别"))) = False Then
                    klbN += 1
                    ReDim Preserve KHLB(klbN)
                    KHLB(klbN) = OC_DbFiledVal_Ret_StrVal(Dr("类别"))
                End If
            Next
            ' If every row was skipped this returns 0, which 从文件导入客户 treats as a failed read
            ' because it tests for <= 0.
            Return sumN + 1
        Catch ex As Exception
            MsgBox("读取导入Excel文件的客户信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return -1
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Imports customers from a file, choosing the reader by In_Type ("MDB" in any case selects the
    ''' mdb reader, anything else the Excel reader). After the user confirms, each buffered customer
    ''' whose code and name are both new is inserted through KH_Add. Categories not yet known are
    ''' then added to 类别. It returns the number inserted, or -1 on a failed read, a cancel, a stop
    ''' after an error, or an exception. Khxx is overwritten with each entry in turn.
    ''' </summary>
    Public Function 从文件导入客户(ByVal In_Type As String, ByVal Prompt_Flag As Boolean) As Integer

        Dim rs_in As OleDb.OleDbDataReader = Nothing
        Dim rs_out As OleDb.OleDbDataReader = Nothing
        Dim KHLB() As String
        Dim Ret_rownum As Integer = 0
        ' Resets the buffer and the category list before reading, so a count taken from the buffer
        ' reflects only this import.
        ReDim Khxx_From_In_Struct(0)
        ReDim KHLB(0)
        Dim Huan_flag As Boolean = False

        Dim proc_in As frmproc_in = Nothing
        Dim x As Integer
        Dim xI As Integer

        Try
            Select Case In_Type.ToUpper
                Case "MDB"
                    ' The mdb reader signals failure only with -1, while the Excel reader can also
                    ' return 0, so the two branches test different conditions.
                    If 导入mdb_读取客户信息与类别(KHLB) = -1 Then
                        MessageBox.Show("没能读取到客户，导入失败！")
                        Return -1
                    End If
                Case Else
                    If 导入excel_读取客户信息与类别(KHLB) <= 0 Then
                        MessageBox.Show("没能读取到客户，导入失败！")
                        Return -1
                    End If
            End Select
            ' The count shown comes from the buffer size (upper bound + 1), which equals the
            ' number the reader kept.
            If MessageBox.Show("共从导入文件中读取到:" & (Khxx_From_In_Struct.GetUpperBound(0) + 1).ToString & " 个客户资料，您确认要导入吗？" & vbCrLf & vbCrLf &
                               "注:如果导入的客户名称或客户编号已存在将不会再导入也不会更新！", "提示",
                              MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Return -1
            End If

            ' The progress window is polled once per entry. Get_End_Flag lets the user stop the
            ' loop early, and Application.DoEvents keeps the window responsive during the inserts.
            proc_in = New frmproc_in(1, Khxx_From_In_Struct.GetUpperBound(0) + 1)
            proc_in.Show()
            For x = 0 To Khxx_From_In_Struct.GetUpperBound(0)
                If proc_in.Get_End_Flag = True Then
                    Exit For
                End If
                proc_in.Add_1()

                Application.DoEvents()

                ' Structure assignment copies the fields, but Lxr is an array reference, so Khxx
                ' and this buffer element share one contact array.
                Khxx = Khxx_From_In_Struct(x)
                ' Duplicate checks happen here because KH_Add skips them for "导入客户". A clash on
                ' either code or name skips the entry without counting it. A repeat inside the
                ' same file is caught too, since the first copy has already been inserted.
                If Check_Exist_Khbh(Khxx.Khbh) = True Or Check_Exist_Khmc(Khxx.Khmc) = True Then
                    Continue For
                End If

                If KH_Add("导入客户") = False Then
                    If MessageBox.Show("客户:" & Me.Khxx.Khbh & " 导入失改，您要继续导入吗？", "提示", MessageBoxButtons.YesNo) = vbNo Then
                        Return -1
                    Else
                        Continue For
                    End If

                End If
                ' Counts only rows that KH_Add reported as inserted; skipped duplicates and
                ' failures stay out of the total.
                Ret_rownum += 1
            Next

            '-----------------增加客户类别------------------------
            SysVal_read("客户类别")
            ' KHLB is Nothing when the mdb yielded no categories, so this guard avoids calling
            ' GetUpperBound on Nothing.
            If KHLB Is Nothing = False Then
                For xI = 0 To KHLB.GetUpperBound(0)
                    Huan_flag = False
                    ' Linear scan of the cached category names, which SysVal_read("客户类别")
                    ' refreshed just before this loop.
                    For x = 0 To SysVal_Khlb_name.GetUpperBound(0)

                        If SysVal_Khlb_name(x) = KHLB(xI) Then
                            Huan_flag = True
                        End If
                    Next
                    If Huan_flag = False And KHLB(xI) <> "" Then
                        ' The 顺序 value adds the six time components rather than joining them.
                        ' Components that sum to 2100 give 12100, and different times can produce
                        ' the same value.
                        CNmain.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & (10000 + Today.Year + Today.Month + Today.Day + Now.Hour + Now.Minute + Now.Second) & ",'" & SqlText(KHLB(xI)) & "',1,'客户类别')")
                    End If
                Next
            End If

            ' Rereads the cached category list so it includes the categories just inserted.
            SysVal_read("客户类别")

            proc_in.Dispose()

            If Prompt_Flag = True Then
                MessageBox.Show("导入操作完成，共读取到" & (Khxx_From_In_Struct.GetUpperBound(0) + 1).ToString & " 个客户，导入成功了 " & Ret_rownum.ToString & " 个客户!")
            End If
            Return Ret_rownum
        Catch ex As Exception
            MessageBox.Show("导入客户信息有误！" & vbCrLf & ex.Message)
            Return -1
        Finally
            If IsNothing(rs_in) = False Then
                rs_in.Close()
            End If
            If IsNothing(rs_out) = False Then
                rs_out.Close()
            End If
            If IsNothing(proc_in) = False Then
                proc_in.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Saves the edited Khxx over the row whose current code is Sou_Khbh; Sou_Khmc is that row's
    ''' name before the edit. When the code changes, the new code is written into the related
    ''' tables. When the name changes, the name is written into the tables that store it. All
    ''' statements run in one transaction, so any failure rolls back the row update and every
    ''' cascade together.
    ''' </summary>
    Public Function KH_Chg(ByVal Sou_Khbh As String, ByVal Sou_Khmc As String) As Boolean
        Dim bool_tran As Boolean = False
        If Sou_Khbh = "" Then
            Return False
        End If
        If Check_info() = False Then
            Return False
        End If
        ' Comparison ignores case, so changing a01 to A01 skips the duplicate check and also skips
        ' the code cascade further down.
        If Sou_Khbh.ToUpper <> Khxx.Khbh.ToUpper Then
            If Check_Exist_Khbh(Me.Khxx.Khbh) = True Then
                MessageBox.Show("客户编号:" & Me.Khxx.Khbh & " 已存在，增加失败！")
                Return False
            End If
        End If
        If Sou_Khmc.ToUpper <> Khxx.Khmc.ToUpper Then
            If Check_Exist_Khmc(Me.Khxx.Khmc) = True Then
                MessageBox.Show("客户名称:" & Me.Khxx.Khmc & " 已存在，增加失败！")
                Return False
            End If
        End If
        ' Confirms the original row still exists before anything is written, which catches a row
        ' deleted or recoded elsewhere since it was loaded.
        If Check_Exist_Khbh(Sou_Khbh) = False Then
            MessageBox.Show(Sou_Khbh & " 不存在（可能已被其它用户删除或修改，操作不成功！")
            Return False
        End If
        ' bool_tran is set as soon as the transaction opens and cleared only after Commit. The
        ' Catch and Finally test it so they roll back only while the transaction is still open.
        CNmain.BeginTransaction()
        bool_tran = True
        Try
            ' Khxx.Bz is converted in place to the stored form, as in KH_Add.
            Khxx.Bz = OC_Str_Rules_BZ_to_zy(Khxx.Bz)
            SqlStr = "update [客户信息] set "
            SqlStr = SqlStr & "  客户编号='" & SqlText(Khxx.Khbh) & "'"
            SqlStr = SqlStr & "  ,客户='" & SqlText(Khxx.Khmc) & "'"

            SqlStr = SqlStr & "  ,电话='" & SqlText(Khxx.Dh) & "'"
            SqlStr = SqlStr & "  ,手机='" & SqlText(Khxx.Sj) & "'"
            SqlStr = SqlStr & "  ,传真='" & SqlText(Khxx.Cz) & "'"
            SqlStr = SqlStr & "  ,email='" & SqlText(Khxx.Email) & "'"

            SqlStr = SqlStr & "  ,国别='" & SqlText(Khxx.pq_gb) & "'"
            SqlStr = SqlStr & "  ,省份='" & SqlText(Khxx.pq_sf) & "'"
            SqlStr = SqlStr & "  ,地区='" & SqlText(Khxx.pq_dq) & "'"
            SqlStr = SqlStr & "  ,http='" & SqlText(Khxx.Http) & "'"
            SqlStr = SqlStr & "  ,qq='" & SqlText(Khxx.qq) & "'"
            SqlStr = SqlStr & "  ,邮编='" & SqlText(Khxx.Yb) & "'"
            SqlStr = SqlStr & "  ,地址='" & SqlText(Khxx.Dz) & "'"
            SqlStr = SqlStr & "  ,开户行1='" & SqlText(Khxx.Khh0) & "'"
            SqlStr = SqlStr & "  ,开户行2='" & SqlText(Khxx.Khh1) & "'"
            SqlStr = SqlStr & "  ,开户行3='" & SqlText(Khxx.Khh2) & "'"
            SqlStr = SqlStr & "  ,开户行4='" & SqlText(Khxx.Khh3) & "'"
            SqlStr = SqlStr & "  ,帐号1='" & SqlText(Khxx.Zh0) & "'"
            SqlStr = SqlStr & "  ,帐号2='" & SqlText(Khxx.Zh1) & "'"
            SqlStr = SqlStr & "  ,帐号3='" & SqlText(Khxx.Zh2) & "'"
            SqlStr = SqlStr & "  ,帐号4='" & SqlText(Khxx.Zh3) & "'"
            SqlStr = SqlStr & "  ,税号='" & SqlText(Khxx.Sh) & "'"
            SqlStr = SqlStr & "  ,欠款期限=" & Khxx.Qkqx
            SqlStr = SqlStr & "  ,欠款上限=" & Khxx.Qksx
            SqlStr = SqlStr & "  ,类别='" & SqlText(Khxx.Lb) & "'"
            SqlStr = SqlStr & "  ,货款结算方式='" & SqlText(Khxx.Jsfs) & "'"
            SqlStr = SqlStr & "  ,发货方式='" & SqlText(Khxx.Fhfs) & "'"
            SqlStr = SqlStr & "  ,经营范围='" & SqlText(Khxx.Jyfw) & "'"
            SqlStr = SqlStr & "  ,信用等级='" & SqlText(Khxx.Xydj) & "'"
            SqlStr = SqlStr & "  ,停用=" & Khxx.Stop_Flag
            SqlStr = SqlStr & "  ,备注='" & Khxx.Bz & "'"

            SqlStr = SqlStr & "  ,联系人1='" & SqlText(Khxx.Lxr(0).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务1='" & SqlText(Khxx.Lxr(0).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话1='" & SqlText(Khxx.Lxr(0).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机1='" & SqlText(Khxx.Lxr(0).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq1='" & SqlText(Khxx.Lxr(0).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email1='" & SqlText(Khxx.Lxr(0).Email) & "'"

            SqlStr = SqlStr & "  ,联系人2='" & SqlText(Khxx.Lxr(1).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务2='" & SqlText(Khxx.Lxr(1).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话2='" & SqlText(Khxx.Lxr(1).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机2='" & SqlText(Khxx.Lxr(1).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq2='" & SqlText(Khxx.Lxr(1).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email2='" & SqlText(Khxx.Lxr(1).Email) & "'"

            SqlStr = SqlStr & "  ,联系人3='" & SqlText(Khxx.Lxr(2).Xm) & "'"
            SqlStr = SqlStr & "  ,联系人职务3='" & SqlText(Khxx.Lxr(2).Zw) & "'"
            SqlStr = SqlStr & "  ,联系人电话3='" & SqlText(Khxx.Lxr(2).Dh) & "'"
            SqlStr = SqlStr & "  ,联系人手机3='" & SqlText(Khxx.Lxr(2).Sj) & "'"
            SqlStr = SqlStr & "  ,联系人qq3='" & SqlText(Khxx.Lxr(2).Qq) & "'"
            SqlStr = SqlStr & "  ,联系人email3='" & SqlText(Khxx.Lxr(2).Email) & "'"
            ' The WHERE clause uses the original code rather than Khxx.Khbh, because this same
            ' UPDATE may change 客户编号.
            If Sou_Khbh <> "" Then
                SqlStr = SqlStr & "  where [客户编号]='" & SqlText(Sou_Khbh) & "'"
            Else
                SqlStr = SqlStr & "  where [客户]='" & SqlText(Sou_Khmc) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString)
            If Sou_Khbh.ToUpper <> Khxx.Khbh.ToUpper Then
                Dim CNtableName(100) As String
                N = 0
                N += 1 : CNtableName(N) = "记忆价格"
                N += 1 : CNtableName(N) = "金额表"
                N += 1 : CNtableName(N) = "库存动态表"
                N += 1 : CNtableName(N) = "收付款单"
                N += 1 : CNtableName(N) = "收入费用"
                N += 1 : CNtableName(N) = "业务单据"
                N += 1 : CNtableName(N) = "结帐表_客户"


                ' Each cascade rewrites the old code to the new one. Every table except 结帐表_客户 is
                ' limited to rows whose 单位类型 is '客户'.
                SqlStr = "update [记忆价格] set [单位编号]='" & SqlText(Khxx.Khbh) & "' where [单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [金额表] set [单位类型_单位编号]='" & SqlText(Khxx.Khbh) & "' where [单位类型_单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                ' 库存动态表 also stores the unit name, so both code and name are rewritten in one
                ' statement.
                SqlStr = "update [库存动态表] set [单位编号]='" & SqlText(Khxx.Khbh) & "',[单位名称]='" & SqlText(Khxx.Khmc) & "' where [单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [收付款单] set [单位类型_单位编号]='" & SqlText(Khxx.Khbh) & "' where [单位类型_单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [收入费用] set [单位类型_单位编号]='" & SqlText(Khxx.Khbh) & "' where [单位类型_单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [业务单据] set [单位编号]='" & SqlText(Khxx.Khbh) & "' where [单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [结帐表_客户] set [客户编号]='" & SqlText(Khxx.Khbh) & "' where [客户编号]='" & SqlText(Sou_Khbh) & "'"
                CNmain.RunSql(SqlStr.ToString)

            End If
            ' Name cascade, run after the code cascade. The 库存动态表 update by old code matches
            ' nothing once that code has already been rewritten; the update that follows, which
            ' matches by old name, covers those rows.
            If Sou_Khmc.ToUpper <> Khxx.Khmc.ToUpper Then

                SqlStr = "update [库存动态表] set  [单位名称]='" & SqlText(Khxx.Khmc) & "' where [单位编号]='" & SqlText(Sou_Khbh) & "' and [单位类型]='客户'"
                CNmain.RunSql(SqlStr.ToString)

                SqlStr = "update [产品借取数] set  [借取人]='" & SqlText(Khxx.Khmc) & "' where [借取人]='" & SqlText(Sou_Khmc) & "'"
                CNmain.RunSql(SqlStr.ToString)


                SqlStr = "update [库存动态表] set  [单位名称]='" & SqlText(Khxx.Khmc) & "' where [单位名称]='" & SqlText(Sou_Khmc) & "'"
                CNmain.RunSql(SqlStr.ToString)


                ' For the borrow and lend business types, 业务单据 keeps the name in 单位编号, so those
                ' rows are rewritten by name rather than by code.
                SqlStr = "update [业务单据] set  [单位编号]='" & SqlText(Khxx.Khmc) & "' where [单位编号]='" & SqlText(Sou_Khmc) & "' and 业务类型 in('借入','借入还回','借出','借出还回')"
                CNmain.RunSql(SqlStr.ToString)

            End If
            ' bool_tran is cleared right after Commit, so the Finally block does not roll back a
            ' committed transaction.
            CNmain.Commit()
            bool_tran = False
            MsgBox("客户更改成功！", MsgBoxStyle.Information)
            Return True
        Catch ex As Exception
            If bool_tran = True Then
                CNmain.Rollback()
            End If
            MsgBox("更改失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If bool_tran = True Then
                CNmain.Rollback()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds each customer's opening-balance entry from the current 总金额 - 已收款 - 预收款, computed in
    ''' SQL for every row of 客户信息. It stops at the first customer where Set_KH_QCJE fails; customers
    ''' already processed keep their new entries. RsA stays open on CNmain while Set_KH_QCJE runs
    ''' its own statements.
    ''' </summary>
    Public Function Sys_re_creat_ysk() As Boolean
        Dim RsA As OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select 客户编号,总金额-已收款-预收款 as 金额 from 客户信息   ", RsA)
            Do While RsA.Read
                If Me.Set_KH_QCJE(RsA("客户编号"), RsA("金额")) = False Then
                    Return False
                End If

            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show("系统重建客户欠款失败" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(RsA) = False Then
                RsA.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Replaces a customer's single '期初建帐' entry in 金额表 with one carrying QCJE. It finds the
    ''' existing entry's number, deletes that entry through Jeb_Del, and then adds a new entry dated
    ''' Now with 结算方式 '现金' and the current operator and machine values. The new entry is always
    ''' numbered "QCJZ_" plus the code, so code K001 gives QCJZ_K001.
    ''' </summary>
    Public Function Set_KH_QCJE(ByVal khbh As String, ByVal QCJE As Decimal) As Boolean
        Dim RsA As OleDbDataReader = Nothing
        Dim djbh As String
        Dim Jeb As lanrinia.MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb
        Try
            djbh = "QCJZ_" & khbh
            CNmain.RunSql("select 单据编号 from 金额表 where 单位类型_单位编号='" & SqlText(khbh) & "' and 单位类型='客户' and 业务类型 ='期初建帐'", RsA)
            If RsA.HasRows = True Then
                RsA.Read()
                ' The stored number may differ from the default pattern, so the deletion uses
                ' whatever number the table holds.
                djbh = RsA("单据编号")
            Else
                djbh = "QCJZ_" & khbh
            End If
            If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Jeb_Del("期初建帐", djbh, "客户", khbh) = False Then
                Return False
            End If
            ' Reset to the default pattern, so the replacement entry always gets the standard
            ' number even when the deleted one did not have it.
            djbh = "QCJZ_" & khbh
            Jeb.Ywlx = "期初建帐"
            Jeb.Djbh = djbh
            Jeb.Rq = Now
            Jeb.DwType = "客户"
            Jeb.DwType_Dwbh = khbh
            Jeb.Je = QCJE
            Jeb.Bz = ""
            Jeb.Jsfs = "现金"
            Jeb.Jsr = lanrinia.Mdl_全局变量.OC_Curr_Gh
            Jeb.Jqbh = lanrinia.Mdl_全局变量.OC_Curr_jqbh
            If lanrinia.MyDJ.Mdl_金额_收款单_付款单.JEB_Add(Jeb, True) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("客户设置期初金额有误！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(RsA) = False Then
                RsA.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds the three deltas to 总金额, 已收款 and 预收款 in one UPDATE, so the read and the write happen in
    ''' the same statement. Negative deltas subtract. For example, Zje 500 and Zsk 200 raise 总金额 by
    ''' 500 and 已收款 by 200, which raises the owed amount by 300. All-zero deltas return True without
    ''' touching the database.
    ''' </summary>
    Public Function Kh_Je_Chg(ByVal Khbh As String, ByVal Zje As Decimal, ByVal Zsk As Decimal, ByVal ysje As Decimal) As Boolean
        If Khbh = "" Then
            Return False
        End If
        If Zje = 0 And Zsk = 0 And ysje = 0 Then
            Return True
        End If
        Try
            SqlStr = "update [客户信息] set [总金额]=[总金额] + " & Zje & ",[已收款]=[已收款] + " & Zsk & ",[预收款]=[预收款] + " & ysje & " " _
                   & " where [客户编号]='" & SqlText(Khbh) & "'"
            Dim Effect_Row As Integer
            ' The Integer overload is read into Effect_Row and treated as the affected-row count;
            ' 0 means no customer had that code, and the method returns False.
            CNmain.RunSql(SqlStr.ToString, Effect_Row)
            If Effect_Row > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("客户总金额变更有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the three stored amounts and the owed amount through ByRef outputs. The outputs are
    ''' zeroed first, so they read 0 after any False return. The owed amount uses the same formula
    ''' as KH_Read.
    ''' </summary>
    Public Function Get_kh_Je(ByVal khbh As String, ByRef Ret_Zje As Decimal, ByRef Ret_skje As Decimal, ByRef Ret_ysk As Decimal, ByRef Ret_yszk As Decimal) As Boolean
        If khbh = "" Then
            Return False
        End If
        Ret_Zje = 0
        Ret_skje = 0
        Ret_ysk = 0
        Ret_yszk = 0
        Dim Rs As OleDbDataReader = Nothing
        Try
            SqlStr = "select 总金额,已收款,预收款 from [客户信息]  where [客户编号]='" & SqlText(khbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return False
            End If
            Rs.Read()
            Ret_Zje = OC_DbFiledVal_Ret_DecimalVal(Rs("总金额"))
            Ret_skje = OC_DbFiledVal_Ret_DecimalVal(Rs("已收款"))
            Ret_ysk = OC_DbFiledVal_Ret_DecimalVal(Rs("预收款"))
            ' Derived rather than stored: 总金额 1000, 已收款 600 and 预收款 100 give 300.
            Ret_yszk = Ret_Zje - Ret_skje - Ret_ysk
            Return True
        Catch ex As Exception
            MsgBox("读取客户金额信息有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Current owed amount for a code, computed as 总金额 - 已收款 - 预收款. An empty code, no row or an
    ''' error all give 0, which looks the same as a real zero balance.
    ''' </summary>
    Public Function Get_kh_Ysk(ByVal khbh As String) As Decimal
        If khbh = "" Then
            Return 0
        End If
        Dim Rs As OleDbDataReader = Nothing
        Try
            SqlStr = "select 总金额,已收款,预收款 from [客户信息]  where [客户编号]='" & SqlText(khbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return 0
            End If
            Rs.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(Rs("总金额")) - OC_DbFiledVal_Ret_DecimalVal(Rs("已收款")) - OC_DbFiledVal_Ret_DecimalVal(Rs("预收款"))
        Catch ex As Exception
            MsgBox("读取客户应收款信息有误！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes the given customer codes and their 记忆价格 rows in one transaction, after the '删除客户'
    ''' permission check. When LOA_Int_qcjz_flag is 1, it also calls Set_KH_QCJE with 0 and then
    ''' deletes every 金额表 row of that customer, including the entry Set_KH_QCJE just wrote. The
    ''' method returns False for a denied permission, an empty array or an error.
    ''' </summary>
    Public Function KH_Del(ByVal Khbh() As String) As Boolean
        Dim bool_tran As Boolean = False
        If OC_Check_Ygqx("删除客户", True, "") = False Then
            Return False
        End If
        ' A zero-length array has upper bound -1, so the user is told to pick a customer before
        ' any transaction opens.
        If Khbh.GetUpperBound(0) = -1 Then
            MsgBox("请先选择一个客户！", MsgBoxStyle.Information)
            Return False
        End If
        Dim CNtableName(100) As String
        N = 0
        N += 1 : CNtableName(N) = "客户信息"
        N += 1 : CNtableName(N) = "记忆价格"
        Dim xI As Integer
        Try
            ' Deletions for every code share one transaction, so one failure rolls back the whole
            ' batch.
            CNmain.BeginTransaction()
            bool_tran = True
            For xI = 0 To Khbh.GetUpperBound(0)
                SqlStr = "delete * from  [客户信息]  where [客户编号]='" & SqlText(Khbh(xI)) & "'"
                CNmain.RunSql(SqlStr.ToString)
                SqlStr = "delete * from  [记忆价格]  where 单位类型='客户' and [单位编号]='" & SqlText(Khbh(xI)) & "'"
                CNmain.RunSql(SqlStr.ToString)
                If LOA_Int_qcjz_flag = 1 Then
                    Set_KH_QCJE(Khbh(xI), 0)
                    SqlStr = "delete * from  [金额表]  where [单位类型]='客户' and [单位类型_单位编号]='" & SqlText(Khbh(xI)) & "'"
                    CNmain.RunSql(SqlStr.ToString)
                End If
            Next
            CNmain.Commit()
            bool_tran = False
            Return True
        Catch ex As Exception
            If bool_tran = True Then
                CNmain.Rollback()
            End If
            MsgBox("删除客户出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If bool_tran = True Then
                CNmain.Rollback()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True when at least one row has exactly this code. On an error it shows a message and
    ''' returns False, the same result as "not found", so KH_Add and KH_Chg would then go on to
    ''' write.
    ''' </summary>
    Public Function Check_Exist_Khbh(ByVal Khbh As String) As Boolean
        Dim Rs As OleDbDataReader = Nothing
        Try
            SqlStr = "select 客户编号 from [客户信息] where [客户编号]='" & SqlText(Khbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("检测客户编号是否存在的操作:出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same check as Check_Exist_Khbh, applied to the [客户] name column.
    ''' </summary>
    Public Function Check_Exist_Khmc(ByVal Khmc As String) As Boolean
        Dim Rs As OleDbDataReader = Nothing
        Try
            SqlStr = "select 客户 from [客户信息] where [客户]='" & SqlText(Khmc) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("检测客户是否存在的操作:出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds a code/name list of customers with 停用 false, ordered by name, for a combo box. When
    ''' Ygqx_Check_Flag is set and the current user lacks the all-customers right, it keeps only
    ''' customers whose 地区 appears in 员工客户 for the user's 工号. No rows or an error yield a single
    ''' entry with empty Bh and Mc, so callers always get an array with at least one element.
    ''' </summary>
    Public Function Get_Khxx_To_structBhMc(ByVal Ygqx_Check_Flag As Boolean) As ComboboxBhMc.Struct_BhMc()
        Dim N As Integer = -1
        Dim BM() As ComboboxBhMc.Struct_BhMc
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select [客户编号],[客户]  from [客户信息] where 停用=false   "
            If Ygqx_Check_Flag = True And Mdl_全局变量.OC_Curr_Gh_Khqx_ALL_Flag = False Then
                Dim SqlStrTemp As String
                SqlStrTemp = "select 地区 from 员工客户 where 工号='" & SqlText(Mdl_全局变量.OC_Curr_Gh) & "'"
                SqlStr = SqlStr & " and 地区 in (" & SqlStrTemp & ")"
            End If
            SqlStr = SqlStr & " order by 客户"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                ReDim BM(0)
                BM(0).Bh = ""
                BM(0).Mc = ""
                Return BM
            End If
            Do While Rs.Read
                N += 1
                ReDim Preserve BM(N)
                ' ToString turns a DBNull code or name into "", so entries never hold DBNull.
                BM(N).Bh = Rs.Item("客户编号").ToString
                BM(N).Mc = Rs.Item("客户").ToString
            Loop

            Return BM
        Catch ex As Exception
            MsgBox("读取客户信息到数组失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ReDim BM(0)
            BM(0).Bh = ""
            BM(0).Mc = ""
            Return BM
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Opens the customer form in '新增' state as a modal dialog. The category cache is reloaded
    ''' every time because the form may add categories. The customer cache is reloaded only when the
    ''' form reports a change through Chg_Add_Del_Flag. It returns False only when the form cannot
    ''' enter the state.
    ''' </summary>
    Public Function OPEN_window_KH_Add() As Boolean
        Dim FRMKH_Add As New frmkh("")
        If FRMKH_Add Is Nothing OrElse FRMKH_Add.IsDisposed Then
            Return False
        End If
        If FRMKH_Add.Set_Window_Work_State("新增") = False Then
            FRMKH_Add.Dispose()
            Return False
        End If
        FRMKH_Add.ShowDialog()
        '再增加并确定后，增加客户后重新加载数据
        SysVal_read("客户类别")
        If FRMKH_Add.Chg_Add_Del_Flag = True Then
            SysVal_read("客户")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Opens the customer form for code bh. The form opens in '更改' state when the user holds the
    ''' '更改客户' right, and in '查看' state otherwise. A Nothing code is turned into "" before the form
    ''' is built.
    ''' </summary>
    Public Function OPEN_window_KH_Look(ByVal bh As String) As Boolean
        If IsNothing(bh) = True Or bh = "" Then
            bh = ""
        End If
        Dim FRMKH_Add As New frmkh(bh)
        If FRMKH_Add Is Nothing OrElse FRMKH_Add.IsDisposed Then
            Return False
        End If
        Dim Look_Work_State As String = "查看"
        If OC_Check_Ygqx("更改客户", False, "") = True Then Look_Work_State = "更改"
        If FRMKH_Add.Set_Window_Work_State(Look_Work_State) = False Then
            FRMKH_Add.Dispose()
            Return False
        End If
        FRMKH_Add.ShowDialog()
        '再增加并确定后，增加客户后重新加载数据
        If FRMKH_Add.Chg_Add_Del_Flag = True Then
            SysVal_read("客户")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shows the customer finder in single-select state and returns the first selected code when
    ''' the dialog ends with OK, or "" otherwise.
    ''' </summary>
    Public Function Select_Bh() As String
        Dim FRMKH_Add As New frmkh_Find
        If FRMKH_Add.Set_Window_Work_State("单选") = False Then
            FRMKH_Add.Dispose()
            Return ""
        End If
        FRMKH_Add.WindowState = FormWindowState.Normal
        If FRMKH_Add Is Nothing OrElse FRMKH_Add.IsDisposed Then
            Return ""
        End If
        If FRMKH_Add.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return FRMKH_Add.Select_kh_2(0)
        Else
            FRMKH_Add.Dispose()
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Same flow as Select_Bh, but returns the first selected name through Select_khmc_2.
    ''' </summary>
    Public Function Select_Mc() As String
        Dim FRMKH_Add As New frmkh_Find
        If FRMKH_Add.Set_Window_Work_State("单选") = False Then
            FRMKH_Add.Dispose()
            Return ""
        End If
        FRMKH_Add.WindowState = FormWindowState.Normal
        If FRMKH_Add Is Nothing OrElse FRMKH_Add.IsDisposed Then
            Return ""
        End If
        If FRMKH_Add.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return FRMKH_Add.Select_khmc_2(0)
        Else
            FRMKH_Add.Dispose()
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Proposes the next customer code by taking the highest 客户编号, optionally within one category,
    ''' and passing it to OC_Bh_Add_1. The ordering is by text, so K9 sorts above K10 and is taken
    ''' as the highest. When OC_Bh_Add_1 returns its input unchanged, the method reports that the
    ''' code does not end in a number and returns "".
    ''' </summary>
    Public Function Get_KH_New_khbh(ByVal khlb As String) As String
        Dim Rs As OleDbDataReader = Nothing
        Dim khbhv As String = ""
        Dim khbhn As String = ""
        Try
            SqlStr = "select top 1 客户编号 from [客户信息] "
            If khlb <> "" Then
                SqlStr = SqlStr & " where 类别='" & SqlText(khlb) & "'"
            End If
            SqlStr = SqlStr & " order by 客户编号 desc"


            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                If khlb <> "" Then
                    MessageBox.Show("在类别 " & khlb & " 里没能找到一个客户，因此不能从上一个客户计算得出新的编号！")
                Else
                    MessageBox.Show("没能找到一个客户，因此不能从上一个客户计算得出新的编号！")
                End If

                Return ""
            End If
            Rs.Read()
            khbhv = OC_DbFiledVal_Ret_StrVal(Rs("客户编号")).Trim
            khbhn = OC_Bh_Add_1(khbhv)
            ' An unchanged result is how this method detects that no next code could be formed.
            If khbhv = khbhn Then
                If khlb <> "" Then
                    MessageBox.Show("在类别 " & khlb & " 里搜索到的最大编号 " & khbhv & " 的后面不是数字，不能生成新编号！")
                Else
                    MessageBox.Show("搜索到的最大编号 " & khbhv & " 的后面不是数字，不能生成新编号！")
                End If

                Return ""
            End If
            Return khbhn
        Catch ex As Exception
            MsgBox("获取新客户编号出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns a customer's balance carried into date Rq, using the mode in
    ''' LOA_Int_sqjc_comput_mode. Mode 0 starts from the closing balance at Get_Jz_Date(Rq) and adds
    ''' 金额表 entries dated after it. Any other mode starts from the current balance (总金额 - 已收款 - 预收款)
    ''' and subtracts 金额表 entries dated on or after Rq. Errors show a message and return 0.
    ''' </summary>
    Public Function Get_kh_Ysk(ByVal khbh As String, ByVal Rq As Date) As Decimal

        Dim sqljz As String = ""
        Dim SysJzDate As Date
        Dim sqlstr_cucr As String = ""
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Retval As Decimal = 0
        Try
            If LOA_Int_sqjc_comput_mode = 0 Then    '<应收计算方式 0.自动计算上期金额   1.从最后一个月结相加 
                SysJzDate = Get_Jz_Date(Rq)         '自动计算上期金额
                ' When the closing date is exactly one second before Rq, the stored 结余金额 alone is
                ' the balance and no entries are added.
                If SysJzDate = Rq.AddSeconds(-1) Then
                    sqljz = "select 客户编号,结余金额 from 结帐表_客户 where 结帐日期=###" & SysJzDate.ToString(OC_format_DateTime) & "### and 客户编号='" & SqlText(khbh) & "'"
                    If IsNothing(Rs) = False Then Rs.Close()
                    CNmain.RunSql(sqljz.ToString, Rs)
                    If Rs.HasRows = True Then
                        Rs.Read()
                        Retval += OC_DbFiledVal_Ret_DecimalVal(Rs("结余金额"))
                    End If
                Else
                    ' OC_Min_Date marks "no closing found". With a closing date, the method uses
                    ' its 结余金额 plus the entries after it; without one, it sums every entry before
                    ' Rq.
                    If SysJzDate <> OC_Min_Date Then
                        sqljz = "select 客户编号,结余金额  "
                        sqljz = sqljz & " from 结帐表_客户 "
                        sqljz = sqljz & " where 结帐日期=###" & SysJzDate.ToString(OC_format_DateTime) & "### and 客户编号='" & SqlText(khbh) & "'"
                        If IsNothing(Rs) = False Then Rs.Close()
                        CNmain.RunSql(sqljz.ToString, Rs)
                        If Rs.HasRows = True Then
                            Rs.Read()
                            Retval += OC_DbFiledVal_Ret_DecimalVal(Rs("结余金额"))
                        End If
                        sqlstr_cucr = "select  sum(金额) as 动态金额  "
                        sqlstr_cucr = sqlstr_cucr & " from  金额表 "
                        ' Both bounds are strict, so entries stamped exactly at the closing time
                        ' or exactly at Rq are left out of the sum.
                        sqlstr_cucr = sqlstr_cucr & " where 日期 > ###" & SysJzDate.ToString(OC_format_DateTime) & "###" & " and 日期< ###" & Rq.ToString(OC_format_DateTime) & "###"
                        sqlstr_cucr = sqlstr_cucr & " and 单位类型='客户' and 单位类型_单位编号= '" & SqlText(khbh) & "'"

                        If IsNothing(Rs) = False Then Rs.Close()
                        CNmain.RunSql(sqlstr_cucr.ToString, Rs)
                        If Rs.HasRows = True Then
                            Rs.Read()
                            Retval += OC_DbFiledVal_Ret_DecimalVal(Rs("动态金额"))
                        End If
                    Else
                        sqlstr_cucr = "select  sum(金额) as 动态金额  "
                        sqlstr_cucr = sqlstr_cucr & " from  金额表 "
                        sqlstr_cucr = sqlstr_cucr & " where  日期< ###" & Rq.ToString(OC_format_DateTime) & "###"
                        sqlstr_cucr = sqlstr_cucr & " and 单位类型='客户' and 单位类型_单位编号= '" & SqlText(khbh) & "'"

                        If IsNothing(Rs) = False Then Rs.Close()
                        CNmain.RunSql(sqlstr_cucr.ToString, Rs)
                        If Rs.HasRows = True Then
                            Rs.Read()
                            Retval += OC_DbFiledVal_Ret_DecimalVal(Rs("动态金额"))
                        End If

                    End If
                End If
            Else                                    '<应收计算方式 0.自动计算上期金额   1.从最后一个月结相加
                ' Works backwards from the current balance. For a current balance of 800 and
                ' entries on or after Rq summing to 300, the result is 500.
                Dim Sql_ss As String = ""
                Dim Sql_ss_kh As String = ""
                Sql_ss = "select 单位类型_单位编号 as 客户编号,sum(金额) as 收款单金额  "
                Sql_ss = Sql_ss & " from 金额表 "
                Sql_ss = Sql_ss & " where  日期>= ###" & Rq.ToString(OC_format_DateTime) & "###"
                Sql_ss = Sql_ss & " and  单位类型='客户' "
                Sql_ss = Sql_ss & " and 单位类型_单位编号='" & SqlText(khbh) & "'"
                Sql_ss = Sql_ss & " group by 单位类型_单位编号 "

                ' Access needs iif with one-argument ISNULL, while other databases use
                ' two-argument ISNULL. Both forms fall back to the plain current balance when the
                ' left join finds no entries after Rq.
                Select Case LOC_Str_DbType
                    Case "access"
                        Sql_ss_kh = "select kh.客户编号, kh.客户,  ( iif(ISNULL(fkd.收款单金额),kh.总金额-kh.已收款-kh.预收款,kh.总金额-kh.已收款-kh.预收款-fkd.收款单金额))   as 上期结存金额 "
                    Case Else
                        Sql_ss_kh = "select kh.客户编号, kh.客户, ( ISNULL(kh.总金额-kh.已收款-kh.预收款-fkd.收款单金额,kh.总金额-kh.已收款-kh.预收款)  )   as 上期结存金额 "
                End Select

                Sql_ss_kh = Sql_ss_kh & " from 客户信息 as kh left join (" & Sql_ss & ") as fkd on kh.客户编号=fkd.客户编号"
                Sql_ss_kh = Sql_ss_kh & " where kh.客户编号='" & SqlText(khbh) & "'"
                If IsNothing(Rs) = False Then Rs.Close()
                CNmain.RunSql(Sql_ss_kh.ToString, Rs)
                If Rs.HasRows = True Then
                    Rs.Read()
                    Retval += OC_DbFiledVal_Ret_DecimalVal(Rs("上期结存金额"))
                End If

            End If
            Return Retval
        Catch ex As Exception
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
            Prompt_Proc_Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when a row with this code exists and its 停用 is set. A missing code or an
    ''' error (after a message) returns False, which reads as "not stopped".
    ''' </summary>
    Public Function Check_Stop_Khbh_FLag(ByVal Khbh As String) As Boolean
        Dim Rs As OleDbDataReader = Nothing
        Try
            SqlStr = "select 停用 from [客户信息] where [客户编号]='" & SqlText(Khbh) & "'"
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows = False Then
                Return False
            End If
            Rs.Read()
            Return OC_DbFiledVal_Ret_BooleanVal(Rs("停用"))
        Catch ex As Exception
            MsgBox("检测客户是否停用失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Rs) = False Then
                Rs.Close()
            End If
        End Try
    End Function
End Class
