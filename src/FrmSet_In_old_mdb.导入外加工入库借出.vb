' Imports two kinds of document from an older OleDb database into the current system's business
' documents: outsourced-processing receipts and lend-out slips. Each function counts the
' non-voided source headers and adds a progress row to the shared grid table. It then reads the
' headers in id order and loads each header's detail lines. From these it builds a header struct
' and a detail array, saves them with Ywdj_Add, and posts one stock movement per line through the
' shared SP.Kcdtb buffer. Receipts also get one money record through JEB_Add.
Imports System.Math
Imports System.Data.OleDb
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg.Mdl_公共子程序
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

#Region "======外加工入库单==== "
    ''' <summary>
    ''' Returns True once every matching header has been processed. The first exception shows a
    ''' message and returns False, which stops the loop at that document.
    ''' </summary>
    Private Function IN_Yw_wjgrkd(ByVal olddb As MyDB) As Boolean
        Dim rq As Date
        Dim rs1 As OleDbDataReader
        Dim rs2 As OleDbDataReader
        rs1 = Nothing
        rs2 = Nothing
        Dim MxIndex As Integer = 0
        Dim JIndex As Integer = 0
        Dim strSql As String
        Dim DjZb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim DjMx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Try
            strSql = ""
            ' This count uses the same filter as the header query below, so the progress total
            ' matches the number of headers read, including those later skipped.
            olddb.RunSql("select count(*) as recnum from 入库单 where 状态<>'作废' and 单据类别='外加工入库单'  ", rs1)
            rs1.Read()
            dr = dt.NewRow
            dr("项目") = "导入外加工入库单"
            dr("总数") = rs1("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            ' Selects the new progress row so the grid shows it; later progress updates write to
            ' this last row.
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            JIndex = 0
            ' Closes the count reader so the same variable can hold the header reader.
            If Not IsNothing(rs1) Then rs1.Close()
            olddb.RunSql("select * from 入库单 where 状态<>'作废' and 单据类别='外加工入库单' order by id ", rs1)
            While (rs1.Read())
                JIndex += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = JIndex
                ' Yields to the UI on every tenth header: for 20, 20/10 equals Int(2), so it
                ' yields; for 25, 2.5 differs from 2, so it does not.
                If (JIndex / 10 = Int(JIndex / 10)) Then
                    Application.DoEvents()
                End If
                DjZb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                ' Resets the header and clears the previous document's lines, so nothing carries
                ' over between iterations.
                Ywdj_Zb_Init(DjZb)
                DjMx = Nothing
                ' Closes the previous header's detail reader before the next one is opened into
                ' the same variable.
                If Not IsNothing(rs2) Then rs2.Close()
                ' Doubling single quotes keeps a document number containing an apostrophe a valid
                ' SQL literal.
                olddb.RunSql("select * from 入库单明细 where 单据编号='" & Convert.ToString(rs1("单据编号")).Replace("'", "''") & "' order by id ", rs2)
                ' Headers without detail rows are skipped entirely: nothing is saved and no stock
                ' or money is posted. This guarantees that DjMx has at least one element when
                ' UBound runs below.
                If Not rs2.HasRows Then GoTo lp0
                DjZb.Ywlx = "外加工入库单"
                ' The source number gets a prefix, so source "001" is saved as "WR001"; every line
                ' and movement uses this prefixed number.
                DjZb.Djbh = "WR" & rs1("单据编号")
                DjZb.Dwbh = CStr(rs1("供应商编号"))
                DjZb.Dwlx = "供应商"
                DjZb.ZF = False
                DjZb.Already_SH_Flag = True
                ' TH is set only when the source field holds the text 退货; it then flips the sign
                ' of stock and money postings.
                DjZb.TH = IIf(rs1("退货") = "退货", True, False)
                rq = rs1("日期")
                ' Keeps only the date part, formatted by OC_format_Date, and fixes the time at
                ' 00:00:01 on that day.
                DjZb.rq = CDate(rq.ToString(OC_format_Date) & " 00:00:01")
                DjZb.ck = rs1("存放仓库")
                DjZb.Jsr = OC_DbFiledVal_Ret_StrVal(rs1("经手人"))
                DjZb.Dj_State = OC_DbFiledVal_Ret_StrVal(rs1("状态"))
                DjZb.Scrw_Djbh = OC_DbFiledVal_Ret_StrVal(rs1("生产任务单据编号"))
                DjZb.Jqbh = OC_Curr_jqbh
                DjZb.Zdr = OC_DbFiledVal_Ret_StrVal(rs1("制单人"))
                DjZb.djbz = OC_DbFiledVal_Ret_StrVal(rs1("备注"))
                DjZb.Hjsl = OC_DbFiledVal_Ret_DecimalVal(rs1("合计数量"))
                DjZb.Hjje = OC_DbFiledVal_Ret_DecimalVal(rs1("合计金额"))
                DjZb.Hjzl = 0
                ' Cost total mirrors the amount total, just as each line's cost price and cost
                ' amount mirror its price and amount.
                DjZb.Hjcbje = DjZb.Hjje
                ' Starting at -1 puts the first line at index 0; ReDim Preserve grows the array by
                ' one slot per detail row.
                MxIndex = -1
                While rs2.Read()
                    MxIndex += 1
                    ReDim Preserve DjMx(MxIndex)
                    Ywdj_Mxb_Init(DjMx(MxIndex))
                    DjMx(MxIndex).djbh = DjZb.Djbh
                    DjMx(MxIndex).Ywlx = DjZb.Ywlx
                    DjMx(MxIndex).Already_SH_Flag = True
                    DjMx(MxIndex).Cpbh = CStr(rs2("产品编号"))
                    DjMx(MxIndex).Sl = OC_DbFiledVal_Ret_DecimalVal(rs2("数量"))
                    DjMx(MxIndex).Dj = OC_DbFiledVal_Ret_DecimalVal(rs2("单价"))
                    DjMx(MxIndex).ZK = 1
                    DjMx(MxIndex).SuiLi = 0
                    DjMx(MxIndex).je = OC_DbFiledVal_Ret_DecimalVal(rs2("金额"))
                    DjMx(MxIndex).Bz = OC_DbFiledVal_Ret_StrVal(rs2("备注"))
                    DjMx(MxIndex).Pc = OC_DbFiledVal_Ret_StrVal(rs2("批次"))
                    DjMx(MxIndex).XLH = ""
                    DjMx(MxIndex).DD_Djbh = OC_DbFiledVal_Ret_StrVal(rs2("明细订单单据编号"))
                    DjMx(MxIndex).cbdj = DjMx(MxIndex).Dj
                    DjMx(MxIndex).cbje = DjMx(MxIndex).je
                    DjMx(MxIndex).Dpzl = 0
                    DjMx(MxIndex).Zlxj = 0
                End While
                ' The header and all its lines are saved before any stock movement is posted.
                Ywdj_Add(DjZb, DjMx, Nothing)
                For MxIndex = 0 To UBound(DjMx)
                    '-----------------
                    SP.Kcdtb.Ywlx = DjZb.Ywlx
                    SP.Kcdtb.Djbh = DjZb.Djbh
                    SP.Kcdtb.Dwlx = DjZb.Dwlx
                    SP.Kcdtb.Dwlx_dwbh = DjZb.Dwbh
                    ' The stored unit name is looked up from the supplier number rather than read
                    ' from the source row.
                    SP.Kcdtb.Dwlx_dwmc = Gys.Get_Gys_Mc(SP.Kcdtb.Dwlx_dwbh)
                    SP.Kcdtb.Rq = DjZb.rq
                    SP.Kcdtb.Ck = DjZb.ck
                    SP.Kcdtb.Cpbh = DjMx(MxIndex).Cpbh
                    ' A return negates the quantity, amount and cost amount, so a line of 5 on a
                    ' return posts -5.
                    SP.Kcdtb.Sl = DjMx(MxIndex).Sl * IIf(DjZb.TH, -1, 1)
                    SP.Kcdtb.Dj = DjMx(MxIndex).Dj
                    SP.Kcdtb.Je = DjMx(MxIndex).je * IIf(DjZb.TH, -1, 1)
                    SP.Kcdtb.Cbdj = DjMx(MxIndex).cbdj
                    SP.Kcdtb.Cbje = DjMx(MxIndex).cbje * IIf(DjZb.TH, -1, 1)
                    SP.Kcdtb.Gh = DjZb.Zdr
                    SP.Kcdtb.Jqbh = DjZb.Jqbh
                    SP.Kcdtb.PC = DjMx(MxIndex).Pc
                    ' Stock is posted line by line once the header is saved. If JEB_Add throws,
                    ' these movements are already posted.
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next
                ' One money record per document, signed like the stock postings, with settlement
                ' method fixed to cash.
                JEB_Add(New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb() With {.Djbh = DjZb.Djbh,
                         .DwType = DjZb.Dwlx, .DwType_Dwbh = DjZb.Dwbh, .Je = DjZb.Hjje * IIf(DjZb.TH, -1, 1),
                         .Jqbh = DjZb.Jqbh, .Jsfs = "现金", .Jsr = DjZb.Zdr, .Rq = DjZb.rq, .Ywlx = "外加工入库单", .Bz = DjZb.djbz}, True)
' Skipped headers jump here and continue with the next header.
lp0:        End While
            Return True
        Catch ex As Exception
            MessageBox.Show("导入【外加工入库单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on both success and failure, so both readers are closed either way.
            If Not IsNothing(rs1) Then rs1.Close()
            If Not IsNothing(rs2) Then rs2.Close()
        End Try
    End Function
#End Region
#Region "======借出单==== "
    ''' <summary>
    ''' Follows the same flow as the receipt import, reading 出库单 lend-out headers instead.
    ''' Differences: document numbers get a "JC" prefix, the customer number is used, and stock
    ''' postings are always negative. No money record is written.
    ''' </summary>
    Private Function IN_Yw_jcd(ByVal olddb As MyDB) As Boolean
        Dim rq As Date
        Dim rs1 As OleDbDataReader
        Dim rs2 As OleDbDataReader
        rs1 = Nothing
        rs2 = Nothing
        Dim MxIndex As Integer = 0
        Dim JIndex As Integer = 0
        Dim strSql As String
        Dim DjZb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim DjMx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
        Try
            strSql = ""
            ' The count uses the same filter as the header query, so the progress total matches
            ' the headers read.
            olddb.RunSql("select count(*) as recnum from 出库单 where 状态<>'作废' and 单据类别='借出单'  ", rs1)
            rs1.Read()
            dr = dt.NewRow
            dr("项目") = "导入借出单"
            dr("总数") = rs1("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            JIndex = 0
            If Not IsNothing(rs1) Then rs1.Close()
            olddb.RunSql("select * from 出库单 where 状态<>'作废' and 单据类别='借出单' order by id ", rs1)
            While (rs1.Read())
                JIndex += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = JIndex
                ' Yields to the UI only when JIndex is a multiple of ten.
                If (JIndex / 10 = Int(JIndex / 10)) Then
                    Application.DoEvents()
                End If
                DjZb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                Ywdj_Zb_Init(DjZb)
                DjMx = Nothing
                If Not IsNothing(rs2) Then rs2.Close()
                ' The document number is quoted with apostrophes doubled, matching the receipt
                ' import.
                olddb.RunSql("select * from 出库单明细 where 单据编号='" & Convert.ToString(rs1("单据编号")).Replace("'", "''") & "' order by id ", rs2)
                ' Headers without detail lines are skipped, so DjMx is never empty at UBound
                ' below.
                If Not rs2.HasRows Then GoTo lp0
                DjZb.Ywlx = "借出"
                DjZb.Djbh = "JC" & rs1("单据编号")
                DjZb.Dwbh = CStr(rs1("客户编号"))
                ' The unit type is left empty here, and the stock movement also leaves type and
                ' number empty.
                DjZb.Dwlx = ""
                DjZb.ZF = False
                DjZb.Already_SH_Flag = True
                ' TH is stored on the header, but the stock sign below does not depend on it.
                DjZb.TH = IIf(rs1("退货") = "退货", True, False)
                rq = rs1("日期")
                DjZb.rq = CDate(rq.ToString(OC_format_Date) & " 00:00:01")
                DjZb.ck = rs1("出货仓库")
                DjZb.Jsr = OC_DbFiledVal_Ret_StrVal(rs1("经手人"))
                DjZb.Dj_State = OC_DbFiledVal_Ret_StrVal(rs1("状态"))
                DjZb.Llr = ""
                DjZb.Lycj = ""
                DjZb.Jqbh = OC_Curr_jqbh
                DjZb.Zdr = OC_DbFiledVal_Ret_StrVal(rs1("制单人"))
                DjZb.djbz = OC_DbFiledVal_Ret_StrVal(rs1("备注"))
                DjZb.Hjsl = OC_DbFiledVal_Ret_DecimalVal(rs1("合计数量"))
                DjZb.Hjje = OC_DbFiledVal_Ret_DecimalVal(rs1("合计金额"))
                DjZb.Hjzl = 0
                DjZb.Hjcbje = DjZb.Hjje
                DjZb.Scrw_Djbh = OC_DbFiledVal_Ret_StrVal(rs1("生产任务单据编号"))
                ' Lines are appended from index 0 upward, one slot per detail row.
                MxIndex = -1
                While rs2.Read()
                    MxIndex += 1
                    ReDim Preserve DjMx(MxIndex)
                    Ywdj_Mxb_Init(DjMx(MxIndex))
                    DjMx(MxIndex).djbh = DjZb.Djbh
                    DjMx(MxIndex).Ywlx = DjZb.Ywlx
                    DjMx(MxIndex).Already_SH_Flag = True
                    DjMx(MxIndex).Cpbh = CStr(rs2("产品编号"))
                    DjMx(MxIndex).Sl = OC_DbFiledVal_Ret_DecimalVal(rs2("数量"))
                    DjMx(MxIndex).Dj = OC_DbFiledVal_Ret_DecimalVal(rs2("单价"))
                    DjMx(MxIndex).je = OC_DbFiledVal_Ret_DecimalVal(rs2("金额"))
                    DjMx(MxIndex).Bz = OC_DbFiledVal_Ret_StrVal(rs2("备注"))
                    DjMx(MxIndex).Pc = OC_DbFiledVal_Ret_StrVal(rs2("批次"))
                    DjMx(MxIndex).cbdj = DjMx(MxIndex).Dj
                    DjMx(MxIndex).cbje = DjMx(MxIndex).je
                    DjMx(MxIndex).Dpzl = 0
                    DjMx(MxIndex).Zlxj = 0
                End While
                ' Saves the header and lines before posting stock, the same order as in the
                ' receipt import.
                Ywdj_Add(DjZb, DjMx, Nothing)
                For MxIndex = 0 To UBound(DjMx)
                    '-----------------

                    SP.Kcdtb.Ywlx = DjZb.Ywlx
                    SP.Kcdtb.Djbh = DjZb.Djbh
                    SP.Kcdtb.Dwlx = ""
                    SP.Kcdtb.Dwlx_dwbh = ""
                    ' The customer number goes into the unit-name field, because type and number
                    ' are blank.
                    SP.Kcdtb.Dwlx_dwmc = DjZb.Dwbh
                    SP.Kcdtb.Rq = DjZb.rq
                    SP.Kcdtb.Ck = DjZb.ck
                    SP.Kcdtb.Cpbh = DjMx(MxIndex).Cpbh
                    ' Lending always reduces stock, so quantity, amount and cost amount are
                    ' negated for every line, even on a return: a line of 3 posts -3.
                    SP.Kcdtb.Sl = DjMx(MxIndex).Sl * -1
                    SP.Kcdtb.Dj = DjMx(MxIndex).Dj
                    SP.Kcdtb.Je = DjMx(MxIndex).je * -1
                    SP.Kcdtb.Cbdj = DjMx(MxIndex).cbdj
                    SP.Kcdtb.Cbje = DjMx(MxIndex).cbje * -1
                    SP.Kcdtb.Gh = DjZb.Zdr
                    SP.Kcdtb.Jqbh = DjZb.Jqbh
                    SP.Kcdtb.PC = DjMx(MxIndex).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next
' Skipped headers continue from here with the next lend-out header.
lp0:        End While
            Return True
        Catch ex As Exception
            ' The failure message names this document type. Headers imported before the failure
            ' are not reprocessed by this function.
            MessageBox.Show("导入【借出单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs1) Then rs1.Close()
            If Not IsNothing(rs2) Then rs2.Close()
        End Try
    End Function
#End Region
End Class
