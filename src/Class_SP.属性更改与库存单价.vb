' Reads and updates product master data and stock figures in an OleDb database through the shared
' SqlStr text and the CNmain connection helper. Each method builds its SQL by string
' concatenation, doubling single quotes in text values, then runs it and reads at most one row
' from the reader it gets back. Errors are never rethrown: each method shows a critical message
' box and returns False or zero, so a caller cannot tell a failed lookup from a real zero or a
' missing row. SP_Chg_CBJ_From_cgrkd recomputes a weighted-average cost from current stock and may
' chain to SP_Chg_ZHJHJ, and the stock getters depend on Get_Sp_Dj for the demand figure.
Imports System.Data.OleDb
Imports lanrinia.MyProg

Partial Public Class Class_SP
#Region "check_sp_kcsl"
    ''' <summary>
    ''' Returns True when at least one stock-movement row for this product has the business type
    ''' 外加工入库单. Only the presence of rows is checked, not their count or contents.
    ''' </summary>
    Public Function check_Spbh_already_wjgrk(ByVal Cpbh As String) As Boolean

        Dim DbReader As OleDbDataReader = Nothing

        Try

            SqlStr = "select 产品编号 from [库存动态表] where [产品编号]='" & Replace(Cpbh, "'", "''") & "' and 业务类型='外加工入库单'"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            Return DbReader.HasRows
        Catch ex As Exception
            MsgBox("检查产品编号是否有发生过外加工入库的业务:操作失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then
                DbReader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' True when any product already carries exactly this name; the match is on the whole name, not
    ''' a part of it.
    ''' </summary>
    Public Function is_Exist_Cpmc(ByVal Cpmc As String) As Boolean

        Dim DbReader As OleDbDataReader = Nothing

        Try
            SqlStr = "select 产品编号 from [产品信息] where [产品名称]='" & Replace(Cpmc, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not (DbReader.HasRows) Then Return False

            Return True
        Catch ex As Exception
            MsgBox("检测产品名称是否存在:操作失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' The same value is tested against both auxiliary code columns, so a code used as 辅助编号1 on one
    ''' product and 辅助编号2 on another still counts as taken.
    ''' </summary>
    Public Function is_Exist_Fzbh(ByVal Fzbh As String) As Boolean
        '**************************
        '**判断辅助编号的产品编号是否重复
        '**************************
        Dim DbReader As OleDbDataReader = Nothing

        Try
            SqlStr = "select 产品编号 from [产品信息] where [辅助编号1]='" & Replace(Fzbh, "'", "''") & "' or [辅助编号2]='" & Replace(Fzbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not (DbReader.HasRows) Then Return False

            Return True
        Catch ex As Exception
            MsgBox("检测辅助编号是否存在:操作失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try
    End Function

#End Region


#Region "sp_pd"

#Region "change_sp"
    ''' <summary>
    ''' Recomputes the stored cost price after a purchase receipt as a weighted average of the old
    ''' stock and the incoming quantity. New_SL is a String that is converted implicitly whenever it
    ''' meets a Decimal. Example: stock 10 at 5 plus 10 received at 7 gives (10*5+10*7)/(10+10) = 6.
    ''' </summary>
    Public Function SP_Chg_CBJ_From_cgrkd(ByVal Cpbh As String, ByVal New_SL As String, ByVal New_dj As Decimal, ByVal Chg_Zhjhj_Flag As Boolean) As Boolean
        ' An empty product code fails before any query runs.
        If Cpbh = "" Then Return False


        Dim DbReader As OleDbDataReader = Nothing

        Dim Old_dj, Kcsl, NewSl As Decimal

        Try

            SqlStr = "select [数量],[成本单价] from [产品信息]  where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString(), DbReader)

            ' An unknown product returns False and writes nothing.
            If Not DbReader.HasRows Then Return False
            DbReader.Read()
            '更新前产品数量

            Kcsl = OC_DbFiledVal_Ret_DecimalVal(DbReader("数量"))

            '更新前的产品成本单价
            Old_dj = OC_DbFiledVal_Ret_DecimalVal(DbReader("成本单价"))
            '原成本单价与now成本单价一样,则跳出
            If Old_dj = New_dj Then Return True
            '原库存数量为负数返回现价
            If Kcsl < 0 Then

                ' With negative stock no average is taken. A positive incoming price replaces the
                ' cost outright, for example stock -3 and price 8 gives 8. Otherwise the old cost
                ' is kept.
                If New_dj > 0 Then
                    NewSl = New_dj
                Else
                    NewSl = Old_dj
                End If

            Else

                ' A negative incoming quantity keeps the old cost. The zero-sum test also prevents
                ' division by zero, for example stock -5 receiving 5, although negative stock was
                ' already routed above.
                If New_SL < 0 OrElse Kcsl + New_SL = 0 Then
                    NewSl = Old_dj
                Else

                    '             总成本	=原数量*单价+进货数量*进货价
                    '平均后单价 = ——————————————
                    '                              原数量+进货数量
                    NewSl = (Kcsl * Old_dj + New_SL * New_dj) / (Kcsl + New_SL)
                End If
            End If
            '新单价与原成本一样 跳出
            If NewSl = Old_dj Then Return True

            ' Both early returns above skip this update and also skip the last-purchase-price
            ' update, even when Chg_Zhjhj_Flag is set.
            SqlStr = "update [产品信息] set  [成本单价] = " & NewSl & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString())


            '是否更改最后进货价
            If Chg_Zhjhj_Flag Then
                ' The cost has already been written by this point, so a False result here leaves
                ' the new cost stored while the last purchase price stays unchanged.
                If Not SP_Chg_ZHJHJ(Cpbh, New_dj) Then Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("产品成本价变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then
                DbReader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Overwrites the cost price directly, with no averaging. It returns True once the statement
    ''' runs, whether or not any row matched.
    ''' </summary>
    Public Function SP_Chg_CBJ(ByVal Cpbh As String, ByVal New_cbdj As Decimal) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [成本单价] = " & New_cbdj & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品成本单价变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The Boolean is concatenated as the text True or False into the statement.
    ''' </summary>
    Public Function SP_Chg_Wjg_Flag(ByVal Cpbh As String, ByVal Wjg_Flag As Boolean) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [外加工产品] = " & Wjg_Flag & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品外加工状态变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds Wjgs to the stored outsourced quantity instead of replacing it. A negative value lowers
    ''' it.
    ''' </summary>
    Public Function SP_Chg_Wjgs(ByVal Cpbh As String, ByVal Wjgs As Decimal) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [外加工数] = [外加工数] " & " + " & Wjgs & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品外加工数变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the supplier name. The code does not check that any row matched.
    ''' </summary>
    Public Function SP_Chg_Gys(ByVal Cpbh As String, ByVal Newgysmc As String) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [供应商] = '" & Replace(Newgysmc, "'", "''") & "' where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品供应商变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the shelf number. The code does not check that any row matched.
    ''' </summary>
    Public Function SP_Chg_Hjh(ByVal Cpbh As String, ByVal NewHjh As String) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [货架号] = '" & Replace(NewHjh, "'", "''") & "' where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品货架号变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets the last purchase price. SP_Chg_CBJ_From_cgrkd also calls it when asked to.
    ''' </summary>
    Public Function SP_Chg_ZHJHJ(ByVal Cpbh As String, ByVal New_dj As Decimal) As Boolean
        If Cpbh = "" Then Return False

        Try

            SqlStr = "update [产品信息] set  [最后进货价] = " & New_dj & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品最后进货价变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A single statement sets both the last purchase time and the last purchase price, so the two
    ''' cannot be written apart. The date is passed through as quoted text.
    ''' </summary>
    Public Function SP_Chg_ZhjhSjAndDj(ByVal Cpbh As String, ByVal jhrq As String, ByVal Jhjg As Decimal) As Boolean
        If Cpbh = "" Then Return False

        Try

            '同时更新最后进货日期和最后进货价
            SqlStr = "update [产品信息] set  "
            SqlStr = SqlStr & "[最后进货时间] = '" & Replace(jhrq, "'", "''") & "'"
            SqlStr = SqlStr & ",[最后进货价] = " & Jhjg
            SqlStr = SqlStr & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("产品最后进货日期变更有误！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
#End Region

#Region "get_sp_pro"

    ''' <summary>
    ''' Val_Type selects the result from the summed stock (hjsl), the summed loss (hjbsl) and the
    ''' product's demand figure. Example: stock 100, loss 5 and demand 30 give 100, 70, 105, 5 and
    ''' 30 for types 0 to 4. Any other value returns the stock, 100.
    ''' </summary>
    Public Function Get_SP_KCSL(ByVal Cpbh As String, ByVal Ck As String, ByVal Val_Type As Integer) As Decimal
        Dim DbReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Val As Integer
        Try
            Dim zt As Decimal = 0
            ' The demand is read through Get_Sp_Dj before this method builds its own query.
            ' Get_Sp_Dj also writes SqlStr, and this order keeps it from overwriting the query
            ' below.
            zt = Get_Sp_Dj(Cpbh, "需求数")

            '期末
            '期末=库存数量+报损数量
            '期末=期初+入库-出库
            '**************************************
            Dim rksl, Newkcsl As Decimal
            rksl = 0
            Newkcsl = 0
            ' An aggregate without GROUP BY returns one row even when nothing matches. In that
            ' case the sums are DBNull, fail IsNumeric and fall back to 0.
            SqlStr = "select sum(数量) as [hjsl],sum(报损数) as [hjbsl] from [仓库] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            ' An empty warehouse name, 所有 or 所有仓库 means no warehouse filter, so the sums cover
            ' every warehouse.
            If Not (Ck = "" Or Ck = "所有" Or Ck = "所有仓库") Then SqlStr = SqlStr & " and [仓库]='" & Replace(Ck, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not (DbReader.HasRows) Then
                Newkcsl = 0
                rksl = 0
            Else
                DbReader.Read()
                If IsNumeric(DbReader("hjsl")) Then
                    Newkcsl = CDec(DbReader("hjsl"))
                Else
                    Newkcsl = 0
                End If
                If IsNumeric(DbReader("hjbsl")) Then
                    rksl = CDec(DbReader("hjbsl"))
                Else
                    rksl = 0
                End If
            End If
            Select Case Val_Type
                Case 0
                    Get_SP_KCSL = Newkcsl
                Case 1
                    Get_SP_KCSL = Newkcsl - zt
                Case 2
                    Get_SP_KCSL = Newkcsl + rksl '账期初量
                Case 3
                    Get_SP_KCSL = rksl '只显示报损数
                Case 4
                    Get_SP_KCSL = zt
                Case Else
                    Get_SP_KCSL = Newkcsl
            End Select

        Catch ex As Exception
            MsgBox("读取库存数量失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return Decimal.Zero
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Works like Get_SP_KCSL but accepts a comma-separated list of warehouses. The demand figure
    ''' is fetched only for types 1 and 4, which need it.
    ''' </summary>
    Public Function Get_SP_KCSL_MultCkNmae(ByVal Cpbh As String, ByVal MultCk As String, ByVal Val_Type As Integer) As Decimal
        Dim DbReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Val As Integer
        Try

            '期末
            '期末=库存数量+报损数量
            '期末=期初+入库-出库
            '**************************************
            Dim rksl, Newkcsl As Decimal
            rksl = 0
            Newkcsl = 0
            SqlStr = "select sum(数量) as [hjsl],sum(报损数) as [hjbsl] from [仓库] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            ' The list is rebuilt by Quote_Ck_List into quoted SQL literals for the IN clause.
            If Not (MultCk = "" Or MultCk = "所有" Or MultCk = "所有仓库") Then SqlStr = SqlStr & " and [仓库] in (" & Quote_Ck_List(MultCk) & ")"

            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not (DbReader.HasRows) Then
                Newkcsl = 0
                rksl = 0
            Else
                DbReader.Read()
                If IsNumeric(DbReader("hjsl")) Then
                    Newkcsl = CDec(DbReader("hjsl"))
                Else
                    Newkcsl = 0
                End If
                If IsNumeric(DbReader("hjbsl")) Then
                    rksl = CDec(DbReader("hjbsl"))
                Else
                    rksl = 0
                End If
            End If
            Select Case Val_Type
                Case 0
                    Get_SP_KCSL_MultCkNmae = Newkcsl

                Case 1
                    Dim zt As Decimal = 0
                    zt = Get_Sp_Dj(Cpbh, "需求数")
                    Get_SP_KCSL_MultCkNmae = Newkcsl - zt

                Case 2
                    Get_SP_KCSL_MultCkNmae = Newkcsl + rksl '账期初量
                Case 3
                    Get_SP_KCSL_MultCkNmae = rksl '只显示报损数
                Case 4
                    Dim zt As Decimal = 0
                    zt = Get_Sp_Dj(Cpbh, "需求数")
                    Get_SP_KCSL_MultCkNmae = zt
                Case Else
                    Get_SP_KCSL_MultCkNmae = Newkcsl
            End Select

        Catch ex As Exception
            MsgBox("读取库存数量失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return Decimal.Zero
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Splits a comma-separated warehouse list and returns each item as an escaped, single-quoted
    ''' SQL literal. Items may be given bare, in which case they are trimmed, or wrapped in single
    ''' quotes, where a doubled quote stands for one quote. Example: A, 'B''s',C becomes
    ''' 'A','B''s','C'.
    ''' </summary>
    Private Shared Function Quote_Ck_List(ByVal MultCk As String) As String
        Dim items As New System.Collections.Generic.List(Of String)
        Dim i As Integer = 0
        Do While i < MultCk.Length
            Do While i < MultCk.Length AndAlso Char.IsWhiteSpace(MultCk(i))
                i += 1
            Loop
            Dim item As New System.Text.StringBuilder()
            ' Inside a quoted item spaces are kept as written. The closing quote ends the item,
            ' and any text after it up to the next comma is skipped.
            If i < MultCk.Length AndAlso MultCk(i) = "'"c Then
                i += 1
                Do While i < MultCk.Length
                    If MultCk(i) = "'"c Then
                        If i + 1 < MultCk.Length AndAlso MultCk(i + 1) = "'"c Then
                            item.Append("'"c)
                            i += 2
                        Else
                            i += 1
                            Exit Do
                        End If
                    Else
                        item.Append(MultCk(i))
                        i += 1
                    End If
                Loop
                Do While i < MultCk.Length AndAlso MultCk(i) <> ","c
                    i += 1
                Loop
            Else
                ' A bare item runs to the next comma or the end of the input. Blank segments, as
                ' in A,,B or a trailing comma followed by spaces, become empty '' items. A plain
                ' trailing comma adds none, because the outer loop then stops.
                Dim j As Integer = MultCk.IndexOf(","c, i)
                If j < 0 Then j = MultCk.Length
                item.Append(MultCk.Substring(i, j - i).Trim())
                i = j
            End If
            ' The item is escaped again because the quotes were removed while parsing.
            items.Add("'" & Replace(item.ToString(), "'", "''") & "'")
            i += 1
        Loop
        Return String.Join(",", items.ToArray())
    End Function
    Public Function Get_Sp_CBDj(ByVal Cpbh As String) As Decimal

        Get_Sp_CBDj = Get_Sp_Dj(Cpbh, "成本单价")

    End Function
    ''' <summary>
    ''' Returns the most recent price, ordered by 日期, recorded for this product, business type and
    ''' unit number. When no such movement exists it falls back to the product's stored 外加工单价.
    ''' </summary>
    Public Function Get_WjgDj(ByVal Gysbh As String, ByVal Cpbh As String, ByVal Ywlx As String) As Decimal
        '获取外加工单价
        Dim DbReader As OleDbDataReader = Nothing
        Try

            SqlStr = "select top 1 单价" & " FROM 库存动态表 WHERE 产品编号='" & Replace(Cpbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "' and 单位编号='" & Replace(Gysbh, "'", "''") & "' order by 日期 desc"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not DbReader.HasRows Then
                Return Get_Sp_Dj(Cpbh, "外加工单价")
            End If
            DbReader.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(DbReader("单价"))

        Catch ex As Exception
            MsgBox("读取" & Ywlx & "出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return Decimal.Zero
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Generic numeric reader for one column of the product record. spdj_type is both the column
    ''' name in the query and the field read back, so it must match a column exactly. A missing
    ''' product returns zero, and so does an error once its message has been shown.
    ''' </summary>
    Public Function Get_Sp_Dj(ByVal Cpbh As String, ByVal spdj_type As String) As Decimal

        '仓库列表

        Dim ckmc(0) As String
        Dim ckns As Integer = 0
        ' An empty code returns zero without querying.
        If Cpbh = "" Then Return Decimal.Zero
        Dim DbReader As OleDbDataReader = Nothing

        Try

            SqlStr = "select [" & spdj_type & "]  from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not DbReader.HasRows Then
                Return Decimal.Zero
            End If
            DbReader.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(DbReader(spdj_type))

        Catch ex As Exception
            MsgBox("读取" & spdj_type & "出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return Decimal.Zero
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Reads the 组装 flag for the product. A missing product or a read error both give False.
    ''' </summary>
    Public Function Get_Sp_ZZ_Flag(ByVal Cpbh As String) As Boolean
        Dim ckns As Integer = 0
        Dim DbReader As OleDbDataReader = Nothing
        Try

            SqlStr = "select 组装  from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"

            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not DbReader.HasRows Then
                Return False
            End If
            DbReader.Read()
            Return OC_DbFiledVal_Ret_BooleanVal(DbReader("组装"))
        Catch ex As Exception
            MsgBox("读取产品 " & Cpbh & " 的组装状态出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns the secondary unit and its conversion factor through ByRef arguments. They are
    ''' assigned only on success, so when False is returned they keep whatever values the caller
    ''' passed in.
    ''' </summary>
    Public Function Get_Sp_Dw2_Dw2HSL(ByVal Cpbh As String, ByRef Dw2 As String, ByRef Dw2HSL As Decimal) As Boolean

        Dim DbReader As OleDbDataReader = Nothing
        Try

            SqlStr = "select [单位2] ,[单位2_换算] from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString(), DbReader)
            If Not DbReader.HasRows Then
                Return False
            End If
            DbReader.Read()
            Dw2 = OC_DbFiledVal_Ret_StrVal(DbReader("单位2"))
            Dw2HSL = OC_DbFiledVal_Ret_DecimalVal(DbReader("单位2_换算"))
            Return True
        Catch ex As Exception
            MsgBox("读取 单位2_换算 出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

    End Function

#End Region

#End Region


End Class
