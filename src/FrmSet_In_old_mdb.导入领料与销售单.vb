' Copies non-voided outbound slips from an older OLE DB database into the current document store,
' one routine for material requisitions and one for sales slips. Each routine counts the matching
' headers, adds a progress row to the form's shared dt table shown in dgv, and then walks the
' headers in id order. For each header it reads that slip's detail lines, fills header and line
' structures, and saves them with Ywdj_Add. It then posts one signed stock movement per line
' through the shared SP.Kcdtb structure. The sales routine also records the slip's amount with
' JEB_Add.
Imports System.Data.OleDb

Imports lanrinia.MyProg


Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports 领料单 slips as "领料出库单" documents; returns True when every header was processed and
    ''' False after showing the first exception's message, at which point the loop stops and nothing
    ''' here undoes headers already saved.
    ''' </summary>
    Private Function IN_Yw_lld(olddb As MyDB) As Boolean
        Dim rs As OleDbDataReader = Nothing
        Dim rs1 As OleDbDataReader = Nothing
        Dim i As Integer = 0
        Dim rcx As Integer = 0
        Try
            Dim sql As String = ""

            ' The count query uses the same filter as the data query below, so 总数 matches the
            ' number of headers the loop will visit, including any that are later skipped for
            ' having no lines.
            olddb.RunSql("select count(*) as recnum from 出库单 where 状态<>'作废' and 单据类别='领料单'  ", rs)
            rs.Read()

            ' dr and dt are form-level state shared with other import steps; each step appends its
            ' own row, and the loop updates only the last grid row, so this row must be added
            ' before the loop starts.
            dr = dt.NewRow
            dr("项目") = "导入领料单"
            dr("总数") = rs("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            rcx = 0
            ' The reader must be closed before rs is reused for the header query.
            If Not IsNothing(rs) Then rs.Close()

            olddb.RunSql("select * from 出库单 where 状态<>'作废' and 单据类别='领料单' order by id ", rs)

            Do While rs.Read()
                rcx += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = rcx

                ' Yields to the UI only when rcx is a multiple of 10, for example 20/10 = 2 =
                ' Int(2), so the grid repaints without slowing every record.
                If rcx / 10 = Int(rcx / 10) Then Application.DoEvents()

                '保存主表 DJZBJz
                Dim _DJZB As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(_DJZB)
                Dim _DJMX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

                ' rs1 is reused for each header's detail query, so the previous header's reader is
                ' closed first.
                If Not IsNothing(rs1) Then rs1.Close()
                ' Single quotes in the old document number are doubled so the literal stays well
                ' formed, for example A'1 becomes 'A''1'.
                olddb.RunSql("select * from 出库单明细 where 单据编号='" & rs("单据编号").ToString().Replace("'", "''") & "' order by id ", rs1)
                ' Headers with no detail lines are skipped before anything is saved, which also
                ' guarantees _DJMX holds at least one element when UBound is called later.
                If rs1.HasRows = False Then
                    Continue Do
                End If

                _DJZB.Ywlx = "领料出库单"
                ' The new document number is the old one with an "LL" prefix, so slips from the
                ' two categories in the shared 出库单 table cannot collide.
                _DJZB.Djbh = "LL" & rs("单据编号")
                _DJZB.Dwbh = ""
                _DJZB.Dwlx = ""
                _DJZB.ZF = False  '是否作废：False：否，True：是
                _DJZB.Already_SH_Flag = True  '表示直接审核
                ' A slip counts as a return only when 退货 holds exactly "退货"; this flag later
                ' decides the sign of every stock posting.
                _DJZB.TH = IIf(rs("退货") = "退货", True, False)
                ' Keeps only the calendar date and fixes the time at 00:00:01, dropping any time
                ' of day stored in the old record.
                _DJZB.rq = CDate(CDate(rs("日期")).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01")
                _DJZB.ck = rs("出货仓库")
                _DJZB.Jsr = MyProg.OC_DbFiledVal_Ret_StrVal(rs("经手人"))
                _DJZB.Dj_State = MyProg.OC_DbFiledVal_Ret_StrVal(rs("状态"))
                ' The requisitioner is taken from the old 客户编号 column, and the unit fields stay
                ' empty because a requisition has no customer.
                _DJZB.Llr = MyProg.OC_DbFiledVal_Ret_StrVal(rs("客户编号"))
                _DJZB.Lycj = MyProg.OC_DbFiledVal_Ret_StrVal(rs("车间名称"))
                _DJZB.Jqbh = Mdl_全局变量.OC_Curr_jqbh
                _DJZB.Zdr = MyProg.OC_DbFiledVal_Ret_StrVal(rs("制单人"))
                _DJZB.djbz = MyProg.OC_DbFiledVal_Ret_StrVal(rs("备注"))
                _DJZB.Hjsl = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs("合计数量"))
                _DJZB.Hjje = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs("合计金额"))
                _DJZB.Hjzl = 0
                ' Cost totals are copied from sale amounts, so cost equals amount for imported
                ' slips.
                _DJZB.Hjcbje = _DJZB.Hjje
                _DJZB.Scrw_Djbh = MyProg.OC_DbFiledVal_Ret_StrVal(rs("生产任务单据编号"))


                ' i starts at -1 so the first line lands at index 0; ReDim Preserve grows the
                ' array by one element per line read.
                i = -1
                While rs1.Read()
                    i += 1
                    ReDim Preserve _DJMX(i)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(_DJMX(i))
                    _DJMX(i).djbh = _DJZB.Djbh
                    _DJMX(i).Ywlx = _DJZB.Ywlx
                    _DJMX(i).Already_SH_Flag = True  '表示直接审核
                    _DJMX(i).Cpbh = rs1("产品编号")
                    _DJMX(i).Sl = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("数量"))
                    _DJMX(i).Dj = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("单价"))
                    _DJMX(i).je = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("金额"))
                    _DJMX(i).Bz = MyProg.OC_DbFiledVal_Ret_StrVal(rs1("备注"))

                    _DJMX(i).Pc = MyProg.OC_DbFiledVal_Ret_StrVal(rs1("批次"))

                    ' Per-line cost price and cost amount mirror the line's price and amount,
                    ' matching the header cost total above.
                    _DJMX(i).cbdj = _DJMX(i).Dj
                    _DJMX(i).cbje = _DJMX(i).je
                    _DJMX(i).Dpzl = 0
                    _DJMX(i).Zlxj = 0

                End While

                ' Header and lines are saved together before any stock posting.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(_DJZB, _DJMX, Nothing)

                ' SP.Kcdtb is a single shared structure overwritten field by field for each line,
                ' so every field the posting needs is set on each pass.
                For i = 0 To UBound(_DJMX)
                    SP.Kcdtb.Ywlx = _DJZB.Ywlx
                    SP.Kcdtb.Djbh = _DJZB.Djbh
                    SP.Kcdtb.Dwlx = ""
                    SP.Kcdtb.Dwlx_dwbh = ""
                    SP.Kcdtb.Dwlx_dwmc = ""
                    SP.Kcdtb.Rq = _DJZB.rq
                    SP.Kcdtb.Ck = _DJZB.ck
                    SP.Kcdtb.Cpbh = _DJMX(i).Cpbh
                    ' Normal outbound slips post negative stock and returns post positive: a line
                    ' with Sl 5 posts -5 when TH is False and +5 when TH is True, and Je and Cbje
                    ' follow the same sign.
                    SP.Kcdtb.Sl = _DJMX(i).Sl * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Dj = _DJMX(i).Dj
                    SP.Kcdtb.Je = _DJMX(i).je * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Cbdj = _DJMX(i).cbdj
                    SP.Kcdtb.Cbje = _DJMX(i).cbje * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Gh = _DJZB.Zdr
                    SP.Kcdtb.Jqbh = _DJZB.Jqbh
                    SP.Kcdtb.PC = _DJMX(i).Pc
                    ' Stock entries are posted only after the order and its lines are saved at
                    ' Ywdj_Add.
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            Loop

            ' True means the header query was read to the end.
            Return True

        Catch ex As Exception
            MessageBox.Show("导入【领料单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Both readers are closed whether the import finishes or fails.
            If Not IsNothing(rs) Then rs.Close()
            If Not IsNothing(rs1) Then rs1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Imports 销售单 slips as "销售出库单" documents with the customer as the counter-party, posting stock
    ''' the same way as the requisition import and also writing one amount record per slip.
    ''' </summary>
    Private Function IN_Yw_xsd(olddb As MyDB) As Boolean
        Dim rs As OleDbDataReader = Nothing
        Dim rs1 As OleDbDataReader = Nothing
        Dim i As Integer = 0
        Dim rcx As Integer = 0
        Try
            Dim sql As String = ""

            ' The filter differs from the requisition import only in 单据类别, so both routines read
            ' disjoint sets of rows from the same tables.
            olddb.RunSql("select count(*) as recnum from 出库单 where 状态<>'作废' and 单据类别='销售单'  ", rs)
            rs.Read()

            dr = dt.NewRow
            dr("项目") = "导入销售单"
            dr("总数") = rs("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            rcx = 0
            If Not IsNothing(rs) Then rs.Close()

            olddb.RunSql("select * from 出库单 where 状态<>'作废' and 单据类别='销售单' order by id ", rs)

            Do While rs.Read()
                rcx += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = rcx

                If rcx / 10 = Int(rcx / 10) Then Application.DoEvents()

                '保存主表 DJZBJz
                Dim _DJZB As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(_DJZB)
                Dim _DJMX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

                If Not IsNothing(rs1) Then rs1.Close()
                olddb.RunSql("select * from 出库单明细 where 单据编号='" & rs("单据编号").ToString().Replace("'", "''") & "' order by id ", rs1)
                If rs1.HasRows = False Then
                    Continue Do
                End If

                _DJZB.Ywlx = "销售出库单"
                ' The "XC" prefix separates imported sales numbers from the "LL" requisition
                ' numbers built from the same source table.
                _DJZB.Djbh = "XC" & rs("单据编号")
                ' The customer number becomes the counter-party, and Dwlx "客户" tells later stock
                ' and amount records what kind of unit it is.
                _DJZB.Dwbh = rs("客户编号")
                _DJZB.Dwlx = "客户"
                _DJZB.ZF = False  '是否作废：False：否，True：是
                _DJZB.Already_SH_Flag = True  '表示直接审核
                _DJZB.TH = IIf(rs("退货") = "退货", True, False)
                _DJZB.rq = CDate(CDate(rs("日期")).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01")
                _DJZB.ck = rs("出货仓库")
                _DJZB.Jsr = MyProg.OC_DbFiledVal_Ret_StrVal(rs("经手人"))
                _DJZB.Dj_State = MyProg.OC_DbFiledVal_Ret_StrVal(rs("状态"))
                _DJZB.Jqbh = Mdl_全局变量.OC_Curr_jqbh
                _DJZB.Zdr = MyProg.OC_DbFiledVal_Ret_StrVal(rs("制单人"))
                _DJZB.djbz = MyProg.OC_DbFiledVal_Ret_StrVal(rs("备注"))
                _DJZB.Scrw_Djbh = MyProg.OC_DbFiledVal_Ret_StrVal(rs("生产任务单据编号"))
                _DJZB.Hjsl = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs("合计数量"))
                _DJZB.Hjje = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs("合计金额"))
                _DJZB.Hjzl = 0
                _DJZB.Hjcbje = _DJZB.Hjje

                i = -1
                While rs1.Read()
                    i += 1
                    ReDim Preserve _DJMX(i)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(_DJMX(i))
                    _DJMX(i).djbh = _DJZB.Djbh
                    _DJMX(i).Ywlx = _DJZB.Ywlx
                    _DJMX(i).Already_SH_Flag = True  '表示直接审核
                    _DJMX(i).Cpbh = rs1("产品编号")
                    _DJMX(i).Sl = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("数量"))
                    _DJMX(i).Dj = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("单价"))
                    ' Discount factor 1 and tax rate 0 keep the imported amount as read instead of
                    ' recomputing it from price.
                    _DJMX(i).ZK = 1
                    _DJMX(i).SuiLi = 0
                    _DJMX(i).je = MyProg.OC_DbFiledVal_Ret_DecimalVal(rs1("金额"))
                    ' Both PD fields are seeded with the unit price.
                    _DJMX(i).PD_ykje = _DJMX(i).Dj
                    _DJMX(i).PD_Qje = _DJMX(i).Dj
                    _DJMX(i).Bz = MyProg.OC_DbFiledVal_Ret_StrVal(rs1("备注"))
                    _DJMX(i).Pc = MyProg.OC_DbFiledVal_Ret_StrVal(rs1("批次"))
                    _DJMX(i).XLH = ""
                    _DJMX(i).DD_Djbh = MyProg.OC_DbFiledVal_Ret_StrVal(rs1("明细订单单据编号"))  '用于与订单的关联，否则无法用订单生成销售单
                    _DJMX(i).cbdj = _DJMX(i).Dj
                    _DJMX(i).cbje = _DJMX(i).je
                    _DJMX(i).Dpzl = 0
                    _DJMX(i).Zlxj = 0
                End While

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(_DJZB, _DJMX, Nothing)

                For i = 0 To UBound(_DJMX)
                    SP.Kcdtb.Ywlx = _DJZB.Ywlx
                    SP.Kcdtb.Djbh = _DJZB.Djbh
                    SP.Kcdtb.Dwlx = _DJZB.Dwlx
                    SP.Kcdtb.Dwlx_dwbh = _DJZB.Dwbh
                    ' The customer name is looked up once per line, even though it is the same for
                    ' every line of one slip.
                    SP.Kcdtb.Dwlx_dwmc = Kh.Get_kh_Mc(SP.Kcdtb.Dwlx_dwbh)
                    SP.Kcdtb.Rq = _DJZB.rq
                    SP.Kcdtb.Ck = _DJZB.ck
                    SP.Kcdtb.Cpbh = _DJMX(i).Cpbh
                    ' The same sign rule as requisitions applies: non-return sales reduce stock,
                    ' returns add it back.
                    SP.Kcdtb.Sl = _DJMX(i).Sl * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Dj = _DJMX(i).Dj
                    SP.Kcdtb.Je = _DJMX(i).je * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Cbdj = _DJMX(i).cbdj
                    SP.Kcdtb.Cbje = _DJMX(i).cbje * IIf(Not _DJZB.TH, -1, 1)
                    SP.Kcdtb.Gh = _DJZB.Zdr
                    SP.Kcdtb.Jqbh = _DJZB.Jqbh
                    SP.Kcdtb.PC = _DJMX(i).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

                ' The amount record uses the opposite sign from stock: a sale of 100 is recorded
                ' as +100 and a return of 100 as -100.
                Dim _JeB As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb
                _JeB.Djbh = _DJZB.Djbh
                _JeB.DwType = _DJZB.Dwlx
                _JeB.DwType_Dwbh = _DJZB.Dwbh
                _JeB.Je = _DJZB.Hjje * IIf(_DJZB.TH, -1, 1)
                _JeB.Jqbh = _DJZB.Jqbh
                ' Every imported sale is recorded with the fixed settlement method "现金".
                _JeB.Jsfs = "现金"
                _JeB.Jsr = _DJZB.Zdr
                _JeB.Rq = _DJZB.rq
                _JeB.Ywlx = _DJZB.Ywlx
                _JeB.Bz = _DJZB.djbz
                ' Written only after the document and its stock postings, once per header, using
                ' the header total Hjje rather than a sum of the lines.
                MyDJ.Mdl_金额_收款单_付款单.JEB_Add(_JeB, True)

            Loop

            Return True

        Catch ex As Exception
            MessageBox.Show("导入【销售出库单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Closing here also covers an exception thrown while a detail reader is still open.
            If Not IsNothing(rs) Then rs.Close()
            If Not IsNothing(rs1) Then rs1.Close()
        End Try
    End Function

End Class
