Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序

Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单



    ''' <summary>
    ''' Only the document table depends on Ywlx: 其它收入 and 费用支出 live in 收入费用, every other type in
    ''' 业务单据, and both rows are matched on number plus type. The state update is not undone when a
    ''' later step throws; the function then shows the message and returns False without writing
    ''' history.
    ''' </summary>
    Function Ywdj_Set_DjZT(ByVal djbh$, ByVal Ywlx$, ByVal NewDjZT$, ByVal update_ywlx$, ByVal update_djbh$) As Boolean
        Try
            Select Case Ywlx
                Case "其它收入", "费用支出"
                    CNmain.RunSql("update 收入费用 set 单据状态='" & NewDjZT & "' , 状态更新日期='" & Now.ToString(OC_format_DateTime) & _
                          "' where 单据编号='" & djbh & "' and 业务类型='" & Ywlx & "'")
                Case Else
                    CNmain.RunSql("update 业务单据 set 单据状态='" & NewDjZT & "' , 状态更新日期='" & Now.ToString(OC_format_DateTime) & _
                          "' where 单据编号='" & djbh & "' and 业务类型='" & Ywlx & "'")
            End Select

            ' Completing a 生产任务单 triggers a further cascade after its own row is updated. Any
            ' other state or type skips this step.
            Select Case Ywlx
                Case "生产任务单"
                    If NewDjZT = "已完成" Then
                        Xql_Scrwd_State_WC_Cls_xql(djbh) '关闭生产任务单相关的销货单
                    End If
            End Select

            ' The subquery collects the numbers of 采购到货单 and 采购验收 slips whose detail rows name
            ' this order in 订单单据编号, and marks those slips 已完成. Only their 单据状态 is changed, not
            ' 状态更新日期, and no history entry is added for them.
            If LOA_Int_cgdd_wc_update_dhdysd_wc = 1 Then
                Select Case Ywlx
                    Case "采购订单"
                        If NewDjZT = "已完成" Then '由采购订单更新采购到货单为已完成
                            SqlStr = "select 单据编号 from 业务单据明细 where 订单单据编号='" & djbh & "' and 业务类型 in ('采购到货单','采购验收')"
                            SqlStr = "update 业务单据 set 单据状态='已完成' where 单据编号 in (" & SqlStr & ")"
                            CNmain.RunSql(SqlStr)
                        End If
                End Select
            End If

            ' When update_ywlx is given, the history entry records which slip caused this change,
            ' e.g. "原由:采购订单,单号：<update_djbh>". When it is empty, the note is left empty.
            Dim Opr As String = ""
            If update_ywlx <> "" Then
                Opr = "原由:" & update_ywlx & ",单号：" & update_djbh
            End If

            Dj_Operation_History_Add(Ywlx, djbh, "单据状态-->" & NewDjZT, Opr)

            Return True
        Catch ex As Exception
            MessageBox.Show("更改单据状态失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Function Ywdj_Set_DK_and_FP(ByVal djbh$, ByVal Ywlx$, ByVal DK_flag As Boolean, ByVal DK_yjrq$, ByVal kdfh_flag As Boolean, ByVal skzq$, _
                                ByVal KP_flag As Boolean, ByVal fplx$) As Boolean

        Try
            ' The three flags are Booleans concatenated into the text, so they appear as True or
            ' False literals in the SQL. Ywlx and djbh together select the row.
            CNmain.RunSql("update 业务单据 set 到款=" & DK_flag & _
                          ",预计到款日期='" & DK_yjrq & "' , " & _
                          "是否款到发货=" & kdfh_flag & ",收款账期='" & skzq & "'," & _
                          "是否开票=" & KP_flag & ",发票类型='" & fplx & "' " & _
                          "where 单据编号='" & djbh & "' and 业务类型='" & Ywlx & "'")

            ' The history note records only the payment flag and expected date, not the invoicing
            ' or term fields set above.
            Dj_Operation_History_Add(Ywlx, djbh, "到款状态", "到款=" & DK_flag.ToString & ",预计到款日期=" & DK_yjrq)
            Return True
        Catch ex As Exception
            MessageBox.Show("更改单据到款状态失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    Function Ywdj_Set_WL(ByVal djbh$, ByVal Ywlx$, ByVal WL_gs$, ByVal WL_ydhm$) As Boolean
        Try
            ' The ? placeholders are positional, so the argument order after the SQL text must
            ' match their order in the statement.
            ywdj_pic.Db_Cmd("update 业务单据 set 物流公司=? , 运单号码=? where 单据编号=? and 业务类型=?", WL_gs, WL_ydhm, djbh, Ywlx).ExecuteNonQuery()
            Dj_Operation_History_Add(Ywlx, djbh, "物流信息", "物流公司=" & WL_gs.ToString & ",运单号码=" & WL_ydhm)
            Return True
        Catch ex As Exception
            MessageBox.Show("更改单据物流状态失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    Function Ywdj_Set_DjSendRecRq(ByVal djbh$, ByVal Ywlx$) As Boolean
        Try
            ' 其它收入 and 费用支出 update nothing here, yet they still get a history entry and a True
            ' result. 推送消息 rows are matched by number alone.
            Select Case Ywlx
                Case "其它收入", "费用支出"

                Case "推送消息"
                    ' Only the date part is stored (OC_format_Date), together with the current
                    ' user's OC_Curr_Gh.
                    CNmain.RunSql("update 推送消息 set 推送接收日期='" & Now.ToString(OC_format_Date) & _
                          "',推送接收人='" & OC_Curr_Gh & "' " & _
                          "where 单据编号='" & djbh & "'")
                Case Else
                    CNmain.RunSql("update 业务单据 set 推送接收日期='" & Now.ToString(OC_format_Date) & _
                          "',推送接收人='" & OC_Curr_Gh & "' " & _
                          "where 单据编号='" & djbh & "' and 业务类型='" & Ywlx & "'")
            End Select
            Dj_Operation_History_Add(Ywlx, djbh, "推送接收日期:", Now.ToString(OC_format_Date))
            Return True
        Catch ex As Exception
            MessageBox.Show("更改单据推送接收日期失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the process steps of one production slip in id order and decides which step is
    ''' current. It then stores that step's name, not a state word, as 生产状态 on the 生产流程表 row.
    ''' </summary>
    Function scgxlc_Set_CurGx(ByVal djbh$) As Boolean
        Dim ReadRs As OleDbDataReader = Nothing
        Dim SC_gx() As String = Nothing, SC_state() As String = Nothing
        Dim imax% = -1

        Try
            Dim Sczt$ = ""
            SqlStr = "select * from 业务单据生产工序流程 where 单据编号='" & djbh & "'order by id"
            If Not IsNothing(ReadRs) Then ReadRs.Close()
            CNmain.RunSql(SqlStr, ReadRs)
            With ReadRs
                ' With no steps, Sczt stays "" and an empty 生产状态 is still written.
                If Not .HasRows Then
                    Sczt = ""
                    GoTo ExitLine
                End If

                SC_gx = Nothing
                SC_state = Nothing
                imax = -1

                Do While .Read
                    imax += 1
                    ReDim Preserve SC_gx(imax)
                    SC_gx(imax) = OC_DbFiledVal_Ret_StrVal(!生产工序)
                    ReDim Preserve SC_state(imax)
                    SC_state(imax) = OC_DbFiledVal_Ret_StrVal(!生产状态)
                Loop
                If Not IsNothing(ReadRs) Then ReadRs.Close()

                ' When the last step is done, the current step is the last one. Because of this
                ' check, the i + 1 used in the backward scan below always stays within the array.
                If SC_state(imax) = "已完成" Then
                    Sczt = SC_gx(imax)
                Else
                    ' The scan goes backward and the first hit decides. A 生产中 step becomes
                    ' current; a 已完成 step makes the step after it current. For states [已完成, 已完成,
                    ' 待生产, 待生产], indexes 3 and 2 are skipped and index 1 is 已完成, so step 2 becomes
                    ' current. If nothing matches, step 0 becomes current.
                    For i = SC_gx.GetUpperBound(0) To 0 Step -1
                        ' Entries whose step name or state came back as Nothing are skipped rather
                        ' than compared.
                        If SC_state(i) Is Nothing Or SC_gx(i) Is Nothing Then Continue For
                        If SC_state(i) = "生产中" Then
                            Sczt = SC_gx(i)
                            GoTo ExitLine
                        ElseIf SC_state(i) = "已完成" Then
                            Sczt = SC_gx(i + 1)
                            GoTo ExitLine
                        End If
                    Next
                    Sczt = SC_gx(0)
                End If

            End With

ExitLine:
            scgxlc_Set_Sczt(djbh, "生产流程表", Sczt)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算生产流程表的当前工序错误！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(ReadRs) Then ReadRs.Close()
        End Try
    End Function

    Function scgxlc_Set_Sczt(ByVal djbh$, ByVal DJ_TYPE$, ByVal Sczt$) As Boolean
        ' A Nothing number returns False before any query runs. An empty Sczt is still written.
        If djbh Is Nothing Then
            Return False
        End If

        Try
            CNmain.RunSql("update 业务单据 set 生产状态 = '" & Sczt & "' , 状态更新日期='" & Now.ToString(OC_format_DateTime) & _
                          "' where 单据编号='" & djbh & "' and 业务类型='" & DJ_TYPE & "'")
            Return True
        Catch ex As Exception
            MessageBox.Show("更新【" & DJ_TYPE.ToString & "】 单据编号:" & djbh & "的生产状态 出错！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Derives the overall state of a 生产流程表 slip from its steps and stores it through
    ''' Ywdj_Set_DjZT. That call also writes the history entry and applies its cascades.
    ''' </summary>
    Function scgxlc_From_CompleteSLAndLastscgxztAndRksl_Update_Djzt(ByVal Djbh$) As Boolean
        Dim ReadRs As OleDbDataReader = Nothing

        Try
            Dim Sczt$ = "", rk_hgSl As Decimal = 0, rk_bhgSl As Decimal = 0, wc_hgSl As Decimal = 0, wc_bhgSl As Decimal = 0

            ' Sorted by id descending, so the single Read below takes the last step.
            SqlStr = "select * from 业务单据生产工序流程 where 单据编号='" & Djbh & "' order by id desc"

            If Not IsNothing(ReadRs) Then ReadRs.Close()
            CNmain.RunSql(SqlStr, ReadRs)

            If ReadRs.HasRows Then
                ReadRs.Read()

                Sczt = OC_DbFiledVal_Ret_StrVal(ReadRs!生产状态)
                rk_hgSl = OC_DbFiledVal_Ret_DecimalVal(ReadRs!到达合格数量)
                rk_bhgSl = OC_DbFiledVal_Ret_DecimalVal(ReadRs!到达不合格数量)
                wc_hgSl = OC_DbFiledVal_Ret_DecimalVal(ReadRs!完成合格数量)
                wc_bhgSl = OC_DbFiledVal_Ret_DecimalVal(ReadRs!完成不合格数量)
            End If

            ' The order of these checks matters. If the last step is already 已完成, that state is
            ' kept. Otherwise the slip counts as finished when some quantity has arrived and the
            ' completed quantity covers it; for example, arrived 80 + 20 = 100 and completed 95 +
            ' 5 = 100 gives 已完成. Failing that, any step not in 待生产 makes the slip 生产中.
            If Sczt = "已完成" Then
            ElseIf rk_hgSl + rk_bhgSl > 0 And (wc_hgSl + wc_bhgSl) >= (rk_hgSl + rk_bhgSl) Then
                Sczt = "已完成"
            Else
                ' With no steps at all, every quantity is 0, this query finds nothing, and the
                ' slip becomes 待生产.
                SqlStr = "select * from 业务单据生产工序流程 where 单据编号='" & Djbh & "' and 生产状态<>'待生产'"
                If Not IsNothing(ReadRs) Then ReadRs.Close()
                CNmain.RunSql(SqlStr, ReadRs)
                If ReadRs.HasRows Then
                    Sczt = "生产中"
                Else
                    Sczt = "待生产"
                End If
            End If

            ' The result of this call is not checked, so this function returns True even when the
            ' state update reports failure.
            Ywdj_Set_DjZT(Djbh, "生产流程表", Sczt, "", "")

            Return True
        Catch ex As Exception
            MessageBox.Show("根据生产状态、入库数量自动判断更新生产流程表的单据状态失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(ReadRs) Then ReadRs.Close()
        End Try
    End Function


    Function Ywdj_SendMessage_Add(ByVal ZB As _DJStruct_SendMessage) As Boolean
        Try
            SqlStr = "insert into [推送消息] (业务类型,单据编号,日期,推送部门,推送给业务,制单人,推送备注,推送接收人,推送接收日期) " & _
                 "values ("

            ' Nine placeholders, one per column, bound in the order of the arguments below.
            SqlStr += "?,?,?,?,?,?,?,?,?)"

            ywdj_pic.Db_Cmd(SqlStr, ZB.Ywlx, ZB.Djbh, ZB.Rq.ToString(OC_format_DateTime), ZB.souywlx, ZB.sendywlx, ZB.Zdr, ZB.Bz, ZB.Jsgh, ZB.Jsrq).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox("保存推送消息时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    Function Ywdj_SendMessage_Del(ByVal djbh$) As Boolean
        Try
            ' Removes every message with this number, whatever its 业务类型.
            SqlStr = "delete * from [推送消息] where 单据编号='" & djbh & "'"
            CNmain.RunSql(SqlStr)
            Return True
        Catch ex As Exception
            MsgBox("删除推送消息时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Function Skd_Fkd_Add(ByVal ZB As _DJStruct_Skd_Fkd) As Boolean
        Try
            SqlStr = "insert into [收付款单] (业务类型,单据编号,日期,单位类型,单位类型_单位编号" & _
                                    ",结算方式,结算金额,单据备注,经手人,机器编号,从预收款中扣除,单据金额,发票票号,发票类型,发票金额,开票日期) " & _
                 "values ("

            SqlStr += "?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

            ' Rq is passed as text formatted with OC_format_DateTime rather than as a date value.
            ' The 16 arguments map in order onto the 16 columns.
            ywdj_pic.Db_Cmd(SqlStr, ZB.Ywlx, ZB.Djbh, ZB.Rq.ToString(OC_format_DateTime), ZB.DwType, ZB.DwType_Dwbh,
                            ZB.Jsfs, ZB.Je, ZB.Bz, ZB.Jsr, ZB.Jqbh,
                            ZB.Dec_YSFkje, ZB.DjJe, ZB.FP_code, ZB.FP_lx, ZB.FP_je, ZB.FP_rq).ExecuteNonQuery()

            ' When MX is Nothing, only the header is saved. Each detail row runs as its own
            ' command, so a failure part way leaves the header and the earlier rows in place.
            If Not IsNothing(ZB.MX) Then
                For i = 0 To ZB.MX.GetUpperBound(0)
                    SqlStr = "insert into [收付款明细] (业务类型,单据编号,明细_单据类型,明细_单据编号,明细_日期" & _
                                                    ",明细_产品编号,明细_产品名称,明细_规格型号" & _
                                                    ",明细_数量,明细_金额" & _
                                                    ",明细_结款) " & _
                             "values ("

                    SqlStr += "?,?,?,?,?,?,?,?,?,?,?)"

                    With ZB.MX(i)
                        ' Every detail row takes the header's Ywlx and Djbh rather than its own
                        ' fields, which keeps the details tied to the header.
                        ywdj_pic.Db_Cmd(SqlStr, ZB.Ywlx, ZB.Djbh, .mx_djtype, .mx_djbh, .mx_rq, .mx_cpbh,
                                        .mx_cpmc, .mx_ggxh, .mx_sl, .mx_je, .mx_jk_flag).ExecuteNonQuery()
                    End With
                Next
            End If

            Return True
        Catch ex As Exception
            MsgBox("保存收付款单时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when no header matches, and also after an error message. Callers must check
    ''' for Nothing before using the result.
    ''' </summary>
    Function Skd_Fkd_read(ByVal ywlx$, ByVal djbh$) As _DJStruct_Skd_Fkd
        Dim ReadRs As OleDbDataReader = Nothing
        Dim iMax% = -1
        Try
            Dim ret As New _DJStruct_Skd_Fkd
            With ret

                SqlStr = "Select * from  [收付款单] where  业务类型='" & ywlx & "' and 单据编号='" & djbh & "'"
                If Not IsNothing(ReadRs) Then ReadRs.Close()
                CNmain.RunSql(SqlStr, ReadRs)
                ' Exit Function here returns Nothing instead of the partly built ret; the Finally
                ' block still closes the reader.
                If Not ReadRs.HasRows Then Exit Function
                ReadRs.Read()

                .Ywlx = ReadRs("业务类型").ToString
                .Djbh = ReadRs("单据编号").ToString
                .Rq = OC_DbFiledVal_Ret_DateVal(ReadRs("日期").ToString)
                .DwType = ReadRs("单位类型").ToString
                .DwType_Dwbh = ReadRs("单位类型_单位编号").ToString
                .Jsfs = ReadRs("结算方式").ToString
                .Je = OC_DbFiledVal_Ret_DecimalVal(ReadRs("结算金额").ToString)
                .Bz = ReadRs("单据备注").ToString
                .Jsr = ReadRs("经手人").ToString
                .Jqbh = ReadRs("机器编号").ToString
                .Dec_YSFkje = OC_DbFiledVal_Ret_DecimalVal(ReadRs("从预收款中扣除").ToString)
                .DjJe = OC_DbFiledVal_Ret_DecimalVal(ReadRs("单据金额").ToString)

                .DjJe = OC_DbFiledVal_Ret_DecimalVal(ReadRs("单据金额").ToString)
                .FP_code = ReadRs("发票票号").ToString
                .FP_lx = ReadRs("发票类型").ToString
                .FP_je = OC_DbFiledVal_Ret_DecimalVal(ReadRs("发票金额").ToString)
                .FP_rq = ReadRs("开票日期").ToString

                .MX = Nothing

                iMax = -1

                ' Details are read in id order, which keeps their insertion order. When there are
                ' none, MX stays Nothing rather than becoming an empty array.
                SqlStr = "Select * from  [收付款明细] where  业务类型='" & ywlx & "' and 单据编号='" & djbh & "' order by id"
                If Not IsNothing(ReadRs) Then ReadRs.Close()
                CNmain.RunSql(SqlStr, ReadRs)
                Do While ReadRs.Read
                    iMax += 1
                    ' ReDim Preserve grows the array by one per row, so after n rows MX has upper
                    ' bound n - 1.
                    ReDim Preserve .MX(iMax)
                    With .MX(iMax)
                        .Ywlx = ReadRs("业务类型").ToString
                        .Djbh = ReadRs("单据编号").ToString
                        .mx_djtype = ReadRs("明细_单据类型").ToString
                        .mx_djbh = ReadRs("明细_单据编号").ToString
                        .mx_rq = ReadRs("明细_日期").ToString
                        .mx_cpbh = ReadRs("明细_产品编号").ToString

                        .mx_cpmc = ReadRs("明细_产品名称").ToString
                        .mx_ggxh = ReadRs("明细_规格型号").ToString

                        .mx_sl = OC_DbFiledVal_Ret_DecimalVal(ReadRs("明细_数量").ToString)
                        .mx_je = OC_DbFiledVal_Ret_DecimalVal(ReadRs("明细_金额").ToString)
                        .mx_jk_flag = OC_DbFiledVal_Ret_BooleanVal(ReadRs("明细_结款").ToString)
                    End With
                Loop


            End With
            Return ret
        Catch ex As Exception
            MsgBox("读取收付款单时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(ReadRs) Then ReadRs.Close()
        End Try
    End Function
End Module

End Namespace
