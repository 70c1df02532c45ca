' Imports 借入单 and 生产入库单 documents from an older database into the current document and stock
' records. Each importer first counts the non-void headers of its kind in 入库单 and adds a progress
' row to dt showing that total. It then reads those headers in id order and fetches each header's
' 入库单明细 lines. From them it fills a header struct and a detail array, saves both through Ywdj_Add,
' and posts one stock record per line through SP.kcdtb_add_And_AddKcSL. Both importers share the
' form's dt, dr and dgv progress display and the SP.Kcdtb buffer.
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

#Region "私有变量"

#End Region
#Region "委托函数"

    ''' <summary>
    ''' Returns True once every non-void 借入单 header has been processed. On the first exception it
    ''' shows a message, returns False and processes no further headers.
    ''' </summary>
    Private Function IN_Yw_jrd(ByVal olddb As MyDB) As Boolean
        ' SR reads the detail lines of the current header and DR reads the headers; both are
        ' closed in Finally.
        Dim SR As OleDb.OleDbDataReader = Nothing
        Dim DR As OleDb.OleDbDataReader = Nothing
        Dim I As Integer = 0
        Dim Recnum As Integer = 0

        Try
            Dim sql As String = ""


            ' Uses the same filter as the header query below, so the total shown matches the
            ' number of rows the loop will count.
            sql = "select count(*) as recnum from 入库单 where 状态<>'作废' and 单据类别='借入单'  "
            olddb.RunSql(sql, DR)
            DR.Read()

            'datatable 显示导入进度
            Me.dr = dt.NewRow
            Me.dr("项目") = "导入借入单"
            Me.dr("总数") = DR("recnum")
            Me.dr("进度") = 0
            dt.Rows.Add(Me.dr)
            ' Moves the grid's current cell to the newest row; the progress updates below write to
            ' the last grid row, which is expected to be the row just added.
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            Recnum = 0

            ' DR is reused for the header query, so the count reader is closed first.
            If Not IsNothing(DR) Then
                DR.Close()
            End If

            sql = "select * from 入库单 where 状态<>'作废' and 单据类别='借入单' order by id "
            olddb.RunSql(sql, DR)

            While DR.Read()
                Recnum = Recnum + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = Recnum
                ' Recnum / 10 is a floating division and Int truncates it, so the two are equal
                ' only on multiples of ten. For example, at 20 both are 2, while at 21 they are
                ' 2.1 and 2. The UI therefore repaints on every tenth header.
                If Recnum / 10 = Int(Recnum / 10) Then Application.DoEvents()

                Dim rk_zb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                ' The struct is re-initialised for every header so values from the previous
                ' document do not carry over.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(rk_zb)
                Dim rk_mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
                rk_mx = Nothing
                If Not IsNothing(SR) Then
                    SR.Close()
                End If

                ' Appending "" turns a null number into an empty string, and doubling single
                ' quotes keeps them inside the SQL literal. For example, A'1 becomes A''1.
                sql = "select * from 入库单明细 where 单据编号='" & Replace(DR("单据编号") & "", "'", "''") & "' order by id "

                olddb.RunSql(sql, SR)

                ' A header with no detail lines is skipped entirely: nothing is saved and no stock
                ' is posted, though it still advances the progress count.
                If SR.HasRows = False Then
                    Continue While
                End If

                rk_zb.Ywlx = "借入"
                ' The old number gets a JR prefix (0001 becomes JR0001), while production receipts
                ' get SR, keeping the two kinds apart.
                rk_zb.Djbh = "JR" & DR("单据编号")
                rk_zb.Dwbh = DR("供应商编号")
                rk_zb.Dwlx = ""
                rk_zb.ZF = False
                rk_zb.Already_SH_Flag = True
                rk_zb.TH = IIf(DR("退货") = "退货", True, False)
                Dim dt1 As Date = DR("日期")
                ' Every imported document gets the fixed time 00:00:01 after its date.
                rk_zb.rq = dt1.ToString(OC_format_Date) & " 00:00:01"
                rk_zb.ck = DR("存放仓库")
                rk_zb.Jsr = OC_DbFiledVal_Ret_StrVal(DR("经手人"))
                rk_zb.Dj_State = OC_DbFiledVal_Ret_StrVal(DR("状态"))
                rk_zb.Scrw_Djbh = ""

                ' The current Jqbh is used rather than a value from the old data.
                rk_zb.Jqbh = OC_Curr_jqbh

                rk_zb.Zdr = OC_DbFiledVal_Ret_StrVal(DR("制单人"))
                rk_zb.djbz = OC_DbFiledVal_Ret_StrVal(DR("备注"))

                rk_zb.Hjsl = OC_DbFiledVal_Ret_DecimalVal(DR("合计数量"))
                rk_zb.Hjje = OC_DbFiledVal_Ret_DecimalVal(DR("合计金额"))
                rk_zb.Hjzl = 0
                ' Cost amounts are taken equal to the sale amounts, both here and per line.
                rk_zb.Hjcbje = rk_zb.Hjje

                I = -1
                Do While SR.Read()
                    I = I + 1

                    ReDim Preserve rk_mx(I)

                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(rk_mx(I))

                    rk_mx(I).djbh = rk_zb.Djbh
                    rk_mx(I).Ywlx = rk_zb.Ywlx

                    rk_mx(I).Already_SH_Flag = True

                    rk_mx(I).Cpbh = SR("产品编号")
                    rk_mx(I).Sl = OC_DbFiledVal_Ret_DecimalVal(SR("数量"))
                    rk_mx(I).Dj = OC_DbFiledVal_Ret_DecimalVal(SR("单价"))
                    ' ZK and SuiLi are set here only; the production importer leaves them at their
                    ' initialised values.
                    rk_mx(I).ZK = 1
                    rk_mx(I).SuiLi = 0
                    rk_mx(I).je = OC_DbFiledVal_Ret_DecimalVal(SR("金额"))
                    rk_mx(I).Bz = OC_DbFiledVal_Ret_StrVal(SR("备注"))
                    rk_mx(I).Pc = OC_DbFiledVal_Ret_StrVal(SR("批次"))

                    rk_mx(I).XLH = ""
                    rk_mx(I).DD_Djbh = ""
                    rk_mx(I).cbdj = rk_mx(I).Dj
                    rk_mx(I).cbje = rk_mx(I).je

                    rk_mx(I).Dpzl = 0
                    rk_mx(I).Zlxj = 0
                Loop

                ' The document is saved before any stock is posted for it.
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(rk_zb, rk_mx, Nothing)

                ' Because HasRows was true, at least one line was read, so rk_mx has at least one
                ' element. The shared SP.Kcdtb buffer is overwritten field by field before each
                ' posting.
                For I = 0 To UBound(rk_mx)
                    '库存调整表数据
                    SP.Kcdtb.Ywlx = rk_zb.Ywlx
                    SP.Kcdtb.Djbh = rk_zb.Djbh
                    SP.Kcdtb.Dwlx = rk_zb.Dwlx
                    SP.Kcdtb.Dwlx_dwbh = rk_zb.Dwbh
                    ' The name is looked up from the supplier code through Gys.Get_Gys_Mc.
                    SP.Kcdtb.Dwlx_dwmc = Gys.Get_Gys_Mc(SP.Kcdtb.Dwlx_dwbh)
                    SP.Kcdtb.Rq = rk_zb.rq
                    SP.Kcdtb.Ck = rk_zb.ck
                    SP.Kcdtb.Cpbh = rk_mx(I).Cpbh
                    ' Quantity and amounts are posted as stored, whatever TH is.
                    SP.Kcdtb.Sl = rk_mx(I).Sl
                    SP.Kcdtb.Dj = rk_mx(I).Dj
                    SP.Kcdtb.Je = rk_mx(I).je
                    SP.Kcdtb.Cbdj = rk_mx(I).cbdj
                    SP.Kcdtb.Cbje = rk_mx(I).cbje
                    SP.Kcdtb.Gh = rk_zb.Zdr
                    SP.Kcdtb.Jqbh = rk_zb.Jqbh
                    SP.Kcdtb.PC = rk_mx(I).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            End While

            Return True

        Catch ex As Exception
            MessageBox.Show("导入【借入单】失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            ' Runs on success and failure alike, so neither reader is left open.
            If Not IsNothing(DR) Then
                DR.Close()
            End If

            If Not IsNothing(SR) Then
                SR.Close()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Same flow as IN_Yw_jrd for production receipts, except that return receipts post negative
    ''' quantities.
    ''' </summary>
    Private Function IN_Yw_scrkd(ByVal olddb As MyDB) As Boolean
        Dim SR As OleDb.OleDbDataReader = Nothing
        Dim DR As OleDb.OleDbDataReader = Nothing
        Dim I As Integer = 0
        Dim Recnum As Integer = 0

        Try
            Dim sql As String = ""

            sql = "select count(*) as recnum from 入库单 where 状态<>'作废' and 单据类别='生产入库单'  "
            olddb.RunSql(sql, DR)
            DR.Read()

            'datatable 显示导入进度
            Me.dr = dt.NewRow
            Me.dr("项目") = "导入生产入库单"
            Me.dr("总数") = DR("recnum")
            Me.dr("进度") = 0
            dt.Rows.Add(Me.dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            Recnum = 0
            If Not IsNothing(DR) Then
                DR.Close()
            End If

            sql = "select * from 入库单 where 状态<>'作废' and 单据类别='生产入库单' order by id "
            olddb.RunSql(sql, DR)

            While DR.Read()
                Recnum = Recnum + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = Recnum
                If Recnum / 10 = Int(Recnum / 10) Then Application.DoEvents()

                Dim rk_zb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(rk_zb)
                Dim rk_mx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX
                rk_mx = Nothing
                If Not IsNothing(SR) Then
                    SR.Close()
                End If

                sql = "select * from 入库单明细 where 单据编号='" & Replace(DR("单据编号") & "", "'", "''") & "' order by id "

                olddb.RunSql(sql, SR)

                If SR.HasRows = False Then
                    Continue While
                End If

                ' No partner code is carried, unlike 借入单 documents, which keep the supplier code.
                rk_zb.Ywlx = "生产入库单"
                rk_zb.Djbh = "SR" & DR("单据编号")
                rk_zb.Dwbh = ""
                rk_zb.Dwlx = ""
                rk_zb.ZF = False
                rk_zb.Already_SH_Flag = True
                rk_zb.TH = IIf(DR("退货") = "退货", True, False)
                Dim dt1 As Date = DR("日期")
                rk_zb.rq = dt1.ToString(OC_format_Date) & " 00:00:01"
                rk_zb.ck = DR("存放仓库")
                rk_zb.Jsr = OC_DbFiledVal_Ret_StrVal(DR("经手人"))
                rk_zb.Dj_State = OC_DbFiledVal_Ret_StrVal(DR("状态"))
                rk_zb.Llr = ""
                rk_zb.Lycj = ""
                rk_zb.Jqbh = OC_Curr_jqbh

                rk_zb.Zdr = OC_DbFiledVal_Ret_StrVal(DR("制单人"))
                rk_zb.djbz = OC_DbFiledVal_Ret_StrVal(DR("备注"))

                rk_zb.Hjsl = OC_DbFiledVal_Ret_DecimalVal(DR("合计数量"))
                rk_zb.Hjje = OC_DbFiledVal_Ret_DecimalVal(DR("合计金额"))
                rk_zb.Hjzl = 0
                rk_zb.Hjcbje = rk_zb.Hjje
                ' Only this importer links the document to a task number; the borrowing importer
                ' sets Scrw_Djbh empty.
                rk_zb.Scrw_Djbh = OC_DbFiledVal_Ret_StrVal(DR("生产任务单据编号"))

                I = -1
                Do While SR.Read()
                    I = I + 1

                    ReDim Preserve rk_mx(I)

                    MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(rk_mx(I))

                    rk_mx(I).djbh = rk_zb.Djbh
                    rk_mx(I).Ywlx = rk_zb.Ywlx

                    rk_mx(I).Already_SH_Flag = True

                    rk_mx(I).Cpbh = SR("产品编号")
                    rk_mx(I).Sl = OC_DbFiledVal_Ret_DecimalVal(SR("数量"))
                    rk_mx(I).Dj = OC_DbFiledVal_Ret_DecimalVal(SR("单价"))
                    ' ZK, SuiLi, XLH and DD_Djbh are not set here and keep their Ywdj_Mxb_Init
                    ' values.
                    rk_mx(I).je = OC_DbFiledVal_Ret_DecimalVal(SR("金额"))
                    rk_mx(I).Bz = OC_DbFiledVal_Ret_StrVal(SR("备注"))
                    rk_mx(I).Pc = OC_DbFiledVal_Ret_StrVal(SR("批次"))

                    rk_mx(I).cbdj = rk_mx(I).Dj
                    rk_mx(I).cbje = rk_mx(I).je

                    rk_mx(I).Dpzl = 0
                    rk_mx(I).Zlxj = 0
                Loop

                MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(rk_zb, rk_mx, Nothing)

                For I = 0 To UBound(rk_mx)
                    '库存调整表数据
                    SP.Kcdtb.Ywlx = rk_zb.Ywlx
                    SP.Kcdtb.Djbh = rk_zb.Djbh
                    ' The stock record carries no partner type, code or name for production
                    ' receipts.
                    SP.Kcdtb.Dwlx = ""
                    SP.Kcdtb.Dwlx_dwbh = ""
                    SP.Kcdtb.Dwlx_dwmc = ""
                    SP.Kcdtb.Rq = rk_zb.rq
                    SP.Kcdtb.Ck = rk_zb.ck
                    SP.Kcdtb.Cpbh = rk_mx(I).Cpbh
                    ' With TH true, a line of 5 units at 20 posts Sl -5, Je -100 and Cbje -100,
                    ' while Dj and Cbdj stay 20.
                    SP.Kcdtb.Sl = rk_mx(I).Sl * IIf(rk_zb.TH, -1, 1)
                    SP.Kcdtb.Dj = rk_mx(I).Dj
                    SP.Kcdtb.Je = rk_mx(I).je * IIf(rk_zb.TH, -1, 1)
                    SP.Kcdtb.Cbdj = rk_mx(I).cbdj
                    SP.Kcdtb.Cbje = rk_mx(I).cbje * IIf(rk_zb.TH, -1, 1)
                    SP.Kcdtb.Gh = rk_zb.Zdr
                    SP.Kcdtb.Jqbh = rk_zb.Jqbh
                    SP.Kcdtb.PC = rk_mx(I).Pc
                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

            End While

            Return True

        Catch ex As Exception
            ' The caller receives False and decides whether to go on with other imports.
            MessageBox.Show("导入【生产入库单】失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If Not IsNothing(DR) Then
                DR.Close()
            End If

            If Not IsNothing(SR) Then
                SR.Close()
            End If

        End Try
    End Function

#End Region

End Class
