' Reads and writes single fields of business documents, found by document number together with
' business type. The type chooses the table: 其它收入 and 费用支出 live in 收入费用, and every other type
' lives in the header table 业务单据, with line items in 业务单据明细. Each method builds SQL text with
' single quotes doubled in the values and runs it through CNmain.RunSql. Readers take the first
' matching row and close their reader in Finally. Failures are shown in a MessageBox and returned
' as False, "" or 0 rather than thrown, and the remark and invoice writers also log to the
' operation history through Dj_Operation_History_Add.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports lanrinia.MyProg

Namespace MyDJ
    Partial Module Mdl_金额_收款单_付款单

        ''' <summary>
        ''' 更新单据状态 StateFlag 为True 或 False
        ''' </summary>
        ''' <param name="djbh">单据编号</param>
        ''' <param name="StateName">状态名字</param>
        ''' <param name="StateFlag">状态值</param>
        Public Function Ywdj_Set_State(ByVal djbh As String, ByVal DJ_TYPE As String, ByVal StateName As String, ByVal StateFlag As Boolean) As Boolean
            ' A null document number returns False before any SQL runs, so nothing is updated.
            If djbh Is Nothing Then
                Return False
            End If

            Dim TabName As String

            Try

                ' StateName is used as a column name and StateFlag is joined as a Boolean, so the
                ' SQL text gets the word True or False, for example "set 已审核 = True".
                Select Case DJ_TYPE
                    Case "其它收入", "费用支出"
                        CNmain.RunSql("update 收入费用 set " & StateName & " = " & StateFlag & " where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                    Case Else
                        CNmain.RunSql("update 业务单据 set " & StateName & " = " & StateFlag & " where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")

                        ' A 作废 flag is written only on the header, while other flags are copied
                        ' onto every line item of the same document and type, so the lines follow
                        ' the header's state.
                        If StateName <> "作废" Then
                            CNmain.RunSql("update 业务单据明细 set " & StateName & " = " & StateFlag & " where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                        End If

                End Select
                ' Only 已审核 and 作废 also record who changed the state and when; any other StateName
                ' updates just the flag column.
                Select Case StateName

                    Case "已审核"
                        TabName = ""
                        Select Case DJ_TYPE
                            Case "其它收入", "费用支出"
                                TabName = "收入费用"
                            Case Else
                                TabName = "业务单据"
                        End Select

                        ' Setting the flag stamps the current user from OC_Curr_Gh and the current
                        ' time formatted with OC_format_DateTime, and clearing it blanks both
                        ' fields to empty strings.
                        If StateFlag = True Then
                            CNmain.RunSql("update [" & TabName & "] set 审核人 = '" & Replace(OC_Curr_Gh, "'", "''") & "',审核日期='" & Now.ToString(OC_format_DateTime) & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                        Else
                            CNmain.RunSql("update [" & TabName & "] set 审核人 = '',审核日期=''  where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                        End If


                    Case "作废"
                        TabName = ""
                        Select Case DJ_TYPE
                            Case "其它收入", "费用支出"
                                TabName = "收入费用"
                            Case Else
                                TabName = "业务单据"
                        End Select
                        If StateFlag = True Then
                            CNmain.RunSql("update [" & TabName & "] set 作废人 = '" & Replace(OC_Curr_Gh, "'", "''") & "',作废日期='" & Now.ToString(OC_format_DateTime) & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                        Else
                            CNmain.RunSql("update [" & TabName & "] set 作废人 = '',作废日期=''  where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'")
                        End If

                End Select

                ' Each statement runs on its own, so if a later update throws, the earlier ones
                ' stay applied even though False is returned.
                Return True
            Catch ex As Exception
                MessageBox.Show("更新【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & "的状态【" & StateName & "】 出错！" & vbCrLf & vbCrLf & ex.Message)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' 读取Flag的值
        ''' </summary>
        Public Function Ywdj_Read_State(ByVal djbh As String, ByVal DJ_TYPE As String, ByVal StateName As String) As Boolean
            If djbh Is Nothing Then
                Return False
            End If

            Dim DbComm As OleDbDataReader = Nothing

            Try

                ' SqlStr is not declared in this method, so this assignment overwrites a variable
                ' that other methods here also assign.
                Select Case DJ_TYPE
                    Case "其它收入", "费用支出"
                        SqlStr = "select " & StateName & " from  [收入费用]  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"
                    Case Else

                        SqlStr = "select " & StateName & " from  [业务单据]  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"

                End Select

                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If

                ' RunSql fills DbComm with a reader over the result, and the lines below rely on
                ' it not being Nothing.
                CNmain.RunSql(SqlStr.ToString, DbComm)

                ' A document that is not found reads as False, the same as an unset flag.
                If Not DbComm.HasRows Then
                    Return False
                End If


                DbComm.Read()
                ' CBool throws on a DBNull field, and the Catch then reports the error and returns
                ' False.
                Return CBool(DbComm.Item(StateName.ToString))

            Catch ex As Exception
                MessageBox.Show("读取【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & "的" & StateName & " 出错！" & vbCrLf & vbCrLf & ex.Message)
                Return False
            Finally
                ' The reader is closed on every path, including the early Return False calls
                ' above.
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try

        End Function

        ''' <summary>
        ''' 读取Flag的值
        ''' </summary>
        Public Function Ywdj_Read_DK_flag_and_FP(ByVal djbh As String,
                                                 ByVal DJ_TYPE As String,
                                                 ByRef DK_flag As Boolean,
                                                 ByRef DK_yjrq As String,
                                                 ByRef KDFH_flag As Boolean,
                                                 ByRef skzq As String,
                                                 ByRef KP_flag As Boolean,
                                                 ByRef fplx As String) As Boolean
            ' A null number returns False and leaves all six ByRef outputs unchanged.
            If djbh Is Nothing Then
                Return False
            End If

            Dim DbComm As OleDbDataReader = Nothing

            Try

                ' This query only looks in 业务单据, so 其它收入 and 费用支出 documents are never found and
                ' the method returns False.
                SqlStr = "select 到款,是否款到发货,收款账期,是否开票,发票类型,预计到款日期 from  [业务单据]  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"

                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If

                CNmain.RunSql(SqlStr.ToString, DbComm)

                ' When no row matches, the ByRef outputs keep whatever values the caller passed
                ' in.
                If Not DbComm.HasRows Then
                    Return False
                End If

                DbComm.Read()
                ' Fields are read by column name, so their order in the SELECT list does not
                ' matter; the helper functions turn each field into a Boolean or String.
                DK_flag = OC_DbFiledVal_Ret_BooleanVal(DbComm.Item("到款"))
                DK_yjrq = OC_DbFiledVal_Ret_StrVal(DbComm.Item("预计到款日期"))
                KDFH_flag = OC_DbFiledVal_Ret_BooleanVal(DbComm.Item("是否款到发货"))
                skzq = OC_DbFiledVal_Ret_StrVal(DbComm.Item("收款账期"))
                KP_flag = OC_DbFiledVal_Ret_BooleanVal(DbComm.Item("是否开票"))
                fplx = OC_DbFiledVal_Ret_StrVal(DbComm.Item("发票类型"))


                Return True

            Catch ex As Exception
                MessageBox.Show("读取【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & "的到款状态,开票信息出错！" & vbCrLf & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try

        End Function


        ''' <summary>
        ''' Reads the logistics company and waybill number of a 业务单据 document into the two ByRef
        ''' strings, returning True only when a row is found.
        ''' </summary>
        Public Function Ywdj_Read_WL(ByVal djbh As String,
                                     ByVal DJ_TYPE As String,
                                     ByRef WL_gs As String,
                                     ByRef WL_ydhm As String) As Boolean
            If djbh Is Nothing Then
                Return False
            End If

            Dim DbComm As OleDbDataReader = Nothing

            Try

                SqlStr = "select 物流公司,运单号码 from  [业务单据]  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"

                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If

                CNmain.RunSql(SqlStr.ToString, DbComm)

                If Not DbComm.HasRows Then
                    Return False
                End If

                DbComm.Read()
                WL_gs = OC_DbFiledVal_Ret_StrVal(DbComm.Item("物流公司"))
                WL_ydhm = OC_DbFiledVal_Ret_StrVal(DbComm.Item("运单号码"))

                Return True

            Catch ex As Exception
                MessageBox.Show("读取【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & "的物流信息出错！" & vbCrLf & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try

        End Function

        ''' <summary>
        ''' Writes the same invoice number, type and date onto several line items, where cpbh(i) and
        ''' id(i) together identify one line.
        ''' </summary>
        Public Function Ywdj_Set_Dj_cp_kpxx(ByVal djbh As String,
                                                         ByVal cpbh() As String,
                                                         ByVal id() As Long,
                                                         ByVal Ywlx As String,
                                                         ByVal fp_code As String,
                                                         ByVal fp_lx As String,
                                                         ByVal fp_rq As String) As Boolean
            Try

                If IsNothing(cpbh) Then
                    Return False
                End If

                ' In Visual Basic Nothing = "" is True, so a null document number is rejected here
                ' as well.
                If djbh = "" Then
                    Return False
                End If

                ' Income and expense documents have no line items in 业务单据明细, so they are refused.
                Select Case Ywlx
                    Case "其它收入", "费用支出"
                        Return False
                End Select


                ' The loop bound comes from cpbh only, so id must have at least as many elements.
                ' An empty cpbh has upper bound -1, which skips the loop but still logs history
                ' and returns True.
                For i As Integer = 0 To cpbh.GetUpperBound(0)

                    ' Each line is matched by document, type, product number and id together. A
                    ' line that matches nothing updates zero rows without an error.
                    CNmain.RunSql("update 业务单据明细 set  发票票号='" & Replace(fp_code, "'", "''") & "',发票类型='" & Replace(fp_lx, "'", "''") & "',开票日期='" & Replace(fp_rq, "'", "''") & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "' and 产品编号='" & Replace(cpbh(i), "'", "''") & "' and id=" & id(i))

                Next

                ' One history entry is written for the whole batch, only after every line update
                ' has succeeded.
                Dj_Operation_History_Add(Ywlx, djbh, "修改产品的开票信息", "")

                Return True
            Catch ex As Exception
                MessageBox.Show("修改产品的开票信息失败！" & vbCrLf & ex.Message)
                Return False
            End Try

        End Function
        ''' <summary>
        ''' Reads the receipt number and invoice fields of one line item, chosen by its id, into the
        ''' ByRef strings.
        ''' </summary>
        Public Function Ywdj_Read_Dj_cp_kpxx(ByVal djbh As String,
                                               ByVal id As Long,
                                               ByVal Ywlx As String,
                                               ByRef skdh As String,
                                             ByRef fp_code As String,
                                             ByRef fp_lx As String,
                                             ByRef fp_rq As String) As Boolean

            Dim DbComm As OleDbDataReader = Nothing
            Dim SqlStr As String = ""

            ' The outputs are cleared first, so every False return leaves them as empty strings.
            skdh = ""
            fp_code = ""
            fp_lx = ""
            fp_rq = ""
            Try
                ' Income and expense types have no line items, so False is returned without a
                ' message.
                Select Case Ywlx
                    Case "其它收入", "费用支出"
                        Return False
                End Select

                SqlStr = "select 收款单号,发票票号,发票类型,开票日期 from 业务单据明细 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "' and id=" & id

                ' SqlStr here is a local variable, unlike in the readers above that assign the
                ' outer one.
                CNmain.RunSql(SqlStr, DbComm)
                If Not DbComm.HasRows Then
                    MessageBox.Show("不能读取到单据里产品的开票信息，操作失败！")
                    Return False
                End If

                DbComm.Read()
                skdh = OC_DbFiledVal_Ret_StrVal(DbComm.Item("收款单号"))
                fp_code = OC_DbFiledVal_Ret_StrVal(DbComm.Item("发票票号"))
                fp_lx = OC_DbFiledVal_Ret_StrVal(DbComm.Item("发票类型"))
                fp_rq = OC_DbFiledVal_Ret_StrVal(DbComm.Item("开票日期"))
                Return True

            Catch ex As Exception
                MessageBox.Show("读取单据里产品的开票信息失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try

        End Function


        ''' <summary>
        ''' Returns the remark of a document from the table that matches its type.
        ''' </summary>
        Public Function Ywdj_Read_DjBz(ByVal djbh As String,
                                             ByVal Ywlx As String) As String
            Dim DbComm As OleDbDataReader = Nothing
            Dim SqlStr As String = ""

            Try
                Select Case Ywlx
                    Case "其它收入", "费用支出"
                        SqlStr = "select 单据备注 from 收入费用 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
                    Case Else
                        SqlStr = "select 单据备注 from 业务单据 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
                End Select

                CNmain.RunSql(SqlStr, DbComm)
                ' A missing document shows a message and returns "", which the caller cannot tell
                ' apart from an empty remark or a failed read.
                If Not DbComm.HasRows Then
                    MessageBox.Show("不能读取到单据，操作失败！")
                    Return ""
                End If

                DbComm.Read()

                Return OC_DbFiledVal_Ret_StrVal(DbComm.Item("单据备注"))


            Catch ex As Exception
                MessageBox.Show("读取单据备注失败！" & vbCrLf & ex.Message)
                Return ""
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Returns the total amount of a document from the table that matches its type.
        ''' </summary>
        Public Function Ywdj_Read_Hjje(ByVal djbh As String,
                                           ByVal Ywlx As String) As Decimal
            Dim DbComm As OleDbDataReader = Nothing
            Dim SqlStr As String = ""

            Try
                Select Case Ywlx
                    Case "其它收入", "费用支出"
                        SqlStr = "select 合计金额 from 收入费用 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
                    Case Else
                        SqlStr = "select 合计金额 from 业务单据 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
                End Select

                CNmain.RunSql(SqlStr, DbComm)
                ' A missing document returns 0 without a message, and an error also returns 0
                ' after a message, so 0 does not prove the total is zero.
                If Not DbComm.HasRows Then
                    Return 0
                End If

                DbComm.Read()

                Return OC_DbFiledVal_Ret_DecimalVal(DbComm.Item("合计金额"))


            Catch ex As Exception
                MessageBox.Show("读取单据合计金额失败！" & vbCrLf & ex.Message)
                Return 0
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Replaces a document's remark and keeps the copy in 金额表 in step with it.
        ''' </summary>
        Public Function Ywdj_Set_DjBz(ByVal djbh As String,
                                  ByVal Ywlx As String,
                                  ByVal NewDjBz As String) As Boolean


            Try
                Select Case Ywlx
                    Case "其它收入", "费用支出"
                        CNmain.RunSql("update 收入费用 set 单据备注='" & Replace(NewDjBz, "'", "''") & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'")
                    Case Else
                        CNmain.RunSql("update 业务单据 set 单据备注='" & Replace(NewDjBz, "'", "''") & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'")
                End Select
                ' 金额表 is updated for every type, including income and expense. A document with no
                ' rows there is changed in the header only, with no error.
                CNmain.RunSql("update 金额表 set 单据备注='" & Replace(NewDjBz, "'", "''") & "' where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'")

                ' The history entry is written only after both updates succeed and holds the new
                ' remark text.
                Dj_Operation_History_Add(Ywlx, djbh, "修改备注:", NewDjBz)
                Return True
            Catch ex As Exception
                MessageBox.Show("更改单据备注失败！" & vbCrLf & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns the 单据状态 text of a document, or "" when the number is null, no row matches, or
        ''' the read fails.
        ''' </summary>
        Public Function Ywdj_Read_Djzt(ByVal djbh As String,
                                        ByVal DJ_TYPE As String) As String

            If djbh Is Nothing Then
                Return ""
            End If

            Dim DbComm As OleDbDataReader = Nothing

            Try

                Select Case DJ_TYPE
                    Case "其它收入", "费用支出"
                        SqlStr = "select 单据状态 from 收入费用 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"
                    Case Else
                        SqlStr = "select 单据状态 from 业务单据 where 单据编号 ='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"
                End Select

                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If

                CNmain.RunSql(SqlStr.ToString, DbComm)

                If Not DbComm.HasRows Then
                    Return ""
                End If

                DbComm.Read()
                ' CStr throws on a DBNull status, so an empty field goes through the Catch: a
                ' message is shown and "" is returned.
                Return CStr(DbComm.Item("单据状态"))
            Catch ex As Exception
                MessageBox.Show("读取【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & " 的单据状态出错！" & vbCrLf & vbCrLf & ex.Message)
                Return ""
            Finally
                If Not IsNothing(DbComm) Then
                    DbComm.Close()
                End If
            End Try

        End Function
    End Module

End Namespace
