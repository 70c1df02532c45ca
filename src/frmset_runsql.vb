' Provides database maintenance tools. Btnok runs a typed SQL command on either the main or the
' system connection, logs it first, and shows SELECT results in a report form. The other buttons
' run fixed batch jobs on CNmain or on two Access files: copying spec fields between product
' tables, rebuilding stock counts from 库存动态表, and recomputing document and supplier totals. Each
' batch job first reads its keys into an array grown with ReDim Preserve, then loops over that
' array to issue per-key queries and updates.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyRunTimes.Mdl_加密

Public Class frmset_runsql


    Private Sub Btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnok.Click
        '执行命令(sql)
        If optmain.Checked = False And optsys.Checked = False Then
            MessageBox.Show("请先选择一个执行对象！")
            Exit Sub
        End If
        If txtsql.Text.Trim = "" Then
            MessageBox.Show("请先录入sql命令！")
            Exit Sub
        End If
        Try
            ' The trimmed text is written back so that logging, the SELECT prefix test and
            ' execution all use the same text.
            txtsql.Text = txtsql.Text.Trim
            ' The command is logged with the current time and OC_Curr_Gh before it runs, so
            ' failing commands are logged too; single quotes are doubled for embedding.
            Sysrec_Add(Now(), OC_Curr_Gh, txtsql.Text.Replace("'", "''").Replace("""", """"))
            ' Only text starting with "select " (any case, trailing space required) takes the
            ' reader path; "select*" or "select" followed by a tab falls to the non-query branch.
            If txtsql.Text.StartsWith("select ", StringComparison.OrdinalIgnoreCase) Then
                Dim Sqlrd As OleDbDataReader = Nothing
                If optmain.Checked = True Then
                    CNmain.RunSql(txtsql.Text, Sqlrd)
                Else
                    CNsys.RunSql(txtsql.Text, Sqlrd)
                End If
                Dim frmXXXX As New frmFrom_Report
                frmXXXX.Show()
                frmXXXX.Disp_SQL_Ret_Sqlrd(Sqlrd)
            Else
                If optmain.Checked = True Then
                    CNmain.RunSql(txtsql.Text)
                Else
                    CNsys.RunSql(txtsql.Text)
                End If
                MessageBox.Show("执行命令已完成！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Any exception from logging, execution or display lands here and only its message is
            ' shown; earlier statements are not undone.
            MessageBox.Show("执行命令失败！" & vbCrLf & ex.Message, "失败", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' For each product code in kcdb.mdb, looks up the same code in kcgldb.mdb and copies 规格型号 into
    ''' 辅助编号1, 规格型号1 into 规格型号, and 规格型号2 into 材质.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cn1 As New MyDB
        cn1.OpenDb("access", "E:\客户数据\202007\kcgldb - 副本\kcgldb.mdb", "admin", Mdb_Pass, "")
        Dim cn As New MyDB
        cn.OpenDb("access", "E:\客户数据\202007\kcgldb - 副本\kcdb.mdb", "admin", Mdb_Pass, "")
        Dim Sqlrd As OleDbDataReader = Nothing
        Dim Sqlrd1 As OleDbDataReader = Nothing
        Sqlrd1 = Nothing
        cn.RunSql("select 产品编号 from 产品信息 order by 产品编号", Sqlrd1)
        Dim chpbh As String
        Do While Sqlrd1.Read
            ' The code is quote-escaped once and reused in both the lookup and the update.
            chpbh = CStr(Sqlrd1("产品编号")).Replace("'", "''")
            cn1.RunSql("select 产品编号,规格型号,规格型号1,规格型号2 from 产品信息 where 产品编号='" & chpbh & "'", Sqlrd)
            If Sqlrd.HasRows Then
                Sqlrd.Read()
                ' Appending "" turns a DBNull field into an empty string before the quotes are
                ' doubled.
                cn.RunSql("update 产品信息 set 辅助编号1='" & Replace(Sqlrd("规格型号") & "", "'", "''") & "',规格型号='" & Replace(Sqlrd("规格型号1") & "", "'", "''") & "',材质='" & Replace(Sqlrd("规格型号2") & "", "'", "''") & "' where 产品编号='" & chpbh & "'")
            End If
            ' Closed on every pass, matched or not, so the next lookup can refill the same
            ' variable.
            Sqlrd.Close()
        Loop
    End Sub

    Private Sub btnre_cmp_kcsl_Click(sender As Object, e As EventArgs) Handles btnre_cmp_kcsl.Click
        '依据库存明细，重新核算所有产品的库存数量
        re_cmp_kcsl()
    End Sub
    ''' <summary>
    ''' Rebuilds stock from movements. Example: movement rows A +10, A -3 and B +5 give 仓库 A=7 and
    ''' B=5, and 产品信息 数量=12.
    ''' </summary>
    Private Sub re_cmp_kcsl()
        '把产品信息表，仓库表中的库存数量清零先
        CNmain.RunSql("update 仓库 set 数量=0,报损数=0")
        CNmain.RunSql("update 产品信息 set 数量=0,报损数=0")
        Dim resu1 As OleDbDataReader = Nothing
        Dim chsql_tem As String = ""
        Dim chcpbh() As String = Nothing
        ' -1 marks an empty list; with no products the loop runs 0 To -1 and does nothing.
        Dim ichcpbhdimn As Integer = -1
        CNmain.RunSql("Select 产品编号,数量,报损数 from 产品信息  ", resu1)
        Do While resu1.Read
            ichcpbhdimn += 1
            ReDim Preserve chcpbh(ichcpbhdimn)
            chcpbh(ichcpbhdimn) = CStr(resu1("产品编号")).Replace("'", "''")
        Loop
        resu1.Close()
        Dim jj, k As Integer
        Dim cpsl_tot As Decimal
        For jj = 0 To ichcpbhdimn
            ' Closes the previous product's grouped reader before the variable is filled again.
            If Not IsNothing(resu1) Then resu1.Close()
            CNmain.RunSql("select  仓库,sum(数量) as sl from 库存动态表 where 产品编号='" & chcpbh(jj) & "'  group by 仓库 ", resu1)
            cpsl_tot = 0
            Do While resu1.Read
                cpsl_tot += OC_DbFiledVal_Ret_DecimalVal(resu1("sl"))
                chsql_tem = "update 仓库 set 数量=" & resu1("sl") & ",报损数=0 where 产品编号='" & chcpbh(jj) & "' and 仓库='" & Replace(resu1("仓库") & "", "'", "''") & "'"
                ' k is reset to 0; if it is still 0 after the update, the warehouse row is treated
                ' as missing and inserted.
                k = 0
                CNmain.RunSql(chsql_tem, k)
                If k = 0 Then
                    chsql_tem = "insert into 仓库 (产品编号,仓库,数量,报损数) values ('" & chcpbh(jj) & "','" & Replace(resu1("仓库") & "", "'", "''") & "'," & OC_DbFiledVal_Ret_DecimalVal(resu1("sl")) & ",0)"
                    CNmain.RunSql(chsql_tem)
                End If
            Loop
            ' cpsl_tot is the sum over all warehouses for this product.
            chsql_tem = "update 产品信息 set 数量=" & cpsl_tot & ",报损数=0 where 产品编号='" & chcpbh(jj) & "'"
            CNmain.RunSql(chsql_tem)
        Next
    End Sub
    ''' <summary>
    ''' For 采购入库单 documents in a fixed time window, this fills zero detail 金额 values, sums the
    ''' details into the document totals and 金额表, and then recomputes 总金额 for every supplier seen in
    ''' that window.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim resu1 As OleDbDataReader = Nothing
        Dim chsql_tem As String = ""
        Dim chdjbh() As String = Nothing
        Dim doudj() As Decimal = Nothing
        Dim bltui() As Boolean = Nothing
        Dim i, k As Integer
        Dim st_riq, en_riq As String
        k = -1
        st_riq = "2025-03-10 00:00:01"
        en_riq = "2025-03-10 23:00:01"

        ' Only a subquery; the next line wraps it into the IN clause.
        chsql_tem = "Select 单据编号  from 业务单据 where 业务类型 = '采购入库单' and  日期 between ###" & st_riq & "### and ###" & en_riq & "###  "
        ' Only lines with nonzero 单价 and zero 金额 change: 金额 becomes 数量*折后单价, and 盘点前金额 becomes
        ' 数量*税后单价.
        chsql_tem = "update 业务单据明细 set 金额 = 数量 * 折后单价 , 盘点前金额 = 数量 * 税后单价  where 业务类型 = '采购入库单'  and 单价 <>0 and 金额 = 0  and 单据编号 in (" & chsql_tem & ")"
        CNmain.RunSql(chsql_tem)
        CNmain.RunSql("Select 单据编号,退货 from 业务单据 where 业务类型 = '采购入库单' and  日期 between ###" & st_riq & "### and ###" & en_riq & "###  ", resu1)

        Do While resu1.Read
            k += 1
            ReDim Preserve chdjbh(k)
            ReDim Preserve doudj(k)
            ReDim Preserve bltui(k)
            chdjbh(k) = CStr(resu1("单据编号")).Replace("'", "''")
            bltui(k) = OC_DbFiledVal_Ret_BooleanVal(resu1("退货"))
            doudj(k) = 0
        Loop
        resu1.Close()

        ' Sums are gathered first and written in a separate loop, so resu1 is closed before any
        ' update runs.
        For i = 0 To k

            chsql_tem = "select sum(金额) as je from  业务单据明细 where 单据编号 ='" & chdjbh(i) & "'"
            CNmain.RunSql(chsql_tem, resu1)

            If resu1.HasRows Then
                resu1.Read()
                'doudj为和
                doudj(i) = OC_DbFiledVal_Ret_DecimalVal(resu1("je"))
            Else
                doudj(i) = 0
            End If
            resu1.Close()

        Next
        For i = 0 To k

            chsql_tem = "update   业务单据 set 合计金额=" & doudj(i) & ",合计盘点前金额 = " & doudj(i) & " where 单据编号 ='" & chdjbh(i) & "'"
            CNmain.RunSql(chsql_tem)

            ' Return documents (退货 true) are stored negated; a total of 120 goes into 金额表 as -120.
            If Not bltui(i) Then
                chsql_tem = "update   金额表 set 金额=" & doudj(i) & " where 单据编号 ='" & chdjbh(i) & "'"
            Else
                chsql_tem = "update   金额表 set 金额=" & doudj(i) * -1 & " where 单据编号 ='" & chdjbh(i) & "'"
            End If
            CNmain.RunSql(chsql_tem)
        Next

        '''更新供应商的总金额*******

        Dim chgys() As String = Nothing
        Dim doudj_gys() As Decimal = Nothing
        Dim j As Integer
        j = -1
        CNmain.RunSql("Select distinct 单位编号  from 业务单据 where 业务类型 = '采购入库单' and  日期 between ###" & st_riq & "### and ###" & en_riq & "###  ", resu1)

        Do While resu1.Read
            j += 1
            ReDim Preserve chgys(j)
            ReDim Preserve doudj_gys(j)
            chgys(j) = CStr(resu1("单位编号")).Replace("'", "''")
            doudj_gys(j) = 0
        Loop
        resu1.Close()

        For i = 0 To j

            ' The supplier sum covers every 金额表 row of the three listed business types for that
            ' supplier, not only the dated window.
            chsql_tem = "select sum(金额) as je from  金额表 where 单位类型='供应商'  and 业务类型 in ('采购入库单','外加工入库单','外加工出库单')  and 单位类型_单位编号 ='" & chgys(i) & "'  "
            CNmain.RunSql(chsql_tem, resu1)

            If resu1.HasRows Then
                resu1.Read()
                'doudj为和
                doudj_gys(i) = OC_DbFiledVal_Ret_DecimalVal(resu1("je"))
            Else
                doudj_gys(i) = 0
            End If
            resu1.Close()

        Next
        For i = 0 To j

            ' 单位编号 from 业务单据 is matched against 供应商编号.
            chsql_tem = "update   [供应商信息] set 总金额=" & doudj_gys(i) & " where 供应商编号 ='" & chgys(i) & "'"
            CNmain.RunSql(chsql_tem)


        Next

    End Sub

    ''' <summary>
    ''' For 外加工 documents whose detail lines carry the fixed 批次 marker, this recomputes 合计数量 from
    ''' their details.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim resu1 As OleDbDataReader = Nothing
        Dim chsql_tem As String = ""
        Dim chdjbh() As String = Nothing
        Dim douhj() As Decimal = Nothing
        Dim i, k As Integer
        k = -1

        CNmain.RunSql("Select distinct 单据编号  from 业务单据明细  where 业务类型 like '外加工%' and 批次='更改数量20241021' ", resu1)

        Do While resu1.Read
            k += 1
            ReDim Preserve chdjbh(k)
            ReDim Preserve douhj(k)
            chdjbh(k) = CStr(resu1("单据编号")).Replace("'", "''")
            douhj(k) = 0
        Loop
        resu1.Close()

        For i = 0 To k

            ' The sum covers all detail lines of the document, not only those with the marker.
            chsql_tem = "select sum(数量) as sl from  业务单据明细 where 单据编号 ='" & chdjbh(i) & "'"
            CNmain.RunSql(chsql_tem, resu1)

            If resu1.HasRows Then
                resu1.Read()
                douhj(i) = OC_DbFiledVal_Ret_DecimalVal(resu1("sl"))
            Else
                douhj(i) = 0
            End If
            resu1.Close()

        Next

        For i = 0 To k

            chsql_tem = "update   业务单据 set 合计数量=" & douhj(i) & " where 单据编号 ='" & chdjbh(i) & "'"
            CNmain.RunSql(chsql_tem)


        Next
    End Sub
End Class
