' Posts and reverses money movements. JEB_Add inserts a row into 金额表, then shifts the matching
' supplier or customer balance and the settlement method's 金额. Jeb_Del finds matching rows,
' applies the opposite-signed shifts, and deletes the rows. Qtsr_Fyzc_Add writes an income or
' expense document's header and detail rows, and Qtsr_Fyzc_DEL reverses that document's money
' entry through Jeb_Del before deleting the header. Get_Up_Djbh and Get_Down_Djbh find the
' neighbouring document number by text comparison. Most methods rebuild the shared SqlStr before
' each statement, so no call relies on text left over from another.
Imports lanrinia.MyProg
Imports System.Data.OleDb
Imports System.Text
Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a single-quoted SQL literal, e.g.
    ''' ab'c becomes ab''c.
    ''' </summary>
    Private Function Sql_Esc(ByVal Val As String) As String
        Return Replace(Val, "'", "''")
    End Function

#Region "金额表"
    ''' <summary>
    ''' The insert runs first and each balance update is its own statement, so a False return after
    ''' the insert leaves the new 金额表 row in place. With up_kh_gys_je_flag False, only the
    ''' settlement-method balance is adjusted.
    ''' </summary>
    Public Function JEB_Add(ByVal Jeb As _DJStruct_Jeb, Optional ByVal up_kh_gys_je_flag As Boolean = True) As Boolean
        Try

            SqlStr = "insert into [金额表] (业务类型,单据编号,日期,单位类型,单位类型_单位编号,金额,单据备注,结算方式,经手人,机器编号) values ("
            SqlStr += "'" & Sql_Esc(Jeb.Ywlx) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.Djbh) & "'"
            SqlStr += ",'" & Jeb.Rq.ToString(OC_format_DateTime) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.DwType) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.DwType_Dwbh) & "'"
            SqlStr += "," & Jeb.Je
            SqlStr += ",'" & Sql_Esc(Jeb.Bz) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.Jsfs) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.Jsr) & "'"
            SqlStr += ",'" & Sql_Esc(Jeb.Jqbh) & "'"
            SqlStr += ")"
            CNmain.RunSql(SqlStr.ToString)

            If up_kh_gys_je_flag Then
                ' The amount goes into one of three buckets that line up with the three amount
                ' arguments of Gys_Je_Chg and Kh_Je_Chg. A 收款单 of 100 passes (0, -100, 0), a 预付款单
                ' of 100 passes (0, 0, -100), and any other type of 100 passes (100, 0, 0).
                Dim DJ_Je As Decimal = 0
                Dim KmYe_Je As Decimal = 0
                Dim YfkYe_Je As Decimal = 0
                Select Case Jeb.Ywlx
                    Case "收款单", "付款单"
                        KmYe_Je = Jeb.Je * -1
                    Case "预收款单", "预付款单"
                        YfkYe_Je = Jeb.Je * -1
                    Case Else
                        DJ_Je = Jeb.Je
                End Select

                ' Only 供应商 and 客户 rows touch a partner balance. Other unit types, such as 公司, skip
                ' this step.
                Select Case Jeb.DwType
                    Case "供应商"
                        Dim _Gys As New Class_GYS
                        If _Gys.Gys_Je_Chg(Jeb.DwType_Dwbh, DJ_Je, KmYe_Je, YfkYe_Je) = False Then
                            Return False
                        End If

                    Case "客户"
                        Dim kh As New Class_Kh
                        If kh.Kh_Je_Chg(Jeb.DwType_Dwbh, DJ_Je, KmYe_Je, YfkYe_Je) = False Then
                            Return False
                        End If

                End Select
            End If

            ' Settlement-method sign: 收款单 and 预收款单 subtract Je, and 付款单 and 预付款单 add it. 费用支出 and
            ' 其它收入 add Je only when the unit type is 公司. For example, a 付款单 of 50 adds 50 to that
            ' method's 金额. Jeb_Del applies the opposite of each case.
            Select Case Jeb.Ywlx
                Case "收款单"
                    If Jsfs_Je_Chg(Jeb.Jsfs, Jeb.Je * -1) = False Then
                        Return False
                    End If
                Case "付款单"
                    If Jsfs_Je_Chg(Jeb.Jsfs, Jeb.Je) = False Then
                        Return False
                    End If

                Case "预收款单"
                    If Jsfs_Je_Chg(Jeb.Jsfs, Jeb.Je * -1) = False Then
                        Return False
                    End If

                Case "预付款单"
                    If Jsfs_Je_Chg(Jeb.Jsfs, Jeb.Je) = False Then
                        Return False
                    End If

                Case "费用支出", "其它收入"
                    If Jeb.DwType = "公司" Then
                        If Jsfs_Je_Chg(Jeb.Jsfs, Jeb.Je) = False Then
                            Return False
                        End If
                    End If
            End Select

            Return True
        Catch ex As Exception
            MsgBox("保存金额表时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the signed Je to the 金额 of the 结算方式 row whose 名称 matches. If no row matches, the update
    ''' changes nothing and still returns True.
    ''' </summary>
    Public Function Jsfs_Je_Chg(ByVal Jsfs_Mc As String, ByVal Je As Decimal) As Boolean
        Try
            Dim SqlStr As New StringBuilder()
            SqlStr.Append("update [结算方式] set [金额]=[金额]+").Append(Je).Append(" where [名称]='").Append(Sql_Esc(Jsfs_Mc)).Append("'")
            CNmain.RunSql(SqlStr.ToString())
            Return True
        Catch ex As Exception
            MsgBox("更新结算方式的金额出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 业务类型 is always filtered, and each other argument is added to the filter only when it is
    ''' non-empty, so an empty djbh matches every document of that type. The balance reversal uses
    ''' only the first row read, while the final delete removes every matching row. No match returns
    ''' True with nothing changed.
    ''' </summary>
    Public Function Jeb_Del(ByVal Ywlx As String, ByVal djbh As String, ByVal DwType As String, ByVal DwType_Dwbh As String) As Boolean
        Dim DrJeb As OleDbDataReader = Nothing
        Try
            Dim Gys_Je As Decimal = 0
            Dim Kh_Je As Decimal = 0
            Dim Kh_yfk_Je As Decimal = 0
            Dim Jsfs As String = ""

            Dim strwhrer As String
            strwhrer = ""
            SqlStr = "select  业务类型,单据编号,单位类型,单位类型_单位编号,金额 from 金额表 where 业务类型='" & Sql_Esc(Ywlx) & "'"
            If djbh <> "" Then
                SqlStr += " and 单据编号='" & Sql_Esc(djbh) & "'"
            End If
            If DwType <> "" Then
                SqlStr += " and 单位类型='" & Sql_Esc(DwType) & "'"
            End If
            If DwType_Dwbh <> "" Then
                SqlStr += " and 单位类型_单位编号='" & Sql_Esc(DwType_Dwbh) & "'"
            End If
            CNmain.RunSql(SqlStr.ToString, DrJeb)
            If DrJeb.HasRows = False Then
                Return True
            End If

            DrJeb.Read()
            ' Ywlx takes the stored value. Jsfs receives the unit code, not a settlement method,
            ' and is used as the key for the partner balance calls below.
            Ywlx = DrJeb("业务类型")
            Jsfs = DrJeb("单位类型_单位编号")

            Select Case Ywlx
                Case "收款单", "付款单"
                    Kh_Je = OC_DbFiledVal_Ret_DecimalVal(DrJeb("金额")) * -1
                Case "预收款单", "预付款单"
                    Kh_yfk_Je = OC_DbFiledVal_Ret_DecimalVal(DrJeb("金额")) * -1
                Case Else
                    Gys_Je = DrJeb("金额")

            End Select
            Gys_Je = Gys_Je * -1
            Kh_Je = Kh_Je * -1
            Kh_yfk_Je = Kh_yfk_Je * -1
            Select Case DrJeb("单位类型")
                Case "供应商"
                    '供应商
                    Dim _Gys As New Class_GYS
                    If _Gys.Gys_Je_Chg(Jsfs, Gys_Je, Kh_Je, Kh_yfk_Je) = False Then
                        Return False
                    End If
                Case "客户"
                    Dim kh As New Class_Kh
                    If kh.Kh_Je_Chg(Jsfs, Gys_Je, Kh_Je, Kh_yfk_Je) = False Then
                        Return False
                    End If
            End Select


            ' A second query reads the settlement method and amount so the method's balance change
            ' can be undone.
            SqlStr = "select 业务类型,单位类型,金额,结算方式 from 金额表 where 业务类型='" & Sql_Esc(Ywlx) & "'"
            If djbh <> "" Then
                SqlStr += " and 单据编号='" & Sql_Esc(djbh) & "'"
            End If
            If DwType <> "" Then
                SqlStr += " and 单位类型='" & Sql_Esc(DwType) & "'"
            End If
            If DwType_Dwbh <> "" Then
                SqlStr += " and 单位类型_单位编号='" & Sql_Esc(DwType_Dwbh) & "'"
            End If

            ' The reader is closed before RunSql refills the same variable with a new reader.
            If Not IsNothing(DrJeb) Then DrJeb.Close()
            CNmain.RunSql(SqlStr.ToString, DrJeb)
            If DrJeb.HasRows = True Then
                DrJeb.Read()
                Dim JSkh As String = DrJeb("结算方式")
                Dim Skje As Decimal = OC_DbFiledVal_Ret_DecimalVal(DrJeb("金额"))

                ' Each case reverses JEB_Add's settlement sign. 收款单 and 预收款单 add Skje back, and
                ' 付款单 and 预付款单 subtract it. 其它收入 and 费用支出 subtract it only for 公司 rows.
                Select Case DrJeb("业务类型")
                    Case "收款单", "预收款单"
                        If Jsfs_Je_Chg(JSkh, Skje) = False Then
                            Return False
                        End If
                    Case "付款单", "预付款单"
                        If Jsfs_Je_Chg(JSkh, Skje * -1) = False Then
                            Return False
                        End If
                    Case "其它收入", "费用支出"
                        Dim dwtype_jeb As String = DrJeb("单位类型")
                        If dwtype_jeb = "公司" Then
                            If Jsfs_Je_Chg(JSkh, Skje * -1) = False Then
                                Return False
                            End If
                        End If
                End Select
            End If

            ' The delete uses the same optional filters as the lookups, so it removes exactly the
            ' set the reversal queries searched.
            SqlStr = "delete * from 金额表 where 业务类型='" & Sql_Esc(Ywlx) & "'"
            If djbh <> "" Then
                SqlStr += " and 单据编号='" & Sql_Esc(djbh) & "'"
            End If
            If DwType <> "" Then
                SqlStr += " and 单位类型='" & Sql_Esc(DwType) & "'"
            End If
            If DwType_Dwbh <> "" Then
                SqlStr += " and 单位类型_单位编号='" & Sql_Esc(DwType_Dwbh) & "'"
            End If
            If Not IsNothing(DrJeb) Then DrJeb.Close()
            CNmain.RunSql(SqlStr.ToString)

            Return True
        Catch ex As Exception
            MsgBox("撤消 " & Ywlx & " 时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            ' Runs on every exit, including the early Returns, so the reader is always released.
            If Not IsNothing(DrJeb) Then DrJeb.Close()
        End Try
    End Function
#End Region

#Region "其它收入，费用支出单据"
    ''' <summary>
    ''' Before the insert, the audit, void and push fields are blanked and the state date is set to
    ''' the document date, so a new document always starts unaudited and unvoided. The header row
    ''' goes in first, then one 收入费用明细 row for each detail element. No 金额表 row is written here.
    ''' </summary>
    Function Qtsr_Fyzc_Add(DjZb As _DJStruct_Qtsr_Fyzc, DjMx() As _DJStruct_Qtsr_Fyzc_MX) As Boolean
        Try

            DjZb.Shr = ""
            DjZb.Shrq = ""
            DjZb.Zfr = ""
            DjZb.Zfrq = ""
            DjZb.Dj_Staterq = DjZb.Rq
            DjZb.SendRecrq = ""
            DjZb.SendRecgh = ""

            SqlStr = "insert into [收入费用] ("
            SqlStr += "业务类型,单位类型,单位类型_单位编号,单据编号,单据状态,已审核,作废,日期, 制单人,经手人,合计金额,发票单号 ,结款,收付款单号,发票类型,开票日期, 单据备注,机器编号,结算方式,审核人,审核日期,作废人,作废日期,状态更新日期,推送给业务,推送接收日期,推送备注 )"
            SqlStr += " values ("
            SqlStr += "'" & Sql_Esc(DjZb.Ywlx) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.DwType) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.DwType_Dwbh) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Djbh) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Dj_State) & "'"
            ' These flags are concatenated as unquoted literals, unlike the quoted text fields.
            SqlStr += "," & DjZb.Already_SH_Flag
            SqlStr += "," & DjZb.ZF
            SqlStr += ",'" & DjZb.Rq.ToString(OC_format_DateTime) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Zdr) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Jsr) & "'"
            SqlStr += "," & DjZb.Hjje


            SqlStr += ",'" & Sql_Esc(DjZb.Fp_code) & "'"
            SqlStr += "," & DjZb.DK_flag & ""
            SqlStr += ",'" & Sql_Esc(DjZb.sfkd_djbh) & "'"

            SqlStr += ",'" & Sql_Esc(DjZb.fp_lx) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.fp_rq) & "'"

            SqlStr += ",'" & Sql_Esc(DjZb.Djbz) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Jqbh) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Jsfs) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Shr) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Shrq) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Zfr) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Zfrq) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Dj_Staterq) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.Sendywlx) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.SendRecrq) & "'"
            SqlStr += ",'" & Sql_Esc(DjZb.SendBz) & "'"


            SqlStr += ")"
            CNmain.RunSql(SqlStr.ToString)


            ' For an empty array, GetUpperBound(0) is -1, so the loop inserts no detail rows and
            ' only the header remains.
            For i = 0 To DjMx.GetUpperBound(0)
                SqlStr = "insert into [收入费用明细] ("
                SqlStr += "业务类型,单据编号,类别,摘要,金额)"
                SqlStr += " values ("
                SqlStr += "'" & Sql_Esc(DjMx(i).Ywlx) & "'"
                SqlStr += ",'" & Sql_Esc(DjMx(i).Djbh) & "'"
                SqlStr += ",'" & Sql_Esc(DjMx(i).LB) & "'"
                SqlStr += ",'" & Sql_Esc(DjMx(i).Bz) & "'"
                SqlStr += "," & DjMx(i).Je


                SqlStr += ")"
                CNmain.RunSql(SqlStr.ToString)
            Next i

            Return True
        Catch ex As Exception
            MsgBox("保存" & DjZb.Ywlx & "时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The header is found by Djbh alone. Ywlx is used only for the 金额表 reversal. A missing header
    ''' shows a message and returns False. Rows in 收入费用明细 are not deleted here.
    ''' </summary>
    Function Qtsr_Fyzc_DEL(ByVal Djbh As String, ByVal Ywlx As String) As Boolean
        Dim DrQtsr_Fyzc As OleDbDataReader = Nothing
        Dim Dt As New DataTable
        Try

            SqlStr = "select top 1  单据编号,单位类型,单位类型_单位编号,合计金额,结算方式 from [收入费用] "
            SqlStr += " where [单据编号]='" & Sql_Esc(Djbh) & "'"
            CNmain.RunSql(SqlStr.ToString, DrQtsr_Fyzc)
            If Not DrQtsr_Fyzc.HasRows Then
                MsgBox("单据不存在，不能作废！")
                Return False
            End If

            Dt = New DataTable
            ' Loading into a DataTable copies the row so the reader can be closed before Jeb_Del
            ' opens its own readers.
            Dt.Load(DrQtsr_Fyzc)
            If Not IsNothing(DrQtsr_Fyzc) Then DrQtsr_Fyzc.Close()


            Dim DwType As String = OC_DbFiledVal_Ret_StrVal(Dt.Rows(0)("单位类型"))
            Dim DwType_Dwbh As String = Dt.Rows(0)("单位类型_单位编号")
            ' The money reversal must succeed before the header is deleted. If it fails, the
            ' header stays and False is returned.
            If Jeb_Del(Ywlx, Djbh, DwType, DwType_Dwbh) = False Then
                Return False
            End If


            '删除单据主体
            Dim Je_Chg As Decimal = 0
            Je_Chg = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(0)("合计金额"))
            Je_Chg = Je_Chg * -1
            CNmain.RunSql("delete * from [收入费用]   where [单据编号]='" & Sql_Esc(Djbh) & "'")

            Return True
        Catch ex As Exception
            MsgBox("其它收入单据删除操作失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrQtsr_Fyzc) Then DrQtsr_Fyzc.Close()
        End Try
    End Function
#End Region

#Region "单据号上下查看"
    ''' <summary>
    ''' Returns the nearest number below djbh in the table chosen by Ywlx, or the nearest 年月 for
    ''' 工资单. It returns an empty string when there is none or on error. The comparison is textual,
    ''' so DJ10 sorts before DJ9 unless numbers share a fixed width.
    ''' </summary>
    Public Function Get_Up_Djbh(ByVal djbh As String, ByVal Ywlx As String) As String
        Dim Mr As OleDbDataReader = Nothing
        Try
            Select Case Ywlx
                Case "推送消息"
                    SqlStr = "select top 1 单据编号 from 推送消息 where 单据编号 < '" & Sql_Esc(djbh) & "' order by 单据编号 desc"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    ' The field value is converted implicitly to the String return type.
                    Return Mr!单据编号
                Case "计件工资"
                    SqlStr = "select top 1 单据编号 from 计件工资总表 where 单据编号 < '" & Sql_Esc(djbh) & "' order by 单据编号 desc"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!单据编号
                Case "工资单"
                    SqlStr = "select top 1 年月 from 工资单总表 where 年月 < '" & Sql_Esc(djbh) & "'  order by 年月 desc"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!年月
                Case Else
                    SqlStr = "select top 1 单据编号 from 业务单据 where 单据编号 < '" & Sql_Esc(djbh) & "'" & " and 业务类型 = '" & Sql_Esc(Ywlx) & "'" & " order by 单据编号 desc"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!单据编号
            End Select

        Catch ex As Exception
            MessageBox.Show("读到上单的单据编号失败！" & vbCrLf & ex.Message)
            Return ""
        Finally
            ' The return value has already been taken from the reader, so closing it here does not
            ' change the result.
            If Not IsNothing(Mr) Then Mr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirrors Get_Up_Djbh with a greater-than filter and ascending order, returning the nearest
    ''' following number in the same text order, or an empty string.
    ''' </summary>
    Public Function Get_Down_Djbh(ByVal djbh As String, ByVal Ywlx As String) As String
        Dim Mr As OleDbDataReader = Nothing
        Try
            Select Case Ywlx
                Case "推送消息"
                    SqlStr = "select top 1 单据编号 from 推送消息 where 单据编号>'" & Sql_Esc(djbh) & "' order by 单据编号"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!单据编号
                Case "计件工资"
                    SqlStr = "select top 1 单据编号 from 计件工资总表 where 单据编号>'" & Sql_Esc(djbh) & "' order by 单据编号"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!单据编号
                Case "工资单"
                    SqlStr = "select top 1 年月 from 工资单总表 where 年月>'" & Sql_Esc(djbh) & "' order by 年月"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!年月
                Case Else
                    SqlStr = "select top 1 单据编号 from 业务单据 where 单据编号>'" & Sql_Esc(djbh) & "'" & " and 业务类型='" & Sql_Esc(Ywlx) & "'" & " order by 单据编号"
                    CNmain.RunSql(SqlStr, Mr)
                    If Mr.HasRows = False Then
                        Return ""
                    End If
                    Mr.Read()
                    Return Mr!单据编号
            End Select
        Catch ex As Exception
            MessageBox.Show("读到下单的单据编号失败！" & vbCrLf & ex.Message)
            Return ""
        Finally
            If Not IsNothing(Mr) Then Mr.Close()
        End Try
    End Function
#End Region


End Module
End Namespace
