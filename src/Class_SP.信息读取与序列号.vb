' Product helpers that run SQL through CNmain against an OleDb database. They read supplier names
' from remembered prices and single product fields, work out the next product number, and open the
' product window. They also record stocktake flags, keep serial numbers per document and expand
' products into their flagged sub-components. Each query method doubles single quotes in its
' values, runs SqlStr through CNmain.RunSql to get a reader, and closes that reader in Finally.
' Errors are mostly reported in a message box and turned into an empty or False result. Every
' method overwrites the shared SqlStr before use, so its earlier content never matters.
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx

Partial Public Class Class_SP

    ''' <summary>
    ''' Returns the names of all suppliers with a remembered price for the product, joined by
    ''' commas, e.g. rows A and B give "A,B". An empty product code returns "" without querying.
    ''' </summary>
    Public Function Get_SpJh_ALLGys_Mc_Text(ByVal Cpbh As String) As String
        If Cpbh = "" Then Return ""

        Dim ACC As String = ""
        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select gys.供应商   from 记忆价格 as jhj left join 供应商信息 as gys on jhj.单位编号=gys.供应商编号  where jhj.产品编号='" & Replace(Cpbh, "'", "''") & "' and jhj.单位类型='供应商'"

            CNmain.RunSql(SqlStr.ToString, DR)

            ' Reads until Read returns False, so no rows leaves ACC empty and the result is "".
            Do Until Not DR.Read
                ACC = ACC & OC_DbFiledVal_Ret_StrVal(DR("供应商")) & ","
            Loop

            ' Trim removes the trailing comma added after the last name, and also any comma left
            ' at either end by an empty name.
            Return ACC.Trim(",")
        Catch ex As Exception
            MsgBox("读取商品的供应商名称时出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same query as Get_SpJh_ALLGys_Mc_Text, but each name is followed by its remembered unit
    ''' price in brackets, formatted with LOA_Str_dj_xsd, e.g. "A(p1),B(p2)".
    ''' </summary>
    Public Function Get_SpJh_ALLGys_Mc_Jhj_Text(ByVal Cpbh As String) As String
        If Cpbh = "" Then Return ""

        Dim ACC As String = ""
        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select gys.供应商,jhj.单价   from 记忆价格 as jhj left join 供应商信息 as gys on jhj.单位编号=gys.供应商编号  where jhj.产品编号='" & Replace(Cpbh, "'", "''") & "' and jhj.单位类型='供应商'"

            CNmain.RunSql(SqlStr.ToString, DR)

            Do Until Not DR.Read
                ACC = ACC & OC_DbFiledVal_Ret_StrVal(DR("供应商")) & "(" & OC_DbFiledVal_Ret_DecimalVal(DR("单价")).ToString(LOA_Str_dj_xsd) & "),"
            Loop

            Return ACC.Trim(",")
        Catch ex As Exception
            MsgBox("读取商品的供应商名称时出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Both outputs are set to "" before any check, so on False (empty code, no product or error)
    ''' the caller never sees values from an earlier call.
    ''' </summary>
    Public Function Get_Sp_Fzbh12(ByVal Cpbh As String, ByRef Ret_fzbh1 As String, ByRef Ret_fzbh2 As String) As Boolean
        Ret_fzbh1 = ""
        Ret_fzbh2 = ""
        If Cpbh = "" Then Return False

        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select  辅助编号1,辅助编号2  from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, DR)

            ' Only the first matching row is read; further rows with the same product code are
            ' ignored.
            If Not DR.HasRows Then Return False
            DR.Read()
            Ret_fzbh1 = OC_DbFiledVal_Ret_StrVal(DR("辅助编号1"))
            Ret_fzbh2 = OC_DbFiledVal_Ret_StrVal(DR("辅助编号2"))
            Return True

        Catch ex As Exception
            MsgBox("读取商品信息时出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try

    End Function
    ''' <summary>
    ''' Unlike Get_Sp_Fzbh12, the outputs are reset to Nothing, so after a False result callers get
    ''' Nothing rather than "".
    ''' </summary>
    Public Function Get_Sp_mc_ggxh_dw(ByVal Cpbh As String, ByRef Ret_Cpmc As String, ByRef Ret_ggxh As String, ByRef Ret_dw As String) As Boolean
        Ret_Cpmc = Nothing
        Ret_ggxh = Nothing
        Ret_dw = Nothing
        If Cpbh = "" Then Return False

        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select  产品名称,规格型号,单位  from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, DR)

            If Not DR.HasRows Then Return False
            DR.Read()
            Ret_Cpmc = OC_DbFiledVal_Ret_StrVal(DR("产品名称"))
            Ret_ggxh = OC_DbFiledVal_Ret_StrVal(DR("规格型号"))
            Ret_dw = OC_DbFiledVal_Ret_StrVal(DR("单位"))
            Return True

        Catch ex As Exception
            MsgBox("读取商品信息时出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try

    End Function

    ''' <summary>
    ''' Reads the product's 供应商 column through the generic single-field reader.
    ''' </summary>
    Public Function Get_Sp_Gys(ByVal Cpbh As String) As String
        Return Get_Sp_StrField(Cpbh, "供应商")
    End Function

    ''' <summary>
    ''' FieldName is put into the brackets as is, without escaping, so it must be an existing column
    ''' of 产品信息. An empty code, no matching row or an error all return "", so the result cannot tell
    ''' these cases apart.
    ''' </summary>
    Public Function Get_Sp_StrField(ByVal Cpbh As String, ByVal FieldName As String) As String
        If Cpbh = "" Then Return ""

        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select  [" & FieldName & "]  from [产品信息] where [产品编号]='" & Replace(Cpbh, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, DR)

            If Not DR.HasRows Then Return ""
            DR.Read()
            Return OC_DbFiledVal_Ret_StrVal(DR(FieldName))

        Catch ex As Exception
            MsgBox("读取产品信息 " & FieldName & " 时出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Takes the highest product code, optionally limited to one category, and passes it to
    ''' OC_Bh_Add_1 for the next code. The order comes from the database's descending sort of 产品编号.
    ''' With no products, or when the code cannot be incremented, a message is shown and ""
    ''' returned.
    ''' </summary>
    Public Function Get_SP_New_SPBH(ByVal SPLB As String) As String
        Dim DR As OleDb.OleDbDataReader = Nothing
        Dim maxbian As String = ""
        Dim maxbian_n1 As String = ""
        Try
            SqlStr = "select top 1 产品编号 from [产品信息] "

            If SPLB <> "" Then
                SqlStr = SqlStr & " where 类别='" & Replace(SPLB, "'", "''") & "'"
            End If

            SqlStr = SqlStr & " order by 产品编号 desc"
            CNmain.RunSql(SqlStr.ToString, DR)
            If Not DR.HasRows Then
                If SPLB <> "" Then
                    MessageBox.Show("在类别 " & SPLB & " 里没能找到一个商品，因此不能从上一个商品计算得出新的编号！")
                Else
                    MessageBox.Show("没能找到一个商品，因此不能从上一个商品计算得出新的编号！")
                End If
                Return ""
            End If
            DR.Read()
            ' Trimmed so that trailing spaces stored in the column do not reach OC_Bh_Add_1 or the
            ' comparison below.
            maxbian = OC_DbFiledVal_Ret_StrVal(DR("产品编号")).Trim
            maxbian_n1 = OC_Bh_Add_1(maxbian)

            ' An unchanged value means OC_Bh_Add_1 found nothing to increment, which the message
            ' treats as a code not ending in digits.
            If maxbian = maxbian_n1 Then
                If SPLB <> "" Then
                    MessageBox.Show("在类别 " & SPLB & " 里搜索到的最大编号 " & maxbian & " 的后面不是数字，不能生成新编号！")
                Else
                    MessageBox.Show("搜索到的最大编号 " & maxbian & " 的后面不是数字，不能生成新编号！")
                End If
                Return ""
            End If

            Return maxbian_n1

        Catch ex As Exception
            MsgBox("获取新产品编号出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Opens the product window as a modal dialog for the given code. It opens in 更改 mode when
    ''' OC_Check_Ygqx grants 更改商品, otherwise in 查看 mode. The window is disposed on both the rejected
    ''' and the shown path.
    ''' </summary>
    Public Function OPEN_window_SP_Look(ByVal Cpbh As String) As Boolean
        Try
            Dim WK As New FrmDOC(Cpbh, False)
            Dim st As String = "查看"
            If OC_Check_Ygqx("更改商品", False, "") Then st = "更改"

            ' A False from Set_Window_Work_State means the window refused the mode, so it is never
            ' shown and the method returns False.
            If Not WK.Set_Window_Work_State(st) Then
                WK.Dispose()
                Return False
            End If

            WK.ShowDialog()
            WK.Dispose()

            Return True
        Catch ex As Exception
            MessageBox.Show("打开商品失败！" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the same window with an empty code in 新增 mode; errors are swallowed silently and only
    ''' show as False.
    ''' </summary>
    Public Function OPEN_window_SP_Add() As Boolean
        Try
            Dim WK As New FrmDOC("", False)

            If Not WK.Set_Window_Work_State("新增") Then
                WK.Dispose()
                Return False
            End If

            WK.ShowDialog()
            WK.Dispose()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the product is already listed as counted in the given warehouse. A query
    ''' error also returns False, with no message, so it looks the same as not counted.
    ''' </summary>
    Public Function SP_Pdflag_Check_already_Pdflag(ByVal Cpbh As String, ByVal Ck As String) As Boolean
        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select top 1 产品编号"
            SqlStr = SqlStr & " from [盘点过商品清单] where 产品编号='" & Replace(Cpbh, "'", "''") & "'"
            SqlStr = SqlStr & " and [仓库]='" & Replace(Ck, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, DR)
            If Not DR.HasRows Then Return False
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Adds one counted flag for product and warehouse. No duplicate check is made here;
    ''' SP_Pdflag_Check_already_Pdflag gives that answer.
    ''' </summary>
    Public Function SP_Pdflag_ADD(ByVal Cpbh As String, ByVal Ck As String) As Boolean
        Try
            SqlStr = "insert into [盘点过商品清单] (产品编号,仓库) " & " values (" & "'" & Replace(Cpbh, "'", "''") & "','" & Replace(Ck, "'", "''") & "')"
            CNmain.RunSql(SqlStr.ToString)
            Return True
        Catch ex As Exception
            MessageBox.Show("生成商品的盘点标识失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the serial is already stored for this product on any document other than
    ''' not_find_djbh, so a document's own serials never count against it. An empty serial is
    ''' treated as not existing.
    ''' </summary>
    Public Function Xlh_Check_Exist(ByVal not_find_djbh As String, ByVal spbh As String, ByVal XLH_samp As String) As Boolean
        If XLH_samp = "" Then Return False
        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            CNmain.RunSql("select 序列号 from 序列号清单 where 产品编号='" & Replace(spbh, "'", "''") & "' and 序列号='" & Replace(XLH_samp, "'", "''") & "' and 单据编号 <>'" & Replace(not_find_djbh, "'", "''") & "'", DR)
            If DR.HasRows Then Return True
            Return False
        Catch ex As Exception
            MessageBox.Show("检查产品中的序列号是否存在失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Moves every serial row from document sou_djbh to new_djbh in one update; no rows matching is
    ''' still True.
    ''' </summary>
    Public Function Xlh_Chg_djbh(ByVal sou_djbh As String, ByVal new_djbh As String) As Boolean
        Try
            CNmain.RunSql("update 序列号清单 set 单据编号='" & Replace(new_djbh, "'", "''") & "' where 单据编号='" & Replace(sou_djbh, "'", "''") & "'")
            Return True
        Catch ex As Exception
            MessageBox.Show("序列号更改单据编号失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The delete runs outside the Try, so a failure there reaches the caller instead of a message
    ''' box. After it, a Nothing array simply leaves the product with no serials on this document.
    ''' </summary>
    Public Function Xlh_Sale_save(ByVal spbh As String, ByVal djbh As String, ByVal Xlh() As String) As Boolean
        '先删除该单据的关于该产品的所有销售序列号的记录
        CNmain.RunSql("delete * from 序列号清单 where 单据编号='" & Replace(djbh, "'", "''") & "' and 产品编号='" & Replace(spbh, "'", "''") & "'")
        If IsNothing(Xlh) Then Return True

        '检查该产品的所有新序列号在其他单据中都是不存在的
        '如存在在，则操作失败
        Try
            ' All serials are checked before any insert, so a duplicate stops with no new rows.
            ' The serials deleted above stay deleted in that case.
            For i = 0 To Xlh.GetUpperBound(0)
                If Xlh_Check_Exist(djbh, spbh, Xlh(i)) Then
                    MessageBox.Show("产品:" & spbh & " 的序列号:" & Xlh(i) & " 已存在，操作失败！")
                    Return False
                End If
            Next

            ' Each serial is inserted as its own statement; an error partway leaves the earlier
            ' inserts in place and returns False.
            For i = 0 To Xlh.GetUpperBound(0)
                SqlStr = "insert into [序列号清单] (产品编号,序列号,单据编号) values ('" & Replace(spbh, "'", "''") & "','" & Replace(Xlh(i), "'", "''") & "','" & Replace(djbh, "'", "''") & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("销售业务设置序列号失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' For each product, reads its assembly rows in id order and keeps the components that
    ''' check_cpbh_have_zz_flag accepts. Each kept component's quantity is 组装数量 times the product's
    ''' quantity, e.g. 3 units with 组装数量 2 give 6. sl must have an entry for every index of cpbh.
    ''' </summary>
    Public Function ZZcp_get_bcpANDsl(ByVal cpbh() As String, ByVal sl() As Decimal, ByRef BCP_cpbh() As String, ByRef BCP_sl() As Decimal) As Boolean
        BCP_cpbh = Nothing
        BCP_sl = Nothing
        Dim i_bcp As Integer = -1

        ' A Nothing input is not an error: it returns True with both outputs left Nothing.
        If IsNothing(cpbh) Then Return True

        Dim dr As OleDb.OleDbDataReader = Nothing
        Try
            For i = 0 To cpbh.GetUpperBound(0)
                SqlStr = "select 组装产品编号,组装数量  from [产品组装表] where 产品编号='" & Replace(cpbh(i), "'", "''") & "' order by id"
                CNmain.RunSql(SqlStr, dr)
                Do Until Not dr.Read
                    If check_cpbh_have_zz_flag(dr("组装产品编号")) Then
                        i_bcp = i_bcp + 1
                        ' Both arrays grow by one together, so BCP_cpbh(k) and BCP_sl(k) always
                        ' refer to the same component. If nothing qualifies they stay Nothing
                        ' while the result is True.
                        ReDim Preserve BCP_cpbh(i_bcp)
                        ReDim Preserve BCP_sl(i_bcp)
                        BCP_cpbh(i_bcp) = dr("组装产品编号")
                        BCP_sl(i_bcp) = dr("组装数量") * sl(i)
                    End If
                Loop
            Next

            Return True
        Catch ex As Exception
            ' On error both outputs are reset to Nothing, so callers never get a half-filled list.
            MessageBox.Show("从传入cpbh() ,sl() ,得出这些产品的下一级半成品BCP_cpbh及按sl*组装率的BCP_sl 失败!" & vbCrLf & ex.Message)
            BCP_cpbh = Nothing
            BCP_sl = Nothing
            Return False
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try

    End Function
End Class
