' Imports a purchase goods-received note history from an old Access-style database into the
' current document, stock and money tables, and adds the form's button handlers for closing,
' testing the SQL Server connection, clearing data, backing up and refreshing product purchase
' price and supplier fields. IN_Yw_cgrkd reads each header, collects its detail lines, adds the
' document, then posts one stock movement per line and one money record. Progress is shown in a
' row it adds to the form's shared dt table and dgv grid. The two product buttons read 产品信息 row by
' row and write back through CNmain.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports NPOI.SS.UserModel
Imports lanrinia.MdlDataImport
Imports lanrinia.MyDJ
Imports lanrinia.MyProg

Imports Newtonsoft.Json
Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    Private Function IN_Yw_cgrkd(ByVal olddb As MyDB) As Boolean
        Dim myrec As OleDbDataReader = Nothing
        Dim myrec_mx As OleDbDataReader = Nothing
        Dim i_mx_Count As Integer
        Dim i_Count As Integer
        Try
            Dim myslq As String = ""
            ' The count query only sets the progress row's total; void documents and other
            ' document types are left out here and in the main query below, so the two figures
            ' match.
            Call olddb.RunSql("select count(*) as recnum from 入库单 where 状态<>'作废' and 单据类别='采购入库单'  ", myrec)
            myrec.Read()
            dr = dt.NewRow
            dr("项目") = "导入采购入库单"
            dr("总数") = myrec("recnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            ' Moves the grid's current cell to the new progress row so it scrolls into view while
            ' the import runs.
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)
            i_Count = 0
            If Not IsNothing(myrec) Then myrec.Close()
            Call olddb.RunSql("select * from 入库单 where 状态<>'作废' and 单据类别='采购入库单' order by id ", myrec)
            Do While myrec.Read

                i_Count += 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = i_Count
                ' Lets the form repaint every tenth header, e.g. at 10, 20 and 30, without paying
                ' for DoEvents on every row.
                If i_Count / 10 = Int(i_Count / 10) Then Application.DoEvents()

                Dim TmpMainDj As _DJStruct_Ywdj_ZB = Nothing
                Ywdj_Zb_Init(TmpMainDj)

                Dim TmpMxDJ() As _DJStruct_Ywdj_MX = Nothing

                ' The detail reader from the previous header must be closed before the variable is
                ' reused for the next query.
                If Not IsNothing(myrec_mx) Then myrec_mx.Close()
                olddb.RunSql("select * from 入库单明细 where 单据编号='" & Replace(myrec("单据编号").ToString(), "'", "''") & "' order by id ", myrec_mx)
                ' A header with no detail lines is counted in the progress but adds nothing to any
                ' table.
                If Not myrec_mx.HasRows Then Continue Do
                'main
                TmpMainDj.Ywlx = "采购入库单"
                ' Imported numbers get a "CR" prefix, so old number 1001 becomes CR1001.
                TmpMainDj.Djbh = "CR" & myrec("单据编号")
                TmpMainDj.Dwbh = myrec("供应商编号")
                TmpMainDj.Dwlx = "供应商"
                TmpMainDj.ZF = False
                TmpMainDj.Already_SH_Flag = True
                ' A header is treated as a return only when its 退货 field is exactly "退货"; the flag
                ' later flips signs on stock and money.
                TmpMainDj.TH = IIf(myrec("退货") = "退货", True, False)
                Dim dtOld As Date = myrec("日期")
                ' The old date keeps its day but always gets the time 00:00:01.
                TmpMainDj.rq = dtOld.ToString(OC_format_Date) & " 00:00:01"
                TmpMainDj.ck = myrec("存放仓库")
                TmpMainDj.Jsr = OC_DbFiledVal_Ret_StrVal(myrec("经手人"))
                TmpMainDj.Dj_State = OC_DbFiledVal_Ret_StrVal(myrec("状态"))
                TmpMainDj.Jqbh = OC_Curr_jqbh
                TmpMainDj.Zdr = OC_DbFiledVal_Ret_StrVal(myrec("制单人"))
                TmpMainDj.djbz = OC_DbFiledVal_Ret_StrVal(myrec("备注"))
                TmpMainDj.Hjsl = OC_DbFiledVal_Ret_DecimalVal(myrec("合计数量"))
                TmpMainDj.Hjje = OC_DbFiledVal_Ret_DecimalVal(myrec("合计金额"))
                TmpMainDj.Hjzl = 0
                ' The cost total is taken to equal the purchase amount total.
                TmpMainDj.Hjcbje = TmpMainDj.Hjje
                TmpMainDj.Scrw_Djbh = OC_DbFiledVal_Ret_StrVal(myrec("生产任务单据编号"))
                ' Starts at -1 so the first increment in the loop indexes element 0.
                i_mx_Count = -1
                'mx
                Do While myrec_mx.Read() = True
                    i_mx_Count += 1
                    ' The array grows by one element per detail row, keeping the lines already
                    ' filled.
                    ReDim Preserve TmpMxDJ(i_mx_Count)
                    Ywdj_Mxb_Init(TmpMxDJ(i_mx_Count))

                    TmpMxDJ(i_mx_Count).djbh = TmpMainDj.Djbh
                    TmpMxDJ(i_mx_Count).Ywlx = TmpMainDj.Ywlx
                    TmpMxDJ(i_mx_Count).Already_SH_Flag = True

                    TmpMxDJ(i_mx_Count).Cpbh = myrec_mx("产品编号")
                    TmpMxDJ(i_mx_Count).Sl = OC_DbFiledVal_Ret_DecimalVal(myrec_mx("数量"))
                    TmpMxDJ(i_mx_Count).Dj = OC_DbFiledVal_Ret_DecimalVal(myrec_mx("单价"))
                    TmpMxDJ(i_mx_Count).je = OC_DbFiledVal_Ret_DecimalVal(myrec_mx("金额"))

                    TmpMxDJ(i_mx_Count).Bz = OC_DbFiledVal_Ret_StrVal(myrec_mx("备注"))
                    TmpMxDJ(i_mx_Count).Pc = OC_DbFiledVal_Ret_StrVal(myrec_mx("批次"))

                    TmpMxDJ(i_mx_Count).DD_Djbh = OC_DbFiledVal_Ret_StrVal(myrec_mx("明细订单单据编号"))

                    ' Both PD fields and the cost price are seeded from the line's unit price.
                    TmpMxDJ(i_mx_Count).PD_ykje = TmpMxDJ(i_mx_Count).Dj
                    TmpMxDJ(i_mx_Count).PD_Qje = TmpMxDJ(i_mx_Count).Dj

                    TmpMxDJ(i_mx_Count).cbdj = TmpMxDJ(i_mx_Count).Dj
                    TmpMxDJ(i_mx_Count).cbje = TmpMxDJ(i_mx_Count).je

                    TmpMxDJ(i_mx_Count).Dpzl = 0
                    TmpMxDJ(i_mx_Count).Zlxj = 0
                Loop

                ' The document and its lines are added before any stock or money posting.
                Ywdj_Add(TmpMainDj, TmpMxDJ, Nothing)

                ' TmpMxDJ is not empty here, because the HasRows check above means at least one
                ' line was read.
                For i_mx_Count = 0 To UBound(TmpMxDJ)
                    ' Each line's stock movement is posted here, once the document itself is
                    ' added.
                    SP.Kcdtb.Ywlx = TmpMainDj.Ywlx
                    SP.Kcdtb.Djbh = TmpMainDj.Djbh
                    SP.Kcdtb.Dwlx = TmpMainDj.Dwlx
                    SP.Kcdtb.Dwlx_dwbh = TmpMainDj.Dwbh
                    ' The stock record stores the supplier's name as well as its number, looked up
                    ' through Gys.
                    SP.Kcdtb.Dwlx_dwmc = Gys.Get_Gys_Mc(TmpMainDj.Dwbh)
                    SP.Kcdtb.Rq = TmpMainDj.rq
                    SP.Kcdtb.Ck = TmpMainDj.ck

                    SP.Kcdtb.Cpbh = TmpMxDJ(i_mx_Count).Cpbh
                    ' For a return, quantity, amount and cost amount are negated while unit prices
                    ' stay positive, e.g. quantity 5 posts as -5.
                    SP.Kcdtb.Sl = TmpMxDJ(i_mx_Count).Sl * IIf(TmpMainDj.TH, -1, 1)
                    SP.Kcdtb.Dj = TmpMxDJ(i_mx_Count).Dj
                    SP.Kcdtb.Je = TmpMxDJ(i_mx_Count).je * IIf(TmpMainDj.TH, -1, 1)
                    SP.Kcdtb.Cbdj = TmpMxDJ(i_mx_Count).cbdj
                    SP.Kcdtb.Cbje = TmpMxDJ(i_mx_Count).cbje * IIf(TmpMainDj.TH, -1, 1)

                    SP.Kcdtb.Gh = TmpMainDj.Zdr
                    SP.Kcdtb.Jqbh = TmpMainDj.Jqbh
                    SP.Kcdtb.PC = TmpMxDJ(i_mx_Count).Pc


                    SP.kcdtb_add_And_AddKcSL(SP.Kcdtb)
                Next

                ' One money record per document carries the header total, negated for returns,
                ' with 现金 as the settlement method.
                Call JEB_Add(New _DJStruct_Jeb With {
                                    .Djbh = TmpMainDj.Djbh,
                                    .DwType = TmpMainDj.Dwlx,
                                    .DwType_Dwbh = TmpMainDj.Dwbh,
                                    .Je = TmpMainDj.Hjje * IIf(TmpMainDj.TH, -1, 1),
                                    .Jqbh = TmpMainDj.Jqbh,
                                    .Jsfs = "现金",
                                    .Jsr = TmpMainDj.Zdr,
                                    .Rq = TmpMainDj.rq,
                                    .Ywlx = TmpMainDj.Ywlx,
                                    .Bz = TmpMainDj.djbz}, True)

            Loop
            ' True is returned only once every header has been processed; the first exception
            ' stops the import, shows a message and returns False.
            IN_Yw_cgrkd = True
        Catch ex As Exception
            MessageBox.Show("导入【采购入库单】失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Both readers are closed here whether the import finished or failed.
            If Not IsNothing(myrec) Then myrec.Close()
            If Not IsNothing(myrec_mx) Then myrec_mx.Close()

        End Try

    End Function

    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        ' Returns Cancel to whoever opened the form with ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Btntestsql_Click(sender As Object, e As EventArgs) Handles Btntestsql.Click
        ' Tests the connection using the server, database, user and password text boxes as
        ' entered.
        If Mdl_公共子程序.Test_Link_SQL(TxtSQLServerName.Text, TxtSQLDBname.Text,
                   TxtSQLUsername.Text,
                   TxtSQLPassword.Text) Then
            MessageBox.Show("数据库连接成功！", "成功", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("数据库连接失败！", "失败", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub


    Private Sub BtnCls_All_Data_Click(sender As Object, e As EventArgs) Handles BtnCls_All_Data.Click
        Call Cls_ALL_data()
    End Sub

    Private Sub BtnBak_Click(sender As Object, e As EventArgs) Handles BtnBak.Click
        ' The backup path is shown only when Bak_Db reports success; on failure nothing is
        ' displayed here.
        If mdb_bak.Bak_Db(LOC_Str_bakdbpath) Then
            MessageBox.Show("数据已备份到: " & vbCrLf & vbCrLf & LOC_Str_bakdbpath)
        End If

    End Sub

    ''' <summary>
    ''' Restarts VB's Rnd sequence with the negated value of KeyMa, so the same input gives the same
    ''' output each time. It then XORs each character code with a value from 0 to 127 drawn from
    ''' that sequence. Empty input and any exception return an empty string.
    ''' </summary>
    Private Function EDcode(ByVal CharString As String) As String
        Dim KeyString, Kchar As String
        Dim KeyLong As Single
        Dim AscShift, EncryptAsc As Integer
        Dim i As Long
        Dim KeyMa As Integer = 916
        KeyString = ""


        Try
            If Len(CharString) = 0 Then EDcode = "" : Exit Function
            KeyLong = Rnd(0 - KeyMa)
            For i = 0 To CharString.Length - 1
                Kchar = CharString.Substring(i, 1)   '提取字串的i位元置
                EncryptAsc = Asc(Kchar)                '取i位元置字符的ASCII码
                AscShift = Int(Rnd() * 256) And &H7F '与&H7F进行AND运算是为了 AscShift处于0-127之间
                EncryptAsc = EncryptAsc Xor AscShift
                Kchar = Chr(EncryptAsc)
                KeyString = KeyString & Kchar
            Next
            EDcode = KeyString
        Catch
            EDcode = ""
        End Try
    End Function


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim sql As String = ""
        Dim myrec As OleDb.OleDbDataReader = Nothing
        Dim myrec1 As OleDb.OleDbDataReader = Nothing

        ' For each product, takes the newest 采购入库单 row in 库存动态表 and copies its unit price and unit
        ' name into 进货价 and 供应商. Products with no such row are left unchanged.
        sql = "select 产品编号 from 产品信息 "
        Call CNmain.RunSql(sql, myrec)
        Do While myrec.Read()
            Dim 产品编号 As String = OC_DbFiledVal_Ret_StrVal(myrec("产品编号"))
            ' Ordering by 日期 descending means the single Read below gets the latest purchase.
            sql = "select 单价,单位编号,单位名称 from 库存动态表 where 产品编号='" & Replace(产品编号, "'", "''") & "' and 业务类型='采购入库单' order by 日期 desc"

            Call CNmain.RunSql(sql, myrec1)
            If myrec1.HasRows Then
                myrec1.Read()
                Dim 单价 As Decimal = OC_DbFiledVal_Ret_DecimalVal(myrec1("单价"))
                Dim 单位编号 As String = myrec1("单位编号")
                Dim 单位名称 As String = myrec1("单位名称")
                CNmain.RunSql("update 产品信息 set 进货价=" & 单价 _
                 & " ,供应商='" & Replace(单位名称, "'", "''") & "' where 产品编号='" & Replace(产品编号, "'", "''") & "'")

            End If
            ' The inner reader is closed on every pass, so the next product's query can reuse it
            ' while the outer reader stays open.
            myrec1.Close()
        Loop
        myrec.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim gya As New Class_GYS()
        Dim sql As String = ""
        Dim myrec As OleDb.OleDbDataReader = Nothing
        Dim myrec1 As OleDb.OleDbDataReader = Nothing

        ' Replaces each product's 供应商 value with the name Class_GYS returns for that value.
        sql = "select 产品编号,供应商 from 产品信息 "
        Call CNmain.RunSql(sql, myrec)
        Do While myrec.Read()
            Dim 产品编号 As String = OC_DbFiledVal_Ret_StrVal(myrec("产品编号"))
            Dim 供应商 As String = OC_DbFiledVal_Ret_StrVal(myrec("供应商"))
            Dim 供应商名称 As String = gya.Get_Gys_Mc(供应商)

            ' Single quotes in the name and product number are doubled so they stay inside the SQL
            ' string literals.
            CNmain.RunSql("update 产品信息 set 供应商='" & Replace(供应商名称, "'", "''") & "' where 产品编号='" & Replace(产品编号, "'", "''") & "'")
        Loop
        myrec.Close()

    End Sub
End Class
