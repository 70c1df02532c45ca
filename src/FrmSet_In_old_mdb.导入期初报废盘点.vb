' Copies opening stock, scrap orders and stocktake orders from an older database, read through
' MyDB.RunSql, into the current document and stock tables. Each of the three functions first
' counts its source rows to add a line to the form's progress table dt, then streams the rows,
' updating the 进度 cell of the last dgv row and yielding to the UI every tenth row. Opening entries
' go straight to SP.kcdtb_add_And_AddKcSL. Scrap and stocktake headers are matched to their detail
' rows by 单据编号, saved through Ywdj_Add, and then posted line by line through that same ledger
' call. Each function returns True once all rows are processed, or False after showing a message
' box on any exception, and closes its readers in Finally.
Imports System.Data.OleDb

Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    Private Function IN_Yw_Qcjz(olddb As MyDB) As Boolean
        Dim dr_YHT As OleDbDataReader, dr_Mx As OleDbDataReader
        dr_YHT = Nothing
        dr_Mx = Nothing

        Dim idx_Mx As Integer = 0

        Dim p As Integer = 0, z As String

        Try

            z = ""
            ' The count is read first so the progress line can show 总数 before any row is imported;
            ' the same reader variable is closed before it is reused for the real query.
            olddb.RunSql("select count(*) as recnum from 库存动态表 where 业务='期初建帐' ", dr_YHT)
            dr_YHT.Read() ' 指向第一条  
            dr = Me.dt.NewRow()
            dr.Item("项目") = "导入期初建帐"
            dr.Item("总数") = dr_YHT("recnum")
            dr.Item("进度") = 0
            Me.dt.Rows.Add(Me.dr)
            ' Moving the current cell to the newly added last row brings the progress line into
            ' view; the loop below writes into that same last row.
            Me.dgv.CurrentCell = Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells(0)
            p = 0
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            olddb.RunSql("select * from 库存动态表 where 业务='期初建帐' order by id ", dr_YHT)
            While dr_YHT.Read
                p += 1
                Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells("进度").Value = p '显示进度
                ' This is true only when p is a multiple of 10 (p=20 gives 2 = 2, p=25 gives 2.5
                ' vs 2), so the UI is pumped once every ten rows instead of once per row.
                If p / 10 = Int(p / 10) Then
                    Application.DoEvents()
                End If

                SP.Kcdtb.ywlx = "期初建帐"
                ' The document number joins the prefix, product code and warehouse with no
                ' separator, so product P1 in warehouse W1 gives "QCJZ_P1W1".
                SP.Kcdtb.djbh = "QCJZ_" & dr_YHT("产品编号") & dr_YHT("仓库")
                SP.Kcdtb.dwlx = ""
                SP.Kcdtb.dwlx_dwbh = ""
                SP.Kcdtb.dwlx_dwmc = ""
                ' The date is formatted with OC_format_Date, " 00:00:01" is appended, and the
                ' result is parsed back, so every imported entry carries the same time of day
                ' whatever time the source row held.
                SP.Kcdtb.rq = CDate(CDate(dr_YHT("日期")).ToString(OC_format_Date) & " 00:00:01")

                SP.Kcdtb.ck = dr_YHT("仓库")
                SP.Kcdtb.cpbh = dr_YHT("产品编号")
                SP.Kcdtb.sl = dr_YHT("数量")

                ' The unit price and cost unit price are both set to 0, while both amounts take
                ' 金额, so only the quantity and the value are carried over.
                SP.Kcdtb.dj = 0 : SP.Kcdtb.je = dr_YHT("金额")
                SP.Kcdtb.cbdj = SP.Kcdtb.dj : SP.Kcdtb.cbje = dr_YHT("金额")

                SP.Kcdtb.gh = ""
                SP.Kcdtb.jqbh = OC_Curr_jqbh
                SP.Kcdtb.PC = ""

                ' SP.Kcdtb is a single buffer that is refilled field by field for each row, so
                ' every field must be assigned before each call or it keeps the previous row's
                ' value.
                SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)

            End While

            Return True

        Catch ex As Exception
            MessageBox.Show("导入【期初建帐】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            If Not IsNothing(dr_Mx) Then dr_Mx.Close()

        End Try

    End Function


    Private Function IN_Yw_Bfd(olddb As MyDB) As Boolean
        Dim dr_YHT As OleDbDataReader, dr_Mx As OleDbDataReader
        dr_YHT = Nothing
        dr_Mx = Nothing

        Dim idx_Mx As Integer = 0

        Dim p As Integer = 0, z As String

        Try

            '业务单据
            Dim r_BF As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim mx_BF() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

            z = ""
            ' 作废 rows are excluded both here and in the row query, so the total matches the number
            ' of rows the loop will count.
            olddb.RunSql("select count(*) as recnum from 报废单 where 状态<>'作废' ", dr_YHT)
            dr_YHT.Read() ' 指向第一条  
            dr = Me.dt.NewRow()
            dr.Item("项目") = "导入报废单"
            dr.Item("总数") = dr_YHT("recnum")
            dr.Item("进度") = 0
            Me.dt.Rows.Add(Me.dr)
            Me.dgv.CurrentCell = Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells(0)
            p = 0
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            olddb.RunSql("select * from 报废单 where 状态<>'作废' order by id ", dr_YHT)
            While dr_YHT.Read
                p += 1
                Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells("进度").Value = p '显示进度
                If p / 10 = Int(p / 10) Then
                    Application.DoEvents()
                End If

                ' The header is recreated and initialised, and the line array is cleared, for each
                ' order so that nothing from the previous order is carried into it.
                r_BF = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(r_BF)
                mx_BF = Nothing

                ' The detail reader is reused for every header, so the previous order's reader is
                ' closed before the next query is opened.
                If Not IsNothing(dr_Mx) Then dr_Mx.Close()
                ' Any single quote in the old document number is doubled so it stays inside the
                ' SQL string literal.
                olddb.RunSql("select * from 报废单明细 where 单据编号='" & Replace(dr_YHT("单据编号") & "", "'", "''") & "' order by id ", dr_Mx)

                ' An order with no detail rows is skipped entirely: nothing is saved or posted,
                ' although it still counts toward the progress figure. This also ensures mx_BF is
                ' never Nothing when UBound is called below.
                If dr_Mx.HasRows = False Then Continue While

                r_BF.ywlx = "报废单"
                ' The old number gets the prefix "BF" (old "123" becomes "BF123"); the lines and
                ' the ledger entries all reuse this same number.
                r_BF.djbh = "BF" & dr_YHT("单据编号")
                r_BF.dwbh = "" : r_BF.dwlx = "" : r_BF.ZF = False
                r_BF.Already_SH_Flag = True
                r_BF.rq = CDate(CDate(dr_YHT("日期")).ToString(OC_format_Date) & " 00:00:01")
                r_BF.ck = dr_YHT("报废仓库")

                r_BF.jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("经手人"))
                r_BF.dj_state = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("状态"))

                r_BF.Jqbh = OC_Curr_jqbh
                r_BF.zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("制单人"))
                r_BF.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("备注"))
                r_BF.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_YHT("合计数量"))
                r_BF.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_YHT("合计金额"))
                r_BF.Hjzl = 0
                ' The cost total is taken as equal to the amount total, matching the lines, whose
                ' price and amount mirror their cost values.
                r_BF.Hjcbje = r_BF.Hjje

                r_BF.Scrw_Djbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("生产任务单据编号"))

                ' idx starts at -1 so the first ReDim Preserve creates index 0; an order with n
                ' lines ends with UBound(mx_BF) = n - 1.
                Dim idx As Integer = -1
                While dr_Mx.Read
                    idx += 1
                    ReDim Preserve mx_BF(idx)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(mx_BF(idx))

                    mx_BF(idx).djbh = r_BF.djbh
                    mx_BF(idx).ywlx = r_BF.ywlx
                    mx_BF(idx).Already_SH_Flag = True
                    mx_BF(idx).Cpbh = dr_Mx("产品编号")
                    mx_BF(idx).sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_Mx("数量"))
                    mx_BF(idx).bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_Mx("备注"))
                    mx_BF(idx).pc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_Mx("批次"))

                    mx_BF(idx).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_Mx("单价"))
                    mx_BF(idx).cbje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_Mx("金额"))
                    mx_BF(idx).dpzl = 0 : mx_BF(idx).zlxj = 0
                    mx_BF(idx).dj = mx_BF(idx).cbdj : mx_BF(idx).je = mx_BF(idx).cbje
                End While

                ' The order is saved once all of its lines are read, before their ledger entries
                ' are written.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(r_BF, mx_BF, Nothing)

                ' idx is reused here to walk every line that was just saved, posting one ledger
                ' entry per line.
                For idx = 0 To UBound(mx_BF)
                    SP.Kcdtb.ywlx = r_BF.ywlx
                    SP.Kcdtb.djbh = r_BF.djbh
                    SP.Kcdtb.dwlx = ""
                    SP.Kcdtb.dwlx_dwbh = ""
                    SP.Kcdtb.dwlx_dwmc = ""
                    SP.Kcdtb.rq = r_BF.rq
                    SP.Kcdtb.ck = r_BF.ck
                    SP.Kcdtb.cpbh = mx_BF(idx).Cpbh
                    ' Scrap takes stock out, so quantity, amount and cost amount are negated while
                    ' the unit prices stay positive: a line of 数量 5 and 金额 50 posts -5 and -50.
                    SP.Kcdtb.sl = mx_BF(idx).sl * -1
                    SP.Kcdtb.dj = mx_BF(idx).dj
                    SP.Kcdtb.je = mx_BF(idx).je * -1
                    SP.Kcdtb.cbdj = mx_BF(idx).cbdj
                    SP.Kcdtb.cbje = mx_BF(idx).cbje * -1
                    ' gh takes the header's 制单人 value.
                    SP.Kcdtb.gh = r_BF.zdr
                    SP.Kcdtb.jqbh = r_BF.Jqbh
                    SP.Kcdtb.PC = mx_BF(idx).pc

                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            End While

            Return True

        Catch ex As Exception
            MessageBox.Show("导入【报废单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            If Not IsNothing(dr_Mx) Then dr_Mx.Close()

        End Try

    End Function


    Private Function IN_Yw_Pdd(olddb As MyDB) As Boolean
        Dim dr_YHT As OleDbDataReader, dr_Mx As OleDbDataReader
        dr_YHT = Nothing
        dr_Mx = Nothing

        Dim idx_Mx As Integer = 0

        Dim p As Integer = 0, z As String

        Try

            '业务单据
            Dim r_PD As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim mx_PD() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

            z = ""
            olddb.RunSql("select count(*) as recnum from 盘点单 where 状态<>'作废' ", dr_YHT)
            dr_YHT.Read() ' 指向第一条  
            dr = Me.dt.NewRow()
            dr.Item("项目") = "导入盘点单"
            dr.Item("总数") = dr_YHT("recnum")
            dr.Item("进度") = 0
            Me.dt.Rows.Add(Me.dr)
            Me.dgv.CurrentCell = Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells(0)
            p = 0
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            olddb.RunSql("select * from 盘点单 where 状态<>'作废' order by id ", dr_YHT)
            While dr_YHT.Read
                p += 1
                Me.dgv.Rows(Me.dgv.Rows.Count - 1).Cells("进度").Value = p '显示进度
                If p / 10 = Int(p / 10) Then
                    Application.DoEvents()
                End If

                r_PD = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(r_PD)
                mx_PD = Nothing

                If Not IsNothing(dr_Mx) Then dr_Mx.Close()
                olddb.RunSql("select * from 盘点单明细 where 单据编号='" & Replace(dr_YHT("单据编号") & "", "'", "''") & "' order by id ", dr_Mx)

                If dr_Mx.HasRows = False Then Continue While

                r_PD.ywlx = "盘点单"
                r_PD.djbh = "PD" & dr_YHT("单据编号")
                r_PD.dwbh = "" : r_PD.dwlx = "" : r_PD.ZF = False
                r_PD.Already_SH_Flag = True
                r_PD.rq = CDate(CDate(dr_YHT("日期")).ToString(OC_format_Date) & " 00:00:01")
                ' The warehouse comes from 盘点仓库 rather than 报废仓库.
                r_PD.ck = dr_YHT("盘点仓库")

                r_PD.jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("经手人"))
                r_PD.dj_state = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("状态"))

                r_PD.Jqbh = OC_Curr_jqbh
                r_PD.zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("制单人"))
                r_PD.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_YHT("备注"))
                r_PD.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_YHT("合计数量"))
                ' These four totals start at 0 and are built up from the lines in the detail loop,
                ' while Hjsl and Hjje come straight from the header row.
                r_PD.Hjpd_Qsl = 0 : r_PD.Hjpd_Yksl = 0
                r_PD.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_YHT("合计金额"))
                r_PD.Hjcbje = r_PD.Hjje
                r_PD.Hjpd_Qje = 0 : r_PD.Hjpd_Ykje = 0
                r_PD.Hjzl = 0

                ' Stocktake rows have no 生产任务单据编号 to copy, so this field is left empty.
                r_PD.Scrw_Djbh = ""

                Dim idx As Integer = -1
                While dr_Mx.Read
                    idx += 1
                    ReDim Preserve mx_PD(idx)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(mx_PD(idx))

                    mx_PD(idx).djbh = r_PD.djbh
                    mx_PD(idx).ywlx = r_PD.ywlx
                    mx_PD(idx).Already_SH_Flag = True
                    mx_PD(idx).Cpbh = dr_Mx("产品编号")
                    mx_PD(idx).sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_Mx("数量"))
                    ' The line's cost amount is the amount after counting: 盘点前金额 100 with 盘点盈亏金额
                    ' -20 gives 80.
                    mx_PD(idx).cbje = CDec(dr_Mx("盘点前金额") + dr_Mx("盘点盈亏金额"))
                    ' These fields go through CDec directly instead of the helper functions, so a
                    ' null value raises an exception, which sends control to Catch and makes the
                    ' function return False.
                    mx_PD(idx).PD_Qsl = CDec(dr_Mx("盘点前数量"))
                    mx_PD(idx).PD_Qje = CDec(dr_Mx("盘点前金额"))
                    mx_PD(idx).PD_yksl = CDec(dr_Mx("盘点盈亏"))
                    mx_PD(idx).PD_ykje = CDec(dr_Mx("盘点盈亏金额"))

                    mx_PD(idx).cbdj = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(dr_Mx("单价"))
                    mx_PD(idx).dpzl = 0 : mx_PD(idx).zlxj = 0
                    mx_PD(idx).dj = mx_PD(idx).cbdj : mx_PD(idx).je = mx_PD(idx).cbje

                    mx_PD(idx).bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_Mx("备注"))
                    mx_PD(idx).pc = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(dr_Mx("批次"))

                    mx_PD(idx).dj = mx_PD(idx).cbdj : mx_PD(idx).je = mx_PD(idx).cbje

                    ' Summing here means a header with lines whose 盘点盈亏 values are 3 and -1 ends
                    ' with Hjpd_Yksl = 2.
                    r_PD.Hjpd_Qsl += mx_PD(idx).PD_Qsl
                    r_PD.Hjpd_Yksl += mx_PD(idx).PD_yksl
                    r_PD.Hjpd_Qje += mx_PD(idx).PD_Qje
                    r_PD.Hjpd_Ykje += mx_PD(idx).PD_ykje
                End While

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(r_PD, mx_PD, Nothing)

                For idx = 0 To UBound(mx_PD)
                    SP.Kcdtb.ywlx = r_PD.ywlx
                    SP.Kcdtb.djbh = r_PD.djbh
                    SP.Kcdtb.dwlx = ""
                    SP.Kcdtb.dwlx_dwbh = ""
                    SP.Kcdtb.dwlx_dwmc = ""
                    SP.Kcdtb.rq = r_PD.rq
                    SP.Kcdtb.ck = r_PD.ck
                    SP.Kcdtb.cpbh = mx_PD(idx).Cpbh
                    ' Only the gain or loss is posted, not the counted quantity, so stock moves by
                    ' the difference. Its sign comes from the data (a surplus is positive, a
                    ' shortage is negative), which is why no negation is applied here, unlike
                    ' scrap.
                    SP.Kcdtb.sl = mx_PD(idx).PD_yksl
                    SP.Kcdtb.dj = mx_PD(idx).dj
                    SP.Kcdtb.je = mx_PD(idx).PD_ykje
                    SP.Kcdtb.cbdj = mx_PD(idx).cbdj
                    ' The cost amount posted is the gain/loss amount, the same value as je, not
                    ' the line's cbje.
                    SP.Kcdtb.cbje = mx_PD(idx).PD_ykje
                    SP.Kcdtb.gh = r_PD.zdr
                    SP.Kcdtb.jqbh = r_PD.Jqbh
                    SP.Kcdtb.PC = mx_PD(idx).pc

                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            End While

            Return True

        Catch ex As Exception
            MessageBox.Show("导入【盘点单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(dr_YHT) Then dr_YHT.Close()

            If Not IsNothing(dr_Mx) Then dr_Mx.Close()

        End Try

    End Function

End Class
