' Copies receipts, production task documents and stock price adjustment documents from an older
' OLE DB database into the current system. Each import first counts the source rows and adds a
' progress row to the shared table dt, which the grid dgv shows. It then reads the source rows in
' order, updating that row's 进度 cell and yielding to the message loop every tenth row. Receipts go
' to Skd_Fkd_Add, with a negated copy sent to JEB_Add; the other two kinds build a header and a
' detail array for Ywdj_Add. Each function returns True on success, or shows the error and returns
' False at the first exception.
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    '导入收款单
    Private Function IN_Yw_skd(olddb As MyDB) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim rs_mx As OleDb.OleDbDataReader = Nothing
        Dim rowIndex As Integer = 0
        Dim fldIndex As Integer = 0
        Try
            Dim strSQL As String = ""
            ' The count's single row becomes 总数 in the progress row; later progress writes go to
            ' the grid's last row, which assumes the row just added to dt is shown last.
            olddb.RunSql("select count(*) as recnum from 收款单   ", rs)
            rs.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入收款单"
            dr.Item("总数") = rs.Item("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            rowIndex = 0

            ' rs is reused for the data query, so the count reader is closed first.
            If Not IsNothing(rs) Then rs.Close()
            olddb.RunSql("select * from 收款单   order by 单据编号 ", rs)

            Do While rs.Read
                rowIndex += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = rowIndex
                ' Division here is floating point, so it equals its Int only on multiples of ten:
                ' 20/10 = 2 yields to the UI, 25/10 = 2.5 does not.
                If rowIndex / 10 = Int(rowIndex / 10) Then Application.DoEvents()

                Dim MX As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd
                MX.Ywlx = "预收款单"
                ' The old number gets an SK prefix, so 123 becomes SK123.
                MX.Djbh = "SK" & rs.Item("单据编号")
                MX.DwType = "客户"
                MX.DwType_Dwbh = rs.Item("客户编号")
                MX.Je = rs.Item("收款金额")
                MX.Jqbh = OC_Curr_jqbh
                MX.Jsfs = rs.Item("结算方式")
                ' Optional text fields go through OC_DbFiledVal_Ret_StrVal, while customer, amount
                ' and settlement method are assigned straight from the reader.
                MX.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("经手人"))
                Dim OC_KTemp_日期 As Date = rs.Item("日期")
                ' Formatting with OC_format_Date drops the source time, so every imported date
                ' lands at 00:00:01 on the same day; 15:30 becomes one second past midnight.
                MX.Rq = CDate(OC_KTemp_日期.ToString(OC_format_Date) & " 00:00:01")
                MX.Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("备注"))
                MyDJ.Mdl_金额_收款单_付款单.Skd_Fkd_Add(MX)

                ' The ledger entry repeats the receipt's header fields but carries the negated
                ' amount: a 500 receipt posts -500.
                Dim MX_je As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb
                MX_je.Ywlx = MX.Ywlx
                MX_je.Djbh = MX.Djbh
                MX_je.Rq = MX.Rq
                MX_je.DwType = MX.DwType
                MX_je.DwType_Dwbh = MX.DwType_Dwbh
                MX_je.Bz = MX.Bz
                MX_je.Jsfs = MX.Jsfs
                MX_je.Jsr = MX.Jsr
                MX_je.Jqbh = MX.Jqbh
                MX_je.Je = MX.Je * -1
                MyDJ.Mdl_金额_收款单_付款单.JEB_Add(MX_je, True)
            Loop

            Return True
        Catch ex As Exception
            MessageBox.Show("导入【收款单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on success and on failure; the IsNothing checks cover readers that were never
            ' opened.
            If Not IsNothing(rs) Then rs.Close()
            If Not IsNothing(rs_mx) Then rs_mx.Close()
        End Try

    End Function

    '导入生产任务单
    Private Function IN_Yw_scrwd(olddb As MyDB) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim rs_mx As OleDb.OleDbDataReader = Nothing
        Dim rowIndex As Integer = 0
        Dim fldIndex As Integer = 0
        Try
            Dim strSQL As String = ""
            ' Void documents are left out of both the count and the data query, so 总数 matches the
            ' rows the loop can reach.
            olddb.RunSql("select count(*) as recnum from 生产任务单 where 状态<>'作废' ", rs)
            rs.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入生产任务单"
            dr.Item("总数") = rs.Item("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            rowIndex = 0

            If Not IsNothing(rs) Then rs.Close()
            olddb.RunSql("select * from 生产任务单 where 状态<>'作废' order by id ", rs)

            Do While rs.Read
                rowIndex += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = rowIndex
                If rowIndex / 10 = Int(rowIndex / 10) Then Application.DoEvents()
                ' Header and detail array are reset for every document, so nothing carries over
                ' from the previous one.
                Dim ZBMX_ZB As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB : MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZBMX_ZB)
                Dim ZBMX_MX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

                If Not IsNothing(rs_mx) Then rs_mx.Close()
                ' The previous document's detail reader is closed before reopening. Single quotes
                ' in the number are doubled, so A'1 is queried as 'A''1'.
                olddb.RunSql("select * from 生产任务单明细 where 单据编号='" & rs.Item("单据编号").ToString().Replace("'", "''") & "' order by id ", rs_mx)
                ' A document without detail rows is skipped, but rowIndex has already advanced, so
                ' progress still counts it.
                If rs_mx.HasRows = False Then Continue Do

                ZBMX_ZB.Ywlx = "生产任务单"
                ZBMX_ZB.Djbh = "SW" & rs.Item("单据编号")
                ZBMX_ZB.Dwbh = rs.Item("客户编号")
                ZBMX_ZB.Dwlx = "客户"
                ZBMX_ZB.ZF = False
                ZBMX_ZB.Already_SH_Flag = True
                Dim OC_KTemp_日期 As Date = rs.Item("日期")
                ZBMX_ZB.rq = CDate(OC_KTemp_日期.ToString(OC_format_Date) & " 00:00:01")
                OC_KTemp_日期 = rs.Item("交货日期")
                ' The delivery date is stored as the formatted date text alone, with no time
                ' appended, unlike rq.
                ZBMX_ZB.Jhrq = OC_KTemp_日期.ToString(OC_format_Date)
                ZBMX_ZB.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("经手人"))
                ZBMX_ZB.Dj_State = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("状态"))
                ZBMX_ZB.Jqbh = OC_Curr_jqbh
                ZBMX_ZB.Zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("制单人"))
                ZBMX_ZB.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("备注"))
                ZBMX_ZB.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs.Item("合计数量"))
                ZBMX_ZB.Sczt = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("状态2"))

                ' Starting at -1 makes the first ReDim Preserve create one element at index 0. The
                ' array then grows by one per detail row, and each new element is initialized
                ' before its fields are set.
                fldIndex = -1
                Do While rs_mx.Read
                    fldIndex += 1
                    ReDim Preserve ZBMX_MX(fldIndex)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(ZBMX_MX(fldIndex))
                    ZBMX_MX(fldIndex).djbh = ZBMX_ZB.Djbh
                    ZBMX_MX(fldIndex).Ywlx = ZBMX_ZB.Ywlx
                    ZBMX_MX(fldIndex).Already_SH_Flag = True
                    ZBMX_MX(fldIndex).Cpbh = rs_mx.Item("产品编号")
                    ' The source 出库数量 column fills Already_Rksl.
                    ZBMX_MX(fldIndex).Already_Rksl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs_mx.Item("出库数量"))
                    ZBMX_MX(fldIndex).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs_mx.Item("数量"))
                    ZBMX_MX(fldIndex).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs_mx.Item("备注"))
                Loop

                ' Header and details are written together; the third argument is passed as Nothing
                ' here and in the adjustment import.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZBMX_ZB, ZBMX_MX, Nothing)
            Loop

            Return True
        Catch ex As Exception
            ' The message names the document kind; the False result lets the caller tell a failed
            ' import apart.
            MessageBox.Show("导入【生产任务单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs) Then rs.Close()
            If Not IsNothing(rs_mx) Then rs_mx.Close()
        End Try

    End Function

    '导入存货调价单
    Private Function IN_Yw_chtjd(olddb As MyDB) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim rs_mx As OleDb.OleDbDataReader = Nothing
        Dim rowIndex As Integer = 0
        Dim fldIndex As Integer = 0
        Try
            Dim strSQL As String = ""
            olddb.RunSql("select count(*) as recnum from 存货调价单 where 状态<>'作废' ", rs)
            rs.Read()
            dr = dt.NewRow
            dr.Item("项目") = "导入存货调价单"
            dr.Item("总数") = rs.Item("recnum")
            dr.Item("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            rowIndex = 0

            If Not IsNothing(rs) Then rs.Close()
            ' As with task documents, void adjustments are excluded from both the count and the
            ' read.
            olddb.RunSql("select * from 存货调价单 where 状态<>'作废' order by id ", rs)

            Do While rs.Read
                rowIndex += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = rowIndex
                If rowIndex / 10 = Int(rowIndex / 10) Then Application.DoEvents()
                Dim ZBMX_ZB As New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB : MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(ZBMX_ZB)
                Dim ZBMX_MX() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX = Nothing

                If Not IsNothing(rs_mx) Then rs_mx.Close()
                olddb.RunSql("select * from 存货调价单明细 where 单据编号='" & rs.Item("单据编号").ToString().Replace("'", "''") & "' order by id ", rs_mx)
                If rs_mx.HasRows = False Then Continue Do

                ZBMX_ZB.Ywlx = "调价单"
                ' Adjustments get a CT prefix and carry no trading unit or warehouse.
                ZBMX_ZB.Djbh = "CT" & rs.Item("单据编号")
                ZBMX_ZB.Dwbh = ""
                ZBMX_ZB.Dwlx = ""
                ZBMX_ZB.ZF = False
                ZBMX_ZB.Already_SH_Flag = True
                Dim OC_KTemp_日期 As Date = rs.Item("日期")
                ZBMX_ZB.rq = CDate(OC_KTemp_日期.ToString(OC_format_Date) & " 00:00:01")
                ZBMX_ZB.ck = ""
                ZBMX_ZB.Jsr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("经手人"))
                ZBMX_ZB.Dj_State = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("状态"))
                ZBMX_ZB.Jqbh = OC_Curr_jqbh
                ZBMX_ZB.Zdr = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("制单人"))
                ZBMX_ZB.djbz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs.Item("备注"))
                ' Quantity and amount totals come from the source header as stored, while the
                ' three totals below start at zero and are accumulated from the details.
                ZBMX_ZB.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs.Item("合计数量"))
                ZBMX_ZB.Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs.Item("合计金额"))
                ZBMX_ZB.Hjzl = 0
                ZBMX_ZB.Hjcbje = 0
                ZBMX_ZB.Hjpd_Ykje = 0
                ZBMX_ZB.Scrw_Djbh = "" '没有
                fldIndex = -1
                Do While rs_mx.Read
                    fldIndex += 1
                    ReDim Preserve ZBMX_MX(fldIndex)
                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(ZBMX_MX(fldIndex))
                    ZBMX_MX(fldIndex).djbh = ZBMX_ZB.Djbh
                    ZBMX_MX(fldIndex).Ywlx = ZBMX_ZB.Ywlx
                    ZBMX_MX(fldIndex).Already_SH_Flag = True
                    ZBMX_MX(fldIndex).Cpbh = rs_mx.Item("产品编号")
                    ZBMX_MX(fldIndex).Sl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(rs_mx.Item("数量"))
                    ZBMX_MX(fldIndex).Bz = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(rs_mx.Item("备注"))
                    ZBMX_MX(fldIndex).Pc = ""
                    ' CDec is applied directly, so a null old price, new price or adjustment
                    ' amount throws and ends the whole import through the Catch.
                    ZBMX_MX(fldIndex).cbdj = CDec(rs_mx.Item("原加权价"))
                    ' Cost and new amounts are quantity times price: 10 units at old price 2.50
                    ' gives 25.00, and at new price 3.00 gives 30.00.
                    ZBMX_MX(fldIndex).cbje = ZBMX_MX(fldIndex).Sl * ZBMX_MX(fldIndex).cbdj
                    ZBMX_MX(fldIndex).Dpzl = 0
                    ZBMX_MX(fldIndex).Zlxj = 0
                    ZBMX_MX(fldIndex).Dj = CDec(rs_mx.Item("新加权价"))
                    ZBMX_MX(fldIndex).je = ZBMX_MX(fldIndex).Sl * ZBMX_MX(fldIndex).Dj

                    ' The adjustment amount is read from the source column, not derived from the
                    ' two amounts above.
                    ZBMX_MX(fldIndex).PD_ykje = CDec(rs_mx.Item("调价金额"))

                    ' Each detail's cost amount and adjustment amount are added to the header
                    ' totals, so after the loop these equal the detail sums.
                    ZBMX_ZB.Hjcbje = ZBMX_ZB.Hjcbje + (ZBMX_MX(fldIndex).cbje)
                    ZBMX_ZB.Hjpd_Ykje = ZBMX_ZB.Hjpd_Ykje + (ZBMX_MX(fldIndex).PD_ykje)
                Loop

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(ZBMX_ZB, ZBMX_MX, Nothing)
            Loop

            Return True
        Catch ex As Exception
            ' Detail rows read before the exception are not passed to Ywdj_Add for the current
            ' document.
            MessageBox.Show("导入【存货调价单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs) Then rs.Close()
            If Not IsNothing(rs_mx) Then rs_mx.Close()
        End Try

    End Function

End Class
