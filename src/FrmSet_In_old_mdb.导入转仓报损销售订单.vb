' Imports documents from an older database, reached through olddb, into the current document
' store, one function per kind: transfer orders, loss reports and sales orders. Each function
' counts the source headers, appends a progress row to the form's dt table and selects the grid's
' last row. It then reads the headers in id order, loads each header's detail lines, fills a
' header struct ZB and a line array Mx, and saves them through Ywdj_Add. The transfer import also
' posts two stock records per line through the shared SP.Kcdtb struct. Each function returns False
' after showing a message on any exception, and its Finally block closes both readers.
Imports System.Data.OleDb
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Headers handled before an exception have already gone through Ywdj_Add and stock posting, so
    ''' a False result can follow a partial import.
    ''' </summary>
    Private Function IN_Yw_Zcd(ByVal olddb As MyDB) As Boolean
        Dim rec As OleDbDataReader = Nothing
        Dim recMX As OleDbDataReader = Nothing
        Dim MxInt As Integer = 0
        Dim recnum As Integer = 0
        Dim SqlStr As String

        Dim Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim ZB As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Try

            SqlStr = ""
            ' The count uses the same 状态<>'作废' filter as the header query below, so 进度 ends at 总数
            ' even though headers without lines are skipped.
            olddb.RunSql("select count(*) as recnum from 转仓单 where 状态<>'作废' ", rec)
            rec.Read()
            ' dr is a form-level row. The grid's last row is then treated as this task's row, so
            ' the progress updates in the loop write into it.
            dr = dt.NewRow
            dr.Item("项目") = "导入转仓单"
            dr.Item("总数") = rec("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            recnum = 0
            ' rec is reused for the header query, so the count reader is closed first.
            If Not IsNothing(rec) Then rec.Close()
            olddb.RunSql("select * from 转仓单 where 状态<>'作废' order by id ", rec)
            '开始检索
            While rec.Read
                recnum += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = recnum
                ' The UI is refreshed only on multiples of 10: 20/10 equals Int(20/10), while
                ' 15/10 = 1.5 does not equal 1.
                If (recnum / 10) = Int(recnum / 10) Then Application.DoEvents()

                ZB = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZB)
                ' Mx is reset so ReDim Preserve starts a new array and a header never carries the
                ' previous header's lines.
                Mx = Nothing
                ' The previous header's detail reader is closed here, and the last one is closed
                ' in Finally.
                If Not IsNothing(recMX) Then recMX.Close()
                ' Single quotes are doubled so a 单据编号 containing an apostrophe stays inside the
                ' SQL literal.
                olddb.RunSql("select * from 转仓单明细 where 单据编号='" & rec("单据编号").ToString().Replace("'", "''") & "' order by id ", recMX)
                ' A header with no lines gets no document and no stock records. The skip also
                ' guarantees that Mx has at least one element when UBound(Mx) runs below.
                If recMX.HasRows = False Then Continue While


                ZB.Ywlx = "转仓单"
                ' The prefix keeps imported numbers apart by kind: old number 0001 becomes ZC0001
                ' here and BS0001 in the loss import.
                ZB.Djbh = "ZC" & rec("单据编号")
                ZB.Dwbh = ""
                ZB.Dwlx = ""
                ZB.ZF = False
                ZB.Already_SH_Flag = True
                ' Only the date part is kept, with a fixed time of 00:00:01 appended.
                ZB.rq = (CDate(rec("日期"))).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                ZB.ck = rec("发货仓库")
                ZB.Zrck = rec("收货仓库")
                ZB.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("经手人"))
                ZB.Dj_State = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("状态"))
                ZB.Jqbh = OC_Curr_jqbh
                ZB.Zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("制单人"))
                ZB.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("备注"))
                ' Hjsl and Hjje are copied from the header totals. Hjcbje is summed from the lines
                ' instead: lines with 金额 30 and 20 give 50.
                ZB.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计数量"))
                ZB.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计金额"))
                ZB.Hjzl = 0
                ZB.Hjcbje = 0
                ZB.Scrw_Djbh = ""

                '1、先处理明细表
                MxInt = -1
                While recMX.Read
                    MxInt += 1
                    ReDim Preserve Mx(MxInt)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Mx(MxInt))

                    Mx(MxInt).djbh = ZB.Djbh
                    Mx(MxInt).Ywlx = ZB.Ywlx
                    Mx(MxInt).Already_SH_Flag = True
                    Mx(MxInt).Cpbh = recMX("产品编号")
                    Mx(MxInt).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("数量"))
                    Mx(MxInt).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("备注"))
                    Mx(MxInt).Pc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("批次"))
                    Mx(MxInt).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("单价"))
                    Mx(MxInt).cbje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("金额"))
                    Mx(MxInt).Dpzl = CDec(0)
                    Mx(MxInt).Zlxj = 0
                    ' Price and amount simply mirror cost price and cost amount for this document
                    ' kind.
                    Mx(MxInt).Dj = Mx(MxInt).cbdj
                    Mx(MxInt).je = Mx(MxInt).cbje
                    ZB.Hjcbje += Mx(MxInt).cbje
                End While

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZB, Mx, Nothing)

                ' For each line, one record goes to the receiving warehouse Zrck with positive
                ' values and one goes to the shipping warehouse ck with negated values. For
                ' example, Sl 5 and cbje 40 give +5/+40 in Zrck and -5/-40 in ck.
                For MxInt = 0 To UBound(Mx)
                    '处理库存
                    SP.Kcdtb.Ywlx = ZB.Ywlx
                    SP.Kcdtb.Djbh = ZB.Djbh
                    SP.Kcdtb.Dwlx = ""
                    SP.Kcdtb.Dwlx_dwbh = ""
                    SP.Kcdtb.Dwlx_dwmc = ""
                    SP.Kcdtb.Rq = ZB.rq
                    SP.Kcdtb.Ck = ZB.Zrck
                    SP.Kcdtb.Cpbh = Mx(MxInt).Cpbh
                    SP.Kcdtb.Sl = Mx(MxInt).Sl
                    SP.Kcdtb.Dj = Mx(MxInt).Dj
                    SP.Kcdtb.Je = Mx(MxInt).je
                    SP.Kcdtb.Cbdj = Mx(MxInt).cbdj
                    SP.Kcdtb.Cbje = Mx(MxInt).cbje
                    ' Gh is taken from the header's 制单人.
                    SP.Kcdtb.Gh = ZB.Zdr
                    SP.Kcdtb.Jqbh = ZB.Jqbh
                    SP.Kcdtb.PC = Mx(MxInt).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)

                    '处理库存
                    SP.Kcdtb.Ywlx = ZB.Ywlx
                    SP.Kcdtb.Djbh = ZB.Djbh
                    SP.Kcdtb.Dwlx = ""
                    SP.Kcdtb.Dwlx_dwbh = ""
                    SP.Kcdtb.Dwlx_dwmc = ""
                    SP.Kcdtb.Rq = ZB.rq
                    SP.Kcdtb.Ck = ZB.ck
                    SP.Kcdtb.Cpbh = Mx(MxInt).Cpbh
                    ' Only quantity and amounts are negated. Dj and cbdj stay positive in both
                    ' records.
                    SP.Kcdtb.Sl = Mx(MxInt).Sl * (-1)
                    SP.Kcdtb.Dj = Mx(MxInt).Dj
                    SP.Kcdtb.Je = Mx(MxInt).je * (-1)
                    SP.Kcdtb.Cbdj = Mx(MxInt).cbdj
                    SP.Kcdtb.Cbje = Mx(MxInt).cbje * (-1)
                    SP.Kcdtb.Gh = ZB.Zdr
                    SP.Kcdtb.Jqbh = ZB.Jqbh
                    SP.Kcdtb.PC = Mx(MxInt).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            End While

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【转仓单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' The IsNothing checks cover a failure before a reader was opened.
            If Not IsNothing(rec) Then rec.Close()
            If Not IsNothing(recMX) Then recMX.Close()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as the transfer import, but for 报损单 with prefix BS and the single
    ''' warehouse 报损仓库. No stock records are posted here.
    ''' </summary>
    Private Function IN_Yw_Bsd(ByVal olddb As MyDB) As Boolean
        Dim rec As OleDbDataReader = Nothing
        Dim recMX As OleDbDataReader = Nothing
        Dim MxInt As Integer = 0
        Dim recnum As Integer = 0
        Dim SqlStr As String

        Dim Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim ZB As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Try

            SqlStr = ""
            olddb.RunSql("select count(*) as recnum from 报损单 where 状态<>'作废' ", rec)
            rec.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入报损单"
            dr.Item("总数") = rec("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            recnum = 0
            If Not IsNothing(rec) Then rec.Close()
            olddb.RunSql("select * from 报损单 where 状态<>'作废' order by id ", rec)
            '开始检索
            While rec.Read
                recnum += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = recnum
                If (recnum / 10) = Int(recnum / 10) Then Application.DoEvents()

                ZB = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZB)
                Mx = Nothing
                If Not IsNothing(recMX) Then recMX.Close()
                olddb.RunSql("select * from 报损单明细 where 单据编号='" & rec("单据编号").ToString().Replace("'", "''") & "' order by id ", recMX)
                ' A loss report without detail lines is skipped but still counted in 进度.
                If recMX.HasRows = False Then Continue While


                ZB.Ywlx = "报损单"
                ZB.Djbh = "BS" & rec("单据编号")
                ZB.Dwbh = ""
                ZB.Dwlx = ""
                ZB.ZF = False
                ZB.Already_SH_Flag = True
                ZB.rq = (CDate(rec("日期"))).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                ZB.ck = rec("报损仓库")
                ZB.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("经手人"))
                ZB.Dj_State = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("状态"))
                ZB.Jqbh = OC_Curr_jqbh
                ZB.Zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("制单人"))
                ZB.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("备注"))
                ZB.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计数量"))
                ZB.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计金额"))
                ZB.Hjzl = 0
                ZB.Hjcbje = 0
                ' Unlike the transfer import, which leaves Scrw_Djbh blank, this carries the
                ' header's 生产任务单据编号.
                ZB.Scrw_Djbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("生产任务单据编号"))


                '1、先处理明细表
                MxInt = -1
                While recMX.Read
                    MxInt += 1
                    ReDim Preserve Mx(MxInt)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Mx(MxInt))

                    Mx(MxInt).djbh = ZB.Djbh
                    Mx(MxInt).Ywlx = ZB.Ywlx
                    Mx(MxInt).Already_SH_Flag = True
                    Mx(MxInt).Cpbh = recMX("产品编号")
                    Mx(MxInt).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("数量"))
                    Mx(MxInt).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("备注"))
                    ' The batch is always left blank for loss lines rather than read from the
                    ' source.
                    Mx(MxInt).Pc = ""
                    Mx(MxInt).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("单价"))
                    Mx(MxInt).cbje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("金额"))
                    Mx(MxInt).Dpzl = CDec(0)
                    Mx(MxInt).Zlxj = 0
                    Mx(MxInt).Dj = Mx(MxInt).cbdj
                    Mx(MxInt).je = Mx(MxInt).cbje
                    ' As in the transfer import, Hjcbje is summed from the line 金额 values, while
                    ' Hjje keeps the header total.
                    ZB.Hjcbje += Mx(MxInt).cbje


                End While

                ' Only the document is saved. Stock is not touched in this function.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZB, Mx, Nothing)

            End While

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【报损单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rec) Then rec.Close()
            If Not IsNothing(recMX) Then recMX.Close()
        End Try
    End Function

    ''' <summary>
    ''' Imports 销售订单 with prefix XD and the customer taken from 客户编号. No stock is posted.
    ''' </summary>
    Private Function IN_Yw_xsdd(ByVal olddb As MyDB) As Boolean
        Dim rec As OleDbDataReader = Nothing
        Dim recMX As OleDbDataReader = Nothing
        Dim MxInt As Integer = 0
        Dim recnum As Integer = 0
        Dim SqlStr As String

        Dim Mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Dim ZB As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Try

            SqlStr = ""
            ' No 状态 filter is applied, so the count and the header query both cover every sales
            ' order.
            olddb.RunSql("select count(*) as recnum from 销售订单   ", rec)
            rec.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入销售订单"
            dr.Item("总数") = rec("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            recnum = 0
            If Not IsNothing(rec) Then rec.Close()
            olddb.RunSql("select * from 销售订单  order by id ", rec)
            '开始检索
            While rec.Read
                recnum += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = recnum
                If (recnum / 10) = Int(recnum / 10) Then Application.DoEvents()

                ZB = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZB)
                Mx = Nothing
                If Not IsNothing(recMX) Then recMX.Close()
                olddb.RunSql("select * from 销售订单明细 where 单据编号='" & rec("单据编号").ToString().Replace("'", "''") & "' order by id ", recMX)
                If recMX.HasRows = False Then Continue While


                ZB.Ywlx = "销售订单"
                ZB.Djbh = "XD" & rec("单据编号")
                ZB.Dwbh = rec("客户编号")
                ZB.Dwlx = "客户"
                ZB.ZF = False
                ZB.Already_SH_Flag = True
                ZB.rq = (CDate(rec("日期"))).ToString(Mdl_全局变量.OC_format_Date) & " 00:00:01"
                ' 出货日期 goes through CDate directly rather than the DBNull helper, and no time part
                ' is appended, unlike rq.
                ZB.Jhrq = CDate(rec("出货日期")).ToString(Mdl_全局变量.OC_format_Date)
                ZB.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("经手人"))
                ' The state comes from 在线状态 rather than 状态.
                ZB.Dj_State = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("在线状态"))
                ZB.Jqbh = OC_Curr_jqbh
                ZB.Zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("制单人"))
                ZB.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rec("备注"))
                ZB.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计数量"))
                ZB.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rec("合计金额"))
                ' Hjcbje is not assigned here, so it keeps whatever Ywdj_Zb_Init set.
                ZB.Hjzl = 0


                '1、先处理明细表
                MxInt = -1
                While recMX.Read
                    MxInt += 1
                    ReDim Preserve Mx(MxInt)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Mx(MxInt))

                    Mx(MxInt).djbh = ZB.Djbh
                    Mx(MxInt).Ywlx = ZB.Ywlx
                    Mx(MxInt).Already_SH_Flag = True
                    Mx(MxInt).Cpbh = recMX("产品编号")
                    Mx(MxInt).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("数量"))
                    Mx(MxInt).Dj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("单价"))
                    ' Discount 1 and tax rate 0 are fixed. je is read from 金额 rather than computed
                    ' from Sl and Dj.
                    Mx(MxInt).ZK = 1
                    Mx(MxInt).SuiLi = 0
                    Mx(MxInt).je = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("金额"))
                    ' Both PD_ykje and PD_Qje are filled with the unit price Dj.
                    Mx(MxInt).PD_ykje = Mx(MxInt).Dj
                    Mx(MxInt).PD_Qje = Mx(MxInt).Dj
                    Mx(MxInt).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("备注"))
                    ' Like the other columns, this value is assigned through the DBNull-handling
                    ' helper.
                    Mx(MxInt).Already_Cksl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(recMX("已出库数量"))
                    ' The requested and actual arrival dates are kept as strings exactly as the
                    ' helper returns them.
                    Mx(MxInt).YqDhRq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("要求到货日期"))
                    Mx(MxInt).SjDhRq = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(recMX("实际到货日期"))


                End While

                ' The order is saved with all of its lines in a single Ywdj_Add call once the
                ' detail loop has finished.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZB, Mx, Nothing)

            End While

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【销售订单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rec) Then rec.Close()
            If Not IsNothing(recMX) Then recMX.Close()
        End Try
    End Function


End Class
