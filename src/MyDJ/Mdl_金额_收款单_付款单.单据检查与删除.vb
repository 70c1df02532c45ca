' Checks whether business documents exist and deletes them, picking the tables by document type.
' Piece-rate wages and payroll have their own master and detail tables, other income and expense
' share 收入费用, and every other type is stored in 业务单据 and filtered by 业务类型. Each routine builds its
' SQL in the shared SqlStr, runs it through CNmain.RunSql, and doubles the single quotes in every
' value it puts inside a literal. The existence checks close their reader in Finally, while the
' delete routine walks an array of numbers and can stop partway through.
Imports System.Data.OleDb

Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单
    

    ''' <summary>
    ''' Returns True when at least one row matches; for 工资单 the number is compared with the 年月
    ''' column rather than a 单据编号.
    ''' </summary>
    Public Function Ywdj_Check_Djbh_Exist(djbh As String, DJ_TYPE As String) As Boolean
        Dim rs_Fyzc As OleDbDataReader = Nothing
        Try
            Select Case DJ_TYPE
                Case "计件工资"
                    ' Replace doubles quotes, so a number A'1 is sent as 'A''1' and stays a single
                    ' literal.
                    SqlStr = "select 单据编号 from  计件工资总表  where [单据编号]='" & Replace(djbh, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
                Case "工资单"
                    SqlStr = "select 年月 from  工资单总表  where [年月]='" & Replace(djbh, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
                Case "其它收入", "费用支出"
                    SqlStr = "select 单据编号 from  收入费用  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
                Case Else
                    ' Types without a table of their own are matched on both number and 业务类型, so
                    ' the same number may exist under several types.
                    SqlStr = "select 单据编号 from  业务单据  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
            End Select

        Catch ex As Exception
            ' A failed query shows a message and returns False, which a caller cannot tell apart
            ' from a number that does not exist.
            MessageBox.Show("检查【" & DJ_TYPE.ToString & "】的单据编号:" & djbh & "是否存在失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        Finally
            ' Finally runs after each Return above, so the reader is closed on every path where
            ' RunSql produced one.
            If IsNothing(rs_Fyzc) = False Then rs_Fyzc.Close()
        End Try
    End Function


    '*****************************************************************************************************
    '函数名:Ywdj_Check_Djbh_Have_Cpbh_Exist_Flag 
    '日期: 2012-03-05
    '描述: 检查是是存在对应单据编号和产品编号的记录
    'djbh: 单据编号
    '*****************************************************************************************************
    Public Function Ywdj_Check_Djbh_Have_Cpbh_Exist_Flag(djbh As String, cpbh As String, DJ_TYPE As String) As Boolean
        ' Same lookup as Ywdj_Check_Djbh_Exist but also requires the product number; piece-rate
        ' wages match it on their master table, and every other type, including 工资单 and income or
        ' expense, is looked up in 业务单据明细.
        Dim rs_Fyzc As OleDbDataReader = Nothing
        Try
            Select Case DJ_TYPE
                Case "计件工资"
                    SqlStr = "select 单据编号 from  计件工资总表  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 产品编号='" & Replace(cpbh, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
                Case Else
                    SqlStr = "select 单据编号 from  业务单据明细  where [单据编号]='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "' and 产品编号='" & Replace(cpbh, "'", "''") & "'"
                    CNmain.RunSql(SqlStr.ToString, rs_Fyzc)
                    Return rs_Fyzc.HasRows
            End Select

        Catch ex As Exception
            MessageBox.Show("检查【" & DJ_TYPE.ToString & "】的单据编号:" & djbh & "里的产品编号:" & cpbh & " 是否存在失败！" & vbCrLf & vbCrLf & ex.Message)
            ' As in the plain existence check, a failure reads to the caller the same as not
            ' found.
            Return False
        Finally
            If IsNothing(rs_Fyzc) = False Then rs_Fyzc.Close()
        End Try
    End Function

    '*****************************************************************************************************
    '函数名:Ywdj_Del 
    '日期: 2012-02-22
    '描述: 删除单据
    'djbh: 输入要删除的单据编号
    'DJ_TYPE: 单据类型.
    'NoZF_Allow_Del_Flag: 没作废的单据是否可以删除.
    '*****************************************************************************************************
    Public Function Ywdj_Del(djbh() As String, DJ_TYPE As String, NoZF_Allow_Del_Flag As Boolean, Del_Operation_History_Flag As Boolean, Sys_Rec_Add_Flag As Boolean) As Boolean
        ' A zero-length array has upper bound -1, so nothing is deleted and False is returned.
        If djbh.GetUpperBound(0) = -1 Then
            MsgBox("请先选择一个单据！", MsgBoxStyle.Information)
            Return False
        End If
        Try
            Dim i As Integer
            ' Each statement runs on its own, so when the loop returns False or throws, numbers
            ' earlier in the array, and tables already cleared for the current one, stay deleted.
            For i = 0 To djbh.GetUpperBound(0)
                Select Case DJ_TYPE
                    ' Piece-rate wages and payroll skip the state checks and history deletion and
                    ' are removed by number alone.
                    Case "计件工资"
                        SqlStr = "delete * from  [计件工资总表]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "'"  '删除总表
                        CNmain.RunSql(SqlStr.ToString)
                        SqlStr = "delete * from  [计件工资明细]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "'"  '删除明细表
                        CNmain.RunSql(SqlStr.ToString)
                    Case "工资单"
                        SqlStr = "delete * from  [工资单总表]  where [年月]='" & Replace(djbh(i), "'", "''") & "'"  '删除总表
                        CNmain.RunSql(SqlStr.ToString)
                        SqlStr = "delete * from  [工资单明细]  where [年月]='" & Replace(djbh(i), "'", "''") & "'"  '删除明细表
                        CNmain.RunSql(SqlStr.ToString)
                    Case Else
                        '要检查单据是否已审核
                        If Ywdj_Read_State(djbh(i), DJ_TYPE, "已审核") = False Then
                        Else
                            ' Only approved documents reach this check, and unapproved ones are
                            ' deleted without looking at their void state; with
                            ' NoZF_Allow_Del_Flag False, an approved document must also be voided,
                            ' otherwise the whole call ends here.
                            If NoZF_Allow_Del_Flag = False Then
                                '要检查单据是否是已作废的
                                If Ywdj_Read_State(djbh(i), DJ_TYPE, "作废") = False Then
                                    MessageBox.Show("单据编号:" & djbh(i) & "还没有作废，不可以删除！")
                                    Return False
                                End If
                            Else
                                '方便删除没大用的.
                            End If
                        End If

                        ' When the flag is False, history rows for the number remain after the
                        ' document itself is gone.
                        If Del_Operation_History_Flag = True Then
                            SqlStr = "delete * from  [单据操作历史]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'" '删除操作历史记录! 
                            CNmain.RunSql(SqlStr.ToString)
                        Else
                            '保留操作历史记录
                        End If

                        '删除单据主子表.
                        Select Case DJ_TYPE
                            ' Master and detail rows are both filtered by number and 业务类型,
                            ' matching how Ywdj_Check_Djbh_Exist looks them up.
                            Case "其它收入", "费用支出"
                                SqlStr = "delete * from  [收入费用]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'" '删除.收入费用主表
                                CNmain.RunSql(SqlStr.ToString)
                                SqlStr = "delete * from  [收入费用明细]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'" '删除.收入费用明细表
                                CNmain.RunSql(SqlStr.ToString)
                            Case Else
                                SqlStr = "delete * from  [业务单据]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'" '删除.单据主表
                                CNmain.RunSql(SqlStr.ToString)
                                SqlStr = "delete * from  [业务单据明细]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "' and 业务类型='" & Replace(DJ_TYPE, "'", "''") & "'" '删除.单据明细表
                                CNmain.RunSql(SqlStr.ToString)
                        End Select

                        ' Two types also own rows in a side table keyed by number only, removed
                        ' after master and detail.
                        Select Case DJ_TYPE
                            Case "生产流程表"
                                SqlStr = "delete * from  [业务单据生产工序流程]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "'" '删除工序流程表
                                CNmain.RunSql(SqlStr.ToString)
                            Case "销售出库单"
                                SqlStr = "delete * from  [序列号清单]  where [单据编号]='" & Replace(djbh(i), "'", "''") & "'" '删除序列号
                                CNmain.RunSql(SqlStr.ToString)


                        End Select
                End Select
                ' One log entry per processed number for every type, stamped with Now and
                ' Mdl_全局变量.OC_Curr_Gh; a number that stops the loop is not logged.
                If Sys_Rec_Add_Flag = True Then MyProg.Mdl_公共子程序.Sysrec_Add(Now, Mdl_全局变量.OC_Curr_Gh, "删除单据-" & DJ_TYPE & "-单据编号:" & djbh(i)) '写入日志
            Next
            ' True only when every number passed without a refusal or exception.
            Return True
        Catch ex As Exception
            ' The message names only the type, not the number that was being deleted when the
            ' error occurred.
            MessageBox.Show("删除【" & DJ_TYPE.ToString & "】 出错！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function


End Module
End Namespace
