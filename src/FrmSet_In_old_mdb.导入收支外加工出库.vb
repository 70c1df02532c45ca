' Imports records from an older database into the current books, covering other income, expense
' payments and outsourced-processing outbound documents. Each importer counts its source
' documents, appends a progress row to the form's dt table and moves dgv onto it. It then walks
' the documents, updating that row's 进度 cell and yielding to the message loop every tenth one. For
' each document it builds a header struct and a detail array, saves them through
' MyDJ.Mdl_金额_收款单_付款单, and then writes a matching fund-ledger entry through JEB_Add. The
' form-level dt, dr and dgv are shared across the class; on the first exception an importer shows
' a message box and returns False.
Imports lanrinia.MyProg.Mdl_公共子程序

Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups 其它收入 rows by 系统单据号 so that each distinct number becomes one document with one detail
    ''' line per row. The header fields are taken from that number's first row.
    ''' </summary>
    Private Function IN_Yw_qtsr(ByVal olddb As MyDB) As Boolean
        Dim js As Integer = 0
        Dim tmpJyb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb

        Dim yw_jeb_dr As OleDb.OleDbDataReader = Nothing
        Dim yw_dr As OleDb.OleDbDataReader = Nothing
        Dim mx_dr As OleDb.OleDbDataReader = Nothing

        Dim mx_count As Integer = 0
        Try
            Dim msg As String = ""
            ' The total is the number of distinct document numbers, not rows, so the 总数 column
            ' matches the number of outer-loop passes.
            olddb.RunSql("select count(*) as recnum from ( select distinct 系统单据号  from 其它收入 ) ", mx_dr)
            mx_dr.Read()

            ' dr and dt here are the form's shared progress row and table; each import adds one
            ' new row and later updates only the last grid row.
            dr = dt.NewRow
            dr("项目") = "导入其它收入"
            dr("总数") = mx_dr.Item("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            ' Selecting the new row keeps the current import visible in the grid while it runs.
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            js = 0


            Dim tmpDjb As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc


            Dim tmpMxb() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc_MX

            If Not IsNothing(yw_jeb_dr) Then yw_jeb_dr.Close()
            ' Ordering by 系统单据号 makes documents import in ascending number order.
            olddb.RunSql("select distinct 系统单据号 from 其它收入  order by 系统单据号 ", yw_jeb_dr)
            Do While yw_jeb_dr.Read
                js = js + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = js
                ' Yields every tenth document: for js=20, 20/10=2 equals Int(2), so DoEvents runs;
                ' for js=15, 1.5 differs from 1, so it is skipped.
                If js / 10 = Int(js / 10) Then Application.DoEvents()

                If Not IsNothing(mx_dr) Then mx_dr.Close()
                ' mx_dr is reused as the header reader; its earlier reader for the count query is
                ' closed just above before RunSql reassigns it.
                olddb.RunSql("select top 1 * from 其它收入 where 系统单据号=" & yw_jeb_dr.Item("系统单据号"), mx_dr)

                tmpDjb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc
                tmpMxb = Nothing

                If Not IsNothing(yw_dr) Then
                    yw_dr.Close()
                End If
                ' Ordering by id keeps the detail lines in their source order.
                olddb.RunSql("select * from 其它收入 where 系统单据号=" & yw_jeb_dr.Item("系统单据号") & " order by id ", yw_dr)
                ' A number with no rows is skipped without saving, but it has already been counted
                ' in 进度.
                If yw_dr.HasRows = False Then
                    GoTo Label_YW_Qtsr_next
                End If


                '其它收入单据
                tmpDjb.Ywlx = "其它收入"
                ' The header row is read only after the detail check passes; all header fields
                ' below come from this single row.
                mx_dr.Read()
                tmpDjb.Djbh = "QT" & mx_dr("系统单据号").ToString
                tmpDjb.DwType = mx_dr("单位类型")
                tmpDjb.DwType_Dwbh = CStr(mx_dr("单位编号"))
                tmpDjb.ZF = False
                tmpDjb.Already_SH_Flag = True
                ' Only the date part of 日期 is kept, and the time is fixed at 00:00:01. For
                ' example, a 日期 with an afternoon time becomes that day at 00:00:01.
                tmpDjb.Rq = CType(mx_dr("日期"), Date).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                tmpDjb.Jsr = CStr(mx_dr("经办人"))
                tmpDjb.Zdr = OC_DbFiledVal_Ret_StrVal(mx_dr("制单人"))
                tmpDjb.Fp_code = CStr(mx_dr("单据号"))
                tmpDjb.DK_flag = False
                tmpDjb.sfkd_djbh = ""
                tmpDjb.fp_lx = ""
                tmpDjb.fp_rq = ""
                tmpDjb.Djbz = OC_DbFiledVal_Ret_StrVal(mx_dr("备注"))
                tmpDjb.Jqbh = OC_Curr_jqbh
                tmpDjb.Hjje = OC_DbFiledVal_Ret_DecimalVal(mx_dr("合计金额"))
                tmpDjb.Jsfs = CStr(mx_dr("结算方式"))
                tmpDjb.Dj_State = ""


                ' Starting at -1 makes the first ReDim Preserve create index 0, so after n rows
                ' tmpMxb has upper bound n-1.
                mx_count = -1


                Do While yw_dr.Read = True

                    mx_count = mx_count + 1
                    ' The array grows by one slot per row and keeps earlier entries; tmpMxb was
                    ' reset to Nothing for this document.
                    ReDim Preserve tmpMxb(mx_count)

                    '其它收入_收款单明细
                    tmpMxb(mx_count).Ywlx = tmpDjb.Ywlx
                    tmpMxb(mx_count).Djbh = tmpDjb.Djbh
                    tmpMxb(mx_count).LB = CStr(yw_dr("收入类别"))
                    tmpMxb(mx_count).Je = OC_DbFiledVal_Ret_DecimalVal(yw_dr("金额"))
                    tmpMxb(mx_count).Bz = CStr(yw_dr("摘要"))

                Loop

                ' The header and all its detail lines are saved together before the ledger entry
                ' is built from the same header values.
                MyDJ.Mdl_金额_收款单_付款单.Qtsr_Fyzc_Add(tmpDjb, tmpMxb)
                tmpJyb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb


                '资金帐单据
                With tmpJyb
                    .Ywlx = tmpDjb.Ywlx
                    .Djbh = tmpDjb.Djbh
                    .Rq = tmpDjb.Rq
                    .DwType = tmpDjb.DwType
                    .DwType_Dwbh = tmpDjb.DwType_Dwbh
                    .Bz = tmpDjb.Djbz
                    .Jsfs = tmpDjb.Jsfs
                    .Jsr = tmpDjb.Jsr
                    .Jqbh = tmpDjb.Jqbh
                    .Bz = tmpDjb.Djbz

                    ' For other income, a 客户 document gets a negative amount and a 供应商 document a
                    ' positive one. With Hjje 100 that gives -100 and 100; any other unit type
                    ' leaves Je as newly constructed.
                    Select Case .DwType
                        Case "客户"
                            .Je = -tmpDjb.Hjje

                        Case "供应商"
                            .Je = tmpDjb.Hjje

                    End Select
                    ' One ledger entry is written per imported document, after its detail save.
                    MyDJ.Mdl_金额_收款单_付款单.JEB_Add(tmpJyb, True)

                End With

Label_YW_Qtsr_next:
            Loop

            ' Reached only after every distinct number has been processed; each reader is closed
            ' in Finally on both paths.
            Return True
        Catch ex As Exception
            ' Any failure ends the whole import at that document, and the caller receives False.
            MessageBox.Show("导入【其它收入】失败！" & vbCrLf & ex.Message)
            Return False

        Finally
            ' Each reader is closed only if it was ever opened, so a failure on the very first
            ' query is also handled.
            If Not IsNothing(yw_jeb_dr) Then
                yw_jeb_dr.Close()
            End If
            If Not IsNothing(mx_dr) Then
                mx_dr.Close()
            End If
            If Not IsNothing(yw_dr) Then
                yw_dr.Close()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Mirrors IN_Yw_qtsr for 费用支出, using the FY prefix, the 费用类别 column and the opposite ledger
    ''' sign.
    ''' </summary>
    Private Function IN_Yw_fyzc(ByVal olddb As MyDB) As Boolean
        Dim js As Integer = 0
        Dim tmpJyb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb

        Dim yw_jeb_dr As OleDb.OleDbDataReader = Nothing
        Dim yw_dr As OleDb.OleDbDataReader = Nothing
        Dim mx_dr As OleDb.OleDbDataReader = Nothing

        Dim mx_count As Integer = 0
        Try
            Dim msg As String = ""
            ' Counts distinct document numbers so that 总数 matches the number of documents
            ' imported.
            olddb.RunSql("select count(*) as recnum from ( select distinct 系统单据号  from 费用支出 ) ", mx_dr)
            mx_dr.Read()

            dr = dt.NewRow
            dr("项目") = "导入费用支出"
            dr("总数") = mx_dr.Item("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            js = 0


            Dim tmpDjb As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc


            Dim tmpMxb() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc_MX

            If Not IsNothing(yw_jeb_dr) Then yw_jeb_dr.Close()
            olddb.RunSql("select distinct 系统单据号 from 费用支出  order by 系统单据号 ", yw_jeb_dr)
            Do While yw_jeb_dr.Read
                js = js + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = js
                If js / 10 = Int(js / 10) Then Application.DoEvents()

                If Not IsNothing(mx_dr) Then mx_dr.Close()
                olddb.RunSql("select top 1 * from 费用支出 where 系统单据号=" & yw_jeb_dr.Item("系统单据号"), mx_dr)
                ' Unlike the income importer, the header row is read before the detail check,
                ' which makes no difference to what is saved.
                mx_dr.Read()
                tmpDjb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc
                tmpMxb = Nothing

                If Not IsNothing(yw_dr) Then
                    yw_dr.Close()
                End If
                olddb.RunSql("select * from 费用支出 where 系统单据号=" & yw_jeb_dr.Item("系统单据号") & " order by id ", yw_dr)
                If yw_dr.HasRows = False Then
                    GoTo Label_YW_fyzc_next
                End If


                '费用支出单据
                tmpDjb.Ywlx = "费用支出"
                ' The FY prefix separates these numbers from income documents built from the same
                ' numeric sequence with QT.
                tmpDjb.Djbh = "FY" & mx_dr("系统单据号").ToString
                tmpDjb.DwType = mx_dr("单位类型")
                tmpDjb.DwType_Dwbh = CStr(mx_dr("单位编号"))
                tmpDjb.ZF = False
                tmpDjb.Already_SH_Flag = True
                tmpDjb.Rq = CType(mx_dr("日期"), Date).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                tmpDjb.Jsr = CStr(mx_dr("经办人"))
                tmpDjb.Zdr = OC_DbFiledVal_Ret_StrVal(mx_dr("制单人"))
                tmpDjb.Fp_code = CStr(mx_dr("单据号"))
                tmpDjb.DK_flag = False
                tmpDjb.sfkd_djbh = ""
                tmpDjb.fp_lx = ""
                tmpDjb.fp_rq = ""
                tmpDjb.Djbz = OC_DbFiledVal_Ret_StrVal(mx_dr("备注"))
                tmpDjb.Jqbh = OC_Curr_jqbh
                tmpDjb.Hjje = OC_DbFiledVal_Ret_DecimalVal(mx_dr("合计金额"))
                tmpDjb.Jsfs = CStr(mx_dr("结算方式"))
                tmpDjb.Dj_State = ""


                mx_count = -1


                Do While yw_dr.Read = True

                    mx_count = mx_count + 1
                    ReDim Preserve tmpMxb(mx_count)


                    '费用支出明细
                    tmpMxb(mx_count).Ywlx = tmpDjb.Ywlx
                    tmpMxb(mx_count).Djbh = tmpDjb.Djbh
                    tmpMxb(mx_count).LB = CStr(yw_dr("费用类别"))
                    tmpMxb(mx_count).Je = OC_DbFiledVal_Ret_DecimalVal(yw_dr("金额"))
                    tmpMxb(mx_count).Bz = CStr(yw_dr("摘要"))

                Loop

                MyDJ.Mdl_金额_收款单_付款单.Qtsr_Fyzc_Add(tmpDjb, tmpMxb)
                tmpJyb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb


                '资金帐单据
                With tmpJyb
                    .Ywlx = tmpDjb.Ywlx
                    .Djbh = tmpDjb.Djbh
                    .Rq = tmpDjb.Rq
                    .DwType = tmpDjb.DwType
                    .DwType_Dwbh = tmpDjb.DwType_Dwbh
                    .Bz = tmpDjb.Djbz
                    .Jsfs = tmpDjb.Jsfs
                    .Jsr = tmpDjb.Jsr
                    .Jqbh = tmpDjb.Jqbh

                    ' Signs are reversed from other income: 客户 gives +Hjje and 供应商 gives -Hjje, so
                    ' with Hjje 100 a supplier expense records -100.
                    Select Case .DwType
                        Case "客户"
                            .Je = tmpDjb.Hjje

                        Case "供应商"
                            .Je = -tmpDjb.Hjje

                    End Select
                    ' Written after Qtsr_Fyzc_Add, so the ledger entry follows the saved document.
                    MyDJ.Mdl_金额_收款单_付款单.JEB_Add(tmpJyb, True)

                End With

Label_YW_fyzc_next:
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【费用支出】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(yw_jeb_dr) Then
                yw_jeb_dr.Close()
            End If
            If Not IsNothing(mx_dr) Then
                mx_dr.Close()
            End If
            If Not IsNothing(yw_dr) Then
                yw_dr.Close()
            End If
        End Try


    End Function
    ''' <summary>
    ''' Imports non-voided 外加工出库单 rows from 出库单 as business documents, posting stock movements and a
    ''' ledger entry for each one.
    ''' </summary>
    Private Function IN_Yw_wjgckd(ByVal olddb As MyDB) As Boolean
        Dim js As Integer = 0
        ' This local dr shadows the form's dr, which is why the progress row below is reached
        ' through Me.dr.
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim mx_dr As OleDb.OleDbDataReader = Nothing

        Dim mx_count As Integer = 0
        Dim msg As String
        Try
            msg = ""
            ' The count uses the same filter as the main query, so 总数 matches the number of loop
            ' passes.
            olddb.RunSql("select count(*) as recnum from 出库单 where 状态<>'作废' and 单据类别='外加工出库单'  ", dr)
            dr.Read()

            ' Me.dr is the form-level progress row, distinct from the local data reader named dr.
            Me.dr = dt.NewRow
            Me.dr("项目") = "导入外加工出库单"
            Me.dr("总数") = dr.Item("recnum")
            Me.dr("进度") = 0
            dt.Rows.Add(Me.dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            js = 0

            Dim tmpDjb As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB

            Dim tmpMxb() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX


            If Not IsNothing(dr) Then dr.Close()
            ' Here each 出库单 row is already one document, so no grouping is needed, unlike the two
            ' importers above.
            olddb.RunSql("select * from 出库单 where 状态<>'作废' and 单据类别='外加工出库单' order by id ", dr)
            Do While dr.Read
                js = js + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = js
                If js / 10 = Int(js / 10) Then Application.DoEvents()

                tmpDjb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                ' Ywdj_Zb_Init runs on the fresh struct before any fields are set, so the
                ' assignments below override its defaults.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(tmpDjb)
                tmpMxb = Nothing

                If Not IsNothing(mx_dr) Then
                    mx_dr.Close()
                End If
                ' 单据编号 is quoted with single quotes doubled, so a number containing an apostrophe
                ' still forms a valid SQL string.
                olddb.RunSql("select * from 出库单明细 where 单据编号='" & Replace(dr("单据编号").ToString, "'", "''") & "' order by id ", mx_dr)
                If mx_dr.HasRows = False Then
                    GoTo Label_YW_wjgckd_next
                End If


                '外加工出库单
                tmpDjb.Ywlx = "外加工出库单"
                tmpDjb.Djbh = "WC" & dr("单据编号")
                tmpDjb.Dwbh = dr("客户编号")
                tmpDjb.Dwlx = "供应商"
                tmpDjb.ZF = False
                tmpDjb.Already_SH_Flag = True
                ' A 退货 value of exactly 退货 marks the document as a return; any other value imports
                ' it as a normal outbound document.
                tmpDjb.TH = IIf(dr("退货") = "退货", True, False)
                tmpDjb.rq = CType(dr("日期"), Date).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                tmpDjb.ck = dr("出货仓库")
                tmpDjb.Jsr = OC_DbFiledVal_Ret_StrVal(dr("经手人"))
                tmpDjb.Dj_State = OC_DbFiledVal_Ret_StrVal(dr("状态"))
                tmpDjb.Scrw_Djbh = OC_DbFiledVal_Ret_StrVal(dr("生产任务单据编号"))
                tmpDjb.Jqbh = OC_Curr_jqbh
                tmpDjb.Zdr = OC_DbFiledVal_Ret_StrVal(dr("制单人"))
                tmpDjb.djbz = OC_DbFiledVal_Ret_StrVal(dr("备注"))
                tmpDjb.Hjsl = OC_DbFiledVal_Ret_DecimalVal(dr("合计数量"))
                tmpDjb.Hjje = OC_DbFiledVal_Ret_DecimalVal(dr("合计金额"))
                tmpDjb.Hjzl = 0
                ' The cost total is set equal to the amount total, and each line below does the
                ' same with cbdj and cbje.
                tmpDjb.Hjcbje = tmpDjb.Hjje


                ' As in the other importers, -1 makes the first detail land at index 0.
                mx_count = -1

                Do While mx_dr.Read = True

                    mx_count = mx_count + 1
                    ReDim Preserve tmpMxb(mx_count)

                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(tmpMxb(mx_count))
                    tmpMxb(mx_count).djbh = tmpDjb.Djbh
                    tmpMxb(mx_count).Ywlx = tmpDjb.Ywlx
                    tmpMxb(mx_count).Already_SH_Flag = True
                    '外加工出库单明细
                    tmpMxb(mx_count).Cpbh = mx_dr("产品编号")
                    tmpMxb(mx_count).Sl = OC_DbFiledVal_Ret_DecimalVal(mx_dr("数量"))
                    tmpMxb(mx_count).Dj = OC_DbFiledVal_Ret_DecimalVal(mx_dr("单价"))
                    tmpMxb(mx_count).ZK = 1
                    tmpMxb(mx_count).SuiLi = 0
                    tmpMxb(mx_count).je = OC_DbFiledVal_Ret_DecimalVal(mx_dr("金额"))
                    tmpMxb(mx_count).Bz = OC_DbFiledVal_Ret_StrVal(mx_dr("备注"))
                    tmpMxb(mx_count).Pc = OC_DbFiledVal_Ret_StrVal(mx_dr("批次"))
                    tmpMxb(mx_count).XLH = ""
                    tmpMxb(mx_count).DD_Djbh = OC_DbFiledVal_Ret_StrVal(mx_dr("明细订单单据编号"))


                    ' The cost price and cost amount copy the line's own price and amount.
                    tmpMxb(mx_count).cbdj = tmpMxb(mx_count).Dj
                    tmpMxb(mx_count).cbje = tmpMxb(mx_count).je
                    tmpMxb(mx_count).Dpzl = 0
                    tmpMxb(mx_count).Zlxj = 0
                Loop

                ' The document is saved first; the stock loop below then reads the same tmpMxb
                ' lines.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(tmpDjb, tmpMxb, Nothing)

                ' tmpMxb is never Nothing here, because documents without detail rows jumped past
                ' this point.
                For mx_count = 0 To UBound(tmpMxb)
                    SP.Kcdtb.Ywlx = tmpDjb.Ywlx
                    SP.Kcdtb.Djbh = tmpDjb.Djbh
                    SP.Kcdtb.Dwlx = tmpDjb.Dwlx
                    SP.Kcdtb.Dwlx_dwbh = tmpDjb.Dwbh
                    SP.Kcdtb.Dwlx_dwmc = Gys.Get_Gys_Mc(SP.Kcdtb.Dwlx_dwbh)
                    SP.Kcdtb.Rq = tmpDjb.rq
                    SP.Kcdtb.Ck = tmpDjb.ck
                    SP.Kcdtb.Cpbh = tmpMxb(mx_count).Cpbh
                    ' Outbound quantity and amounts are negated unless the document is a return.
                    ' For example, Sl 5 posts -5 normally and +5 on a return; Je and Cbje follow
                    ' the same rule.
                    SP.Kcdtb.Sl = tmpMxb(mx_count).Sl * IIf(tmpDjb.TH = False, -1, 1)
                    SP.Kcdtb.Dj = tmpMxb(mx_count).Dj
                    SP.Kcdtb.Je = tmpMxb(mx_count).je * IIf(tmpDjb.TH = False, -1, 1)
                    SP.Kcdtb.Cbdj = tmpMxb(mx_count).cbdj
                    SP.Kcdtb.Cbje = tmpMxb(mx_count).cbje * IIf(tmpDjb.TH = False, -1, 1)
                    SP.Kcdtb.Gh = tmpDjb.Zdr
                    SP.Kcdtb.Jqbh = tmpDjb.Jqbh
                    SP.Kcdtb.PC = tmpMxb(mx_count).Pc
                    ' Stock movements are written line by line once the document itself is added.
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next
                ' The ledger amount is Hjje negated for a normal document and positive for a
                ' return, so Hjje 200 gives -200 unless TH is set. Settlement is fixed as 现金, and
                ' the handler is the document's 制单人.
                MyDJ.Mdl_金额_收款单_付款单.JEB_Add(New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb With {.Djbh = tmpDjb.Djbh, .DwType = tmpDjb.Dwlx, .DwType_Dwbh = tmpDjb.Dwbh, .Je = tmpDjb.Hjje * IIf(tmpDjb.TH = False, -1, 1), .Jqbh = tmpDjb.Jqbh, .Jsfs = "现金", .Jsr = tmpDjb.Zdr, .Rq = tmpDjb.rq, .Ywlx = "外加工出库单", .Bz = tmpDjb.djbz}, True)

Label_YW_wjgckd_next:
            Loop

            ' Reached after every non-voided outbound document has been processed.
            Return True
        Catch ex As Exception
            MessageBox.Show("导入【外加工出库单】失败！" & vbCrLf & ex.Message)
            Return False

        Finally
            ' The local reader dr is closed here; the form-level Me.dr row is not affected.
            If Not IsNothing(dr) Then
                dr.Close()
            End If

            If Not IsNothing(mx_dr) Then
                mx_dr.Close()
            End If
        End Try
    End Function
End Class
