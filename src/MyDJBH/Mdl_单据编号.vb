Imports lanrinia.MyProg

Namespace MyDJBH
Module Mdl_单据编号
    Private SqlStr As New Text.StringBuilder
    '获取当前单据的编号的当前流水号+1,并更新到数据库;更新成功后,返回True,否则False

    ''' <summary>
    ''' 计算单号的流水号+1并更新数据库的当前流水号
    ''' </summary>
    ''' <param name="Ywlx">单据类型</param>
    ''' <param name="Djbh">单据编号</param>
    ''' <returns>如更新成功,返回True,否则False</returns>
    Public Function Compute_Djbh_Lsh_And_Update_Currlsh(ByVal Ywlx As String, ByVal Djbh As String) As Boolean
        ' Validates a document number against the definition stored for its document type, then
        ' saves the number after its serial part as that type's current serial. For example,
        ' prefix "XS", fixed middle "AB" and 4 serial digits give an expected length of 8.
        ' "XSAB0012" then yields "0012", which becomes "12", and 13 is stored.
        Try
            Dim DJ_First = "" '单据前缀
            Dim DJ_Mid = "" '单据中间
            Dim DJ_End = 6 '单据编号流水号位数
            Dim DJ_Currlsh = 1 '单据当前流水号


            ' Returns False when the type has no definition row or that row cannot be read, so the
            ' database is left unchanged.
            If Get_dj_AllVal(Ywlx, DJ_First, DJ_Mid, DJ_End, DJ_Currlsh) = False Then
                Return False
            End If

            Dim DJ_Lsh_Rq_Jqbh_Num = 0
            ' The middle section's length must match the rules in GetORSet_New_Djbh, or numbers
            ' that function builds will fail the length check below.
            Select Case DJ_Mid
                Case "日期"
                    ' A "yyyyMMdd" string is always 8 characters, so the actual date does not
                    ' matter here.
                    DJ_Lsh_Rq_Jqbh_Num = Date.Today.ToString("yyyyMMdd").Length
                Case "机器编号"
                    DJ_Lsh_Rq_Jqbh_Num = OC_Curr_jqbh.Length
                Case "日期+机器编号"
                    DJ_Lsh_Rq_Jqbh_Num = (Date.Today.ToString("yyyyMMdd") + OC_Curr_jqbh).Length
                Case Else '都不是的话，那只取中间位定义的数字位数
                    ' Any other middle value is literal text that is copied into the number, so
                    ' its own length is used.
                    DJ_Lsh_Rq_Jqbh_Num = DJ_Mid.Length
            End Select

            '总长度都不对的话,退出
            If Djbh.Length <> (DJ_First.Length + DJ_Lsh_Rq_Jqbh_Num + DJ_End) Then Return False
            ' The length check above ensures Djbh is long enough to take the last DJ_End
            ' characters as the serial part.
            Dim DJ_Currlsh_Str = Djbh.ToString.Substring(Djbh.ToString.Length - DJ_End) '获取单据编号的流水号部分
            If DJ_Currlsh_Str.IndexOf(".") >= 0 Then '流水号包含小数点
                Return False
            End If

            '去掉开头的所有0，如果还是数字，那就正常了
            DJ_Currlsh_Str = DJ_Currlsh_Str.TrimStart("0"c)

            ' A serial made only of zeros is trimmed to an empty string, which IsNumeric rejects,
            ' so such numbers return False.
            If Not IsNumeric(DJ_Currlsh_Str) Then
                '否则流水号不是数字，如(0001#ABCBG)这样的情况，格式是正确的，但是流水号不是数字
                Return False
            End If
            ' The stored value is the serial that comes after the one in the number, not the one
            ' just used.
            Dim New_DJ_Currlsh = CInt(DJ_Currlsh_Str) + 1 '转为数字，+1,设置为新的流水号
            Return Update_DJ_Currlsh(Ywlx, New_DJ_Currlsh) '更新数据库中的当前流水号
        Catch ex As Exception
            ' Exceptions are shown to the user and returned as False, so callers never receive
            ' them.
            MessageBox.Show("更新单据的流水号失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    '获取流水号的位数
    Public Function Get_dj_End(ByVal ywlx As String) As Integer
        ' Set to Nothing so the Finally block closes the reader only when one was actually
        ' obtained.
        Dim Drd As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = New Text.StringBuilder
            SqlStr.Append("select 流水号位数 from [单据编号定义] where [单据类型]='").Append(Replace(ywlx, "'", "''")).Append("'")
            CNmain.RunSql(SqlStr.ToString, Drd)
            ' A missing definition, a value of zero or less, and a read error all fall back to 4
            ' digits.
            If Drd.HasRows = False Then
                Return 4
            End If
            Drd.Read()
            Dim iNUM = OC_DbFiledVal_Ret_IntegetVal(Drd("流水号位数"))
            If iNUM <= 0 Then
                iNUM = 4
            End If
            Return iNUM
        Catch ex As Exception
            MsgBox("读取单据编号的流水号位数出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 4
        Finally
            If IsNothing(Drd) = False Then
                Drd.Close()
            End If
        End Try
    End Function
    '获取单据的编号信息:前缀，中间或日期,流水号，位数等
    Private Function Get_dj_AllVal(ByVal ywlx As String, ByRef DJ_First As String, ByRef DJ_Mid As String, ByRef DJ_End As Integer, ByRef DJ_Currlsh As Integer) As Boolean
        ' Fills the four ByRef values from the type's definition row. When no row exists they keep
        ' the defaults the caller set.
        Dim Drd As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = New Text.StringBuilder
            SqlStr.Append("select 前缀,中间,流水号位数,当前流水号 from [单据编号定义] where [单据类型]='").Append(Replace(ywlx, "'", "''")).Append("'")
            CNmain.RunSql(SqlStr.ToString, Drd)
            If Drd.HasRows = False Then

                Return False '由于没有此部类，那也没有拼成的编号
            End If
            Drd.Read()
            DJ_First = OC_DbFiledVal_Ret_StrVal(Drd("前缀"))
            DJ_Mid = OC_DbFiledVal_Ret_StrVal(Drd("中间"))
            DJ_End = OC_DbFiledVal_Ret_IntegetVal(Drd("流水号位数"))
            ' A serial width below 1 becomes 4, the same fallback that Get_dj_End uses.
            If DJ_End < 1 Then
                DJ_End = 4
            End If
            DJ_Currlsh = OC_DbFiledVal_Ret_IntegetVal(Drd("当前流水号"))
            Return True
        Catch ex As Exception
            MsgBox("读取单据编号的前缀出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Drd) = False Then
                Drd.Close()
            End If
        End Try
    End Function
    '获取新的单据编号
    ' Ywlx:单据类型名
    ' Update_Db_Flag:指示是否需要更新数据库的当前流水号
    ' Have_Lsh_Flag:指示单据编号是否包含流水号
    Public Function GetORSet_New_Djbh(ByVal ywlx As String, ByVal Update_Db_Flag As Boolean, Optional ByVal Have_Lsh_Flag As Boolean = True) As String
        ' Builds prefix + middle section + zero-padded serial. When Have_Lsh_Flag is False, only
        ' prefix + middle is returned and the database is not touched.
        Try
            Dim DJ_First = "" '单据前缀
            Dim DJ_Mid = "" '单据中间
            Dim DJ_End = 4 '单据编号流水号位数
            Dim DJ_Currlsh = 1 '单据当前流水号

            If Get_dj_AllVal(ywlx, DJ_First, DJ_Mid, DJ_End, DJ_Currlsh) = False Then
                Return ""
            End If
            Dim Djbh As String = "" '生成的单据编号
            Dim Djbh_RQ_JQBH_SECTION As Boolean = False '指示单据编号是否包含日期
            Djbh = Djbh & DJ_First
            Select Case DJ_Mid
                Case "日期"
                    Djbh = Djbh & Date.Today.ToString("yyyyMMdd")
                    Djbh_RQ_JQBH_SECTION = True

                Case "机器编号"
                    Djbh = Djbh & OC_Curr_jqbh
                Case "日期+机器编号"
                    Djbh = Djbh & Date.Today.ToString("yyyyMMdd")
                    Djbh = Djbh & OC_Curr_jqbh
                    Djbh_RQ_JQBH_SECTION = True
                Case Else '都不是的话，那只取中间位定义的数字位数
                    Djbh = Djbh & DJ_Mid
            End Select
            If Have_Lsh_Flag = True Then
                Dim New_DJH As String = ""

                ' When the setting equals 1 and the middle contains a date, counting restarts at
                ' 1. The loop below then skips any serials that already exist.
                If LOA_Int_Djbh_Rq_From1_Start = 1 And Djbh_RQ_JQBH_SECTION Then
                    DJ_Currlsh = 1
                End If
                Do
                    New_DJH = ""
                    ' Builds a format mask with DJ_End zeros. With 4 digits, serial 7 becomes
                    ' "0007", and a serial with more digits than the mask keeps all of them.
                    For c = 1 To DJ_End
                        New_DJH = New_DJH & "0"
                    Next
                    New_DJH = Djbh & DJ_Currlsh.ToString(New_DJH)
                    ' Check_Djbh_Exist returns True when the number is still unused, so the loop
                    ' stops at the first free serial.
                    If Check_Djbh_Exist(ywlx, New_DJH) = True Then
                        '如果不存在，则正常
                        Exit Do
                    Else
                        DJ_Currlsh = DJ_Currlsh + 1
                    End If
                Loop
                ' Stores the serial after the one just issued, so the next call starts probing
                ' from there.
                If Update_Db_Flag = True Then Update_DJ_Currlsh(ywlx, DJ_Currlsh + 1)
                Return New_DJH
            Else
                Return Djbh
            End If

        Catch ex As Exception
            MessageBox.Show("生成新的单据编号失败！" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function
    '检测单据编号是否可用:不存在时返回True,已存在时返回False
    Private Function Check_Djbh_Exist(ByVal ywlx As String, ByVal NewDjbh As String) As Boolean
        Dim Drd As OleDb.OleDbDataReader = Nothing
        Dim Sql As String = ""
        Try
            NewDjbh = Replace(NewDjbh, "'", "''")
            Select Case ywlx
                Case "计件工资"
                    Sql = "select top 1 单据编号 from 计件工资总表 where 单据编号='" + NewDjbh + "'"
                Case "其它收入", "费用支出"
                    Sql = "select top 1 单据编号 from 收入费用 where 单据编号='" + NewDjbh + "'"
                Case "收款单", "付款单", "期初建帐"
                    Sql = "select top 1 单据编号 from 金额表 where 单据编号='" + NewDjbh + "'"
                Case "推送消息"
                    Sql = "select top 1 单据编号 from 推送消息 where 单据编号='" + NewDjbh + "'"
                Case Else
                    Sql = "select top 1 单据编号 from 业务单据 where 单据编号='" + NewDjbh + "'"
            End Select
            If Sql = "" Then Return False
            CNmain.RunSql(Sql, Drd)
            If Drd.HasRows = True Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测单据编号是否存在失败！" & vbCrLf & ex.Message)
            ' Rethrows after showing the message, so GetORSet_New_Djbh's handler also reports the
            ' failure and returns "".
            Throw
        Finally
            If IsNothing(Drd) = False Then
                Drd.Close()
            End If
        End Try
    End Function
    '更新数据库的单据编号流水号当前值
    Private Function Update_DJ_Currlsh(ByVal Ywlx As String, ByVal New_DJ_Currlsh As Integer) As Boolean
        Try
            SqlStr = New Text.StringBuilder
            ' The new serial is an Integer and is concatenated into the SQL directly. Only the
            ' type name needs its quotes doubled.
            SqlStr.Append("update [单据编号定义] set [当前流水号]=" & New_DJ_Currlsh & "  where [单据类型]='").Append(Replace(Ywlx, "'", "''")).Append("'")
            CNmain.RunSql(SqlStr.ToString)
            Return True
        Catch ex As Exception
            MsgBox("设置新的流水号出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
End Module
End Namespace
