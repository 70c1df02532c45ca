Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports lanrinia.MyProg

Partial Public Class Class_SP
    Public Function PC_SampName_HB(ByVal Cpbh As String) As Boolean
        Dim sjdr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Sou_CK(1000) As String
        Dim Sou_Pch(1000) As String
        Dim Sou_Sl(1000) As Decimal
        Dim Sou_Scrq(1000) As String
        Dim Sou_Dqrq(1000) As String
        Dim Sl_Row As Int32 = -1
        Try

            For I = 0 To SysVal_Ck_Info.GetUpperBound(0)
                ' A merged batch keeps the later of its rows' dates, so a filled date wins over an empty one.
                SqlStr = "select  批次,sum(数量) as 小计,max(生产日期) as 合并生产日期,max(到期日期) as 合并到期日期 from   [产品批次表]   where 产品编号='" & Sql_Text(Cpbh) & "' and 仓库='" & Sql_Text(SysVal_Ck_Info(I)) & "' group by 批次"
                CNmain.RunSql(SqlStr.ToString, sjdr)
                If sjdr.HasRows = True Then
                    Do While sjdr.Read = True
                        Sl_Row += 1
                        Sou_CK(Sl_Row) = SysVal_Ck_Info(I)
                        Sou_Pch(Sl_Row) = OC_DbFiledVal_Ret_StrVal(sjdr("批次"))
                        Sou_Sl(Sl_Row) = OC_DbFiledVal_Ret_DecimalVal(sjdr("小计"))
                        ' An engine that hands the larger date back as a date gets it in the program's date form.
                        Sou_Scrq(Sl_Row) = If(TypeOf sjdr("合并生产日期") Is Date, CDate(sjdr("合并生产日期")).ToString(OC_format_Date), OC_DbFiledVal_Ret_StrVal(sjdr("合并生产日期")))
                        Sou_Dqrq(Sl_Row) = If(TypeOf sjdr("合并到期日期") Is Date, CDate(sjdr("合并到期日期")).ToString(OC_format_Date), OC_DbFiledVal_Ret_StrVal(sjdr("合并到期日期")))
                    Loop
                End If
                If Not IsNothing(sjdr) Then sjdr.Close()
            Next


            ' The delete and the inserts stand or fall together.
            CNmain.BeginTransaction()
            SqlStr = "delete * from [产品批次表]   where 产品编号='" & Sql_Text(Cpbh) & "'"
            CNmain.RunSql(SqlStr.ToString)
            For i = 0 To Sl_Row
                SqlStr = "insert into [产品批次表] (产品编号,仓库,批次,数量,生产日期,到期日期)  values ('" & Sql_Text(Cpbh) & "','" & Sql_Text(Sou_CK(i)) & "','" & Sql_Text(Sou_Pch(i)) & "'," & Sou_Sl(i) & ",'" & Sql_Text(Sou_Scrq(i)) & "','" & Sql_Text(Sou_Dqrq(i)) & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next
            CNmain.Commit()

            Return True

        Catch ex As Exception
            CNmain.Rollback()
            MsgBox("产品相同批次的库存数量合并失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(sjdr) Then sjdr.Close()
        End Try
    End Function


    ''' <summary>
    ''' Records customer prices for each entry with a non-empty Cpbh. It first tries an update that
    ''' adds Sl to the stored 数量 and overwrites the date. When that update touches no row, it
    ''' inserts a new 客户 row instead. A Nothing array returns True without touching the table.
    ''' </summary>
    Function Khdj_Save(ByVal NewAdd_Pfjg() As _Jyjg, ByVal Save_Type As String) As Boolean
        Try
            Dim mysl As Int32
            ' An empty array (upper bound -1) also returns True, because the loop never runs.
            If NewAdd_Pfjg Is Nothing Then Return True
            For i = 0 To NewAdd_Pfjg.GetUpperBound(0)
                If NewAdd_Pfjg(i).Cpbh = "" Then Continue For
                SqlStr = "update [记忆价格] set 数量=数量 + " & NewAdd_Pfjg(i).Sl & " ,[日期]='" & NewAdd_Pfjg(i).Rq_Str & "'"
                ' A zero Dj leaves the stored price unchanged on update, but the insert at 71
                ' writes 0 as the price; a negative SuiLi behaves the same way for 税率.
                If NewAdd_Pfjg(i).Dj <> 0 Then SqlStr &= ",[单价]=" & NewAdd_Pfjg(i).Dj & ""
                If NewAdd_Pfjg(i).SuiLi >= 0 Then SqlStr &= ",[税率]=" & NewAdd_Pfjg(i).SuiLi & ""
                ' Only the 商品档案 path overwrites the remark on update; other callers keep the
                ' stored 备注.
                If Save_Type = "商品档案" Then SqlStr &= ",[备注]='" & Sql_Text(NewAdd_Pfjg(i).Bz) & "'"
                SqlStr &= " where [产品编号]='" & NewAdd_Pfjg(i).Cpbh & "' and [单位类型]='客户' and [单位编号]='" & NewAdd_Pfjg(i).Dwlx_Dwbh & "'"
                ' The overload with an Int32 is read at 70 as the number of rows the update
                ' matched, which decides between updating and inserting.
                CNmain.RunSql(SqlStr.ToString, mysl)
                If mysl < 1 Then
                    SqlStr = "insert into [记忆价格] (产品编号,单位类型,单位编号,单价,税率,数量,日期,备注)  values ('" & NewAdd_Pfjg(i).Cpbh & "','客户','" & NewAdd_Pfjg(i).Dwlx_Dwbh & "'," & NewAdd_Pfjg(i).Dj & "," & NewAdd_Pfjg(i).SuiLi & "," & NewAdd_Pfjg(i).Sl & ",'" & NewAdd_Pfjg(i).Rq_Str & "','" & Sql_Text(NewAdd_Pfjg(i).Bz) & "')"
                    CNmain.RunSql(SqlStr.ToString)
                End If

            Next
            Return True

        Catch ex As Exception
            MsgBox("更新客户价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Adds each entry's Sl to the stored quantity of its 客户 row and never inserts, so an entry
    ''' with no matching row changes nothing. Entries with an empty Cpbh are not skipped. A Nothing
    ''' array fails in GetUpperBound and ends in the message branch.
    ''' </summary>
    Function Khdj_Chg_SL(ByVal NewAdd_Pfjg() As _Jyjg) As Boolean
        Try
            For i = 0 To NewAdd_Pfjg.GetUpperBound(0)

                SqlStr = "update [记忆价格] set 数量=数量 + " & NewAdd_Pfjg(i).Sl & " where [产品编号]='" & NewAdd_Pfjg(i).Cpbh & "' and [单位类型]='客户'  and [单位编号]='" & NewAdd_Pfjg(i).Dwlx_Dwbh & "'"
                CNmain.RunSql(SqlStr.ToString)
            Next
            Return True
        Catch ex As Exception
            MsgBox("更新客户价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds every 客户 price row of Sou_Cpbh from NewAdd_Pfjg. It reads the stored rows, copies
    ''' 数量 and 日期 into the first array entry with the same 单位编号, deletes all of them, then calls
    ''' Khdj_Save. After the delete, every update in Khdj_Save matches nothing, so each entry is
    ''' inserted with the copied Sl rather than a sum. Customers absent from the array lose their
    ''' row.
    ''' </summary>
    Function Khdj_Chg(ByVal Sou_Cpbh As String, ByVal NewAdd_Pfjg() As _Jyjg) As Boolean
        Dim sjdr As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select 单位编号,数量,日期 from [记忆价格] where [产品编号]='" & Sql_Text(Sou_Cpbh) & "' and [单位类型]='客户' "
            CNmain.RunSql(SqlStr.ToString, sjdr)
            ' The stored values must be read before the delete at 112, since that delete removes
            ' the only copy of them.
            Do While sjdr.Read = True
                For I = 0 To NewAdd_Pfjg.GetUpperBound(0)
                    ' An entry whose 单位编号 has no stored row keeps whatever Sl and Rq_Str the
                    ' caller put in it.
                    If NewAdd_Pfjg(I).Dwlx_Dwbh = sjdr("单位编号") Then
                        NewAdd_Pfjg(I).Sl = OC_DbFiledVal_Ret_DecimalVal(sjdr("数量"))
                        NewAdd_Pfjg(I).Rq_Str = OC_DbFiledVal_Ret_StrVal(sjdr("日期"))
                        Exit For
                    End If
                Next
            Loop
            SqlStr = "delete * from [记忆价格] where [产品编号]='" & Sql_Text(Sou_Cpbh) & "' and [单位类型]='客户' "
            CNmain.RunSql(SqlStr.ToString)

            ' Khdj_Save already shows its own message on failure, so this only passes False
            ' upward.
            If Khdj_Save(NewAdd_Pfjg, "商品档案") = False Then Return False

            Return True
        Catch ex As Exception
            MsgBox("更新客户价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(sjdr) Then sjdr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Supplier counterpart of Khdj_Save, using rows with 单位类型='供应商'. Save_Type does not change the
    ''' SQL here, so 备注 is written only when a row is inserted.
    ''' </summary>
    Function Gysdj_Save(ByVal NewAdd_jhjg() As _Jyjg, ByVal Save_Type As String) As Boolean
        Try
            Try
                Dim mysl As Int32
                If NewAdd_jhjg Is Nothing Then Return True
                For i = 0 To NewAdd_jhjg.GetUpperBound(0)
                    If NewAdd_jhjg(i).Cpbh = "" Then Continue For

                    SqlStr = "update [记忆价格] set 数量=数量 + " & NewAdd_jhjg(i).Sl & ",[日期]='" & NewAdd_jhjg(i).Rq_Str & "'"
                    If NewAdd_jhjg(i).Dj <> 0 Then SqlStr &= ",[单价]=" & NewAdd_jhjg(i).Dj & ""
                    If NewAdd_jhjg(i).SuiLi >= 0 Then SqlStr &= ",[税率]=" & NewAdd_jhjg(i).SuiLi & ""
                    SqlStr &= " where [产品编号]='" & NewAdd_jhjg(i).Cpbh & "' and [单位类型]='供应商'  and [单位编号]='" & NewAdd_jhjg(i).Dwlx_Dwbh & "'"
                    ' mysl below 1 means no supplier row matched, so the insert at 140 creates one
                    ' with Dj, SuiLi and Sl exactly as given, including a zero Dj or a negative
                    ' SuiLi.
                    CNmain.RunSql(SqlStr.ToString, mysl)
                    If mysl < 1 Then
                        SqlStr = "insert into [记忆价格] (产品编号,单位类型,单位编号,单价,税率,数量,日期,备注)  values ('" & NewAdd_jhjg(i).Cpbh & "','供应商','" & NewAdd_jhjg(i).Dwlx_Dwbh & "'," & NewAdd_jhjg(i).Dj & "," & NewAdd_jhjg(i).SuiLi & "," & NewAdd_jhjg(i).Sl & ",'" & NewAdd_jhjg(i).Rq_Str & "','" & Sql_Text(NewAdd_jhjg(i).Bz) & "')"
                        CNmain.RunSql(SqlStr.ToString)
                    End If
                Next

                Return True

            Catch ex As Exception
                MsgBox("更新供应商价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Supplier counterpart of Khdj_Chg_SL: it only adds Sl to existing 供应商 rows, and missing rows
    ''' stay missing.
    ''' </summary>
    Function Gysdj_Chg_SL(ByVal NewAdd_Jhjg() As _Jyjg) As Boolean
        Dim Cmd_Gysdj As New OleDbCommand
        Try
            Try
                For i = 0 To NewAdd_Jhjg.GetUpperBound(0)
                    SqlStr = "update [记忆价格] set 数量=数量 + " & NewAdd_Jhjg(i).Sl & " where [产品编号]='" & NewAdd_Jhjg(i).Cpbh & "' and [单位类型]='供应商' and [单位编号]='" & NewAdd_Jhjg(i).Dwlx_Dwbh & "'"
                    CNmain.RunSql(SqlStr.ToString)
                Next
                Return True
            Catch ex As Exception
                MsgBox("更新供应商价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try

        Finally

        End Try


    End Function
    ''' <summary>
    ''' Supplier counterpart of Khdj_Chg. It keeps stored 数量 and 日期 for suppliers still in
    ''' NewAdd_jhjg, deletes the product's 供应商 rows, and reinserts them through Gysdj_Save.
    ''' </summary>
    Function Gysdj_Chg(ByVal Sou_Cpbh As String, ByVal NewAdd_jhjg() As _Jyjg) As Boolean
        Dim sjdr As System.Data.OleDb.OleDbDataReader = Nothing
        Try

            SqlStr = "select 单位编号,数量,日期 from [记忆价格] where [产品编号]='" & Sql_Text(Sou_Cpbh) & "' and 单位类型='供应商'"
            CNmain.RunSql(SqlStr.ToString, sjdr)
            Do While sjdr.Read = True
                For I = 0 To NewAdd_jhjg.GetUpperBound(0)
                    ' Only the first array entry with a matching 单位编号 takes the stored values;
                    ' later duplicates keep their own.
                    If NewAdd_jhjg(I).Dwlx_Dwbh = sjdr("单位编号") Then
                        NewAdd_jhjg(I).Sl = OC_DbFiledVal_Ret_DecimalVal(sjdr("数量"))
                        NewAdd_jhjg(I).Rq_Str = OC_DbFiledVal_Ret_StrVal(sjdr("日期"))
                        Exit For
                    End If
                Next
            Loop
            SqlStr = "delete * from [记忆价格] where [产品编号]='" & Sql_Text(Sou_Cpbh) & "' and 单位类型='供应商'"
            CNmain.RunSql(SqlStr.ToString)

            If Gysdj_Save(NewAdd_jhjg, "商品档案") = False Then Return False
            Return True
        Catch ex As Exception
            MsgBox("更新供应商价格表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(sjdr) Then sjdr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a set of stock changes may go ahead, based on LOA_Int_xskcbztx. With 0 there
    ''' is no check. With 1 or 3, stock is read in warehouse CK; with 2 or 4, it is read with an
    ''' empty warehouse argument. With 1 or 2 the user may accept negative stock; with 3 or 4 the
    ''' change is refused. Quantities are summed per product first, and only net decreases are
    ''' tested.
    ''' </summary>
    Public Function SPKC_Check_FKC(ByVal SouCpbh() As String, ByVal SouSL() As Decimal, ByVal CK As String, ByVal Kcsl_Dec_FLag As Boolean) As Boolean

        Dim Check_CPBH() As String
        Dim Check_SL() As Decimal

        If LOA_Int_xskcbztx = 0 Then Return True
        If SouCpbh Is Nothing Then Return True

        ' SouSL needs at least as many entries as SouCpbh. The copy keeps the negation at 225 from
        ' altering the caller's arrays, which are passed by reference value.
        ReDim Check_CPBH(SouCpbh.GetUpperBound(0))
        ReDim Check_SL(SouSL.GetUpperBound(0))
        For i = 0 To SouCpbh.GetUpperBound(0)
            Check_CPBH(i) = SouCpbh(i)
            Check_SL(i) = SouSL(i)
        Next
        Dim Sou_CPBH(0) As String
        Dim Sou_CPBH_SL(0) As Decimal
        Dim Sl_Row As Int32 = -1
        '检查有没有重复的产品编号
        Dim Is_CFFlag As Boolean = False

        ' When the flag is set, the given quantities are outflows, so they are negated to become
        ' decreases.
        If Kcsl_Dec_FLag = True Then
            For i = 0 To Check_CPBH.GetUpperBound(0)
                Check_SL(i) = (Check_SL(i) * -1)
            Next
        End If

        ' Merges duplicate codes. Example: codes A, B, A with quantities 2, 1, 3 and the flag set
        ' become A −5 and B −1.
        For i = 0 To Check_CPBH.GetUpperBound(0)
            Is_CFFlag = False
            ' While Sl_Row is −1 the inner loop is skipped, so the empty slot created at 217 is
            ' never compared before it is filled.
            For j = 0 To Sl_Row
                If Sou_CPBH(j) = Check_CPBH(i) Then
                    Sou_CPBH_SL(j) += Check_SL(i)
                    Is_CFFlag = True
                End If
            Next
            If Is_CFFlag = False Then
                Sl_Row += 1

                ReDim Preserve Sou_CPBH(Sl_Row)
                ReDim Preserve Sou_CPBH_SL(Sl_Row)

                Sou_CPBH(Sl_Row) = Check_CPBH(i)
                Sou_CPBH_SL(Sl_Row) = Check_SL(i)
            End If
        Next
        Check_CPBH = Sou_CPBH
        Check_SL = Sou_CPBH_SL

        For i = 0 To Check_CPBH.GetUpperBound(0)
            Dim SP_Kcsl As Decimal
            ' A net zero or increase cannot make stock negative, so it is not looked up.
            If Check_SL(i) >= 0 Then Continue For
            If LOA_Int_xskcbztx = 1 Or LOA_Int_xskcbztx = 3 Then SP_Kcsl = Get_SP_KCSL(Check_CPBH(i), CK, 2)
            If LOA_Int_xskcbztx = 2 Or LOA_Int_xskcbztx = 4 Then SP_Kcsl = Get_SP_KCSL(Check_CPBH(i), "", 2)

            ' Example: a net −5 against stock 3 gives −2, so this product triggers the prompt or
            ' the refusal.
            If (Check_SL(i) + SP_Kcsl) < 0 Then
                If LOA_Int_xskcbztx = 1 Or LOA_Int_xskcbztx = 2 Then
                    ' The first refused product ends the check, and codes after it are not
                    ' examined.
                    If MsgBox(Check_CPBH(i) & " 的库存数不够，继续将使库存出现负值?", MsgBoxStyle.YesNo, "库存不足") = vbNo Then
                        Return False
                    End If
                Else
                    MsgBox(Check_CPBH(i) & " 的库存不足！", MsgBoxStyle.OkOnly)
                    Return False
                End If

            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Deletes each listed product after a permission check. A product is refused while any 仓库 row
    ''' still holds a non-zero quantity. Otherwise its rows in every listed table are deleted by
    ''' 产品编号, and 产品组装表 rows naming it as 组装产品编号 are deleted too. No transaction wraps the loop, so
    ''' products deleted before a refused or failing one stay deleted.
    ''' </summary>
    Public Function SP_Del(ByVal Spbh() As String) As Boolean
        Dim sjdr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim myNbk() As String
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("删除商品", True, "") = False Then Return False
        ' An empty array has upper bound −1, which is caught here before the loop.
        If Spbh.GetUpperBound(0) = -1 Then
            MsgBox("请先选择一个商品！", MsgBoxStyle.Information)
            Return False
        End If
        Try
            For i = 0 To Spbh.GetUpperBound(0)
                ' Closes the previous product's reader before RunSql fills sjdr again.
                If Not IsNothing(sjdr) Then sjdr.Close()
                SqlStr = "select [数量] from [仓库] where [产品编号]='" & Sql_Text(Spbh(i)) & "' and [数量]<>0"
                CNmain.RunSql(SqlStr.ToString, sjdr)
                If sjdr.HasRows = True Then
                    MsgBox("产品:" & Spbh(i) & " 在仓库里还有库存，不能删除！" & vbCrLf & vbCrLf & "注:如果只是不想显示出来，可以双击此商品，并将【停用商品】打上勾" & vbCrLf & "或是先将产品的库存置0")
                    Return False
                End If
                ' Slot 0 stays unused, and N ends as the count of table names, which bounds the
                ' delete loop at 304.
                ReDim myNbk(100)
                N = 0
                N += 1 : myNbk(N) = "仓库"
                N += 1 : myNbk(N) = "产品信息"
                N += 1 : myNbk(N) = "记忆价格"
                N += 1 : myNbk(N) = "产品图片"
                N += 1 : myNbk(N) = "单据"
                N += 1 : myNbk(N) = "产品组装表"
                N += 1 : myNbk(N) = "产品文档路径表"
                N += 1 : myNbk(N) = "产品生产工序流程表"
                N += 1 : myNbk(N) = "产品批次表"
                N += 1 : myNbk(N) = "产品工序单价"
                N += 1 : myNbk(N) = "序列号清单"
                N += 1 : myNbk(N) = "序列号动态"
                N += 1 : myNbk(N) = "产品清单表" '子表从N=1开始

                For K = 1 To N
                    SqlStr = "delete * from  [" & myNbk(K) & "]  where [产品编号]='" & Sql_Text(Spbh(i)) & "'"
                    CNmain.RunSql(SqlStr.ToString)
                Next

                ' Besides its own rows, this removes assemblies whose built product is this one.
                SqlStr = "delete * from  [产品组装表]  where [组装产品编号]='" & Sql_Text(Spbh(i)) & "'"
                CNmain.RunSql(SqlStr.ToString)

            Next
            Return True
        Catch ex As Exception
            MsgBox("删除商品出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(sjdr) Then sjdr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reports whether 产品信息 has a row with this code. A query error also returns False after its
    ''' message, so a caller cannot tell a failure from an absent code.
    ''' </summary>
    Public Function is_Exist_Spbh(ByVal Cpbh As String) As Boolean
        Dim myDr As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select 产品编号 from [产品信息] where [产品编号]='" & Sql_Text(Cpbh) & "'"
            CNmain.RunSql(SqlStr.ToString, myDr)
            ' Only the presence of a row matters, so the reader is never advanced.
            If myDr.HasRows = False Then Return False
            Return True
        Catch ex As Exception
            MsgBox("检测产品编号是否存在:操作失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return False
        Finally
            If Not IsNothing(myDr) Then myDr.Close()
        End Try
    End Function
End Class
