' Builds a cash and bank ledger for one settlement account over a chosen date range, shown in a
' grid that can be printed or used to open the source document. find_sp first works out the
' balance at the range's end by starting from Get_JSFS_Je and backing out every movement dated
' after the end date. It then reads the in-range movements in date order, adds them as rows and
' totals them. From those totals it works back to the opening balance. Opening and balance rows
' bracket the detail rows through their 序号 values.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Public Class frmreport_xjyhszmx

    ''' <summary>
    ''' Binds Dt to DGV in find_sp, adding a sum row for the 金额 column labelled in the 帐号 column.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable '存放数据-

    ''' <summary>
    ''' The form closes itself if the user holds neither the other-income nor the expense view
    ''' permission; holding either one is enough.
    ''' </summary>
    Sub New()
        InitializeComponent()
        If (Not Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_查看单据", False, "") And Not Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_查看单据", False, "")) Then
            MessageBox.Show("您需要 费用支出 或 其它收入 的业务查看权限!")
            Me.Close()
        End If
    End Sub
    Private Sub frmreport_xjyhszb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The date range defaults to the current month, and the account combo is filled before any
        ' query can run.
        DTPrq1.Value = Mdl_公共子程序.Get_CurMonth_First_DateAndTime
        DTPrq2.Value = Mdl_公共子程序.Get_CurMonth_End_DateAndTime
        Mdl_填充.Fill_JSFS(cmbjsfs, "", False)
    End Sub
    Private Sub dt_init()
        Dt = New DataTable
        Dt.Columns.Add("序号", GetType(Integer))
        Dt.Columns.Add("帐号", GetType(String))
        Dt.Columns.Add("日期", GetType(String))
        Dt.Columns.Add("业务类型", GetType(String))
        Dt.Columns.Add("单据编号", GetType(String))
        Dt.Columns.Add("单位名称", GetType(String))
        Dt.Columns.Add("金额", GetType(Decimal))
        Dt.Columns.Add("备注", GetType(String))
    End Sub

    Sub find_sp()
        Dim DR As OleDb.OleDbDataReader = Nothing


        Dim DRow As DataRow
        Dim CLass_kh As Class_Kh
        Dim Class_GYS As Class_GYS
        Try
            dt_init()
            CLass_kh = New Class_Kh
            Class_GYS = New Class_GYS

            ' QC starts as the value from Get_JSFS_Je and is later recomputed as the opening
            ' balance. QM is the balance at the end date. ZR and ZC are signed movement totals.
            Dim JE_QC As Decimal, JE_QM As Decimal, JE_ZR As Decimal, JE_ZC As Decimal
            If cmbjsfs.Text = "" Then
                MessageBox.Show("请先选择一个帐号!")
                Exit Sub
            End If
            Dim Bjlx As String, Cbjlx() As String = {"金额"}, sqltxt As String
            Bjlx = "帐号"
            sqltxt = ""
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            '期初 ------------------------------------------
            JE_QC = Get_JSFS_Je(cmbjsfs.Text)


            JE_ZR = 0 : JE_ZC = 0
            ' Only movements strictly after the end date are summed here, and that sum turns QC
            ' into QM. Rows of types other than the four matched below are read but ignored.
            sqltxt = "select 业务类型, sum(金额) as je from 金额表 where 结算方式='" & cmbjsfs.Text.Replace("'", "''") & "'"
            ' The date literal is built from OC_format_DateTime and wrapped in the delimiters the
            ' query text expects.
            sqltxt &= " and 日期 > ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            sqltxt &= " group by  业务类型 "
            Call CNmain.RunSql(sqltxt, DR)
            Do While DR.Read
                Select Case DR("业务类型").ToString
                    Case "收款单"
                        JE_ZR -= OC_DbFiledVal_Ret_DecimalVal(DR("je"))
                    Case "预收款单"
                        JE_ZR -= OC_DbFiledVal_Ret_DecimalVal(DR("je"))
                    Case "付款单"
                        JE_ZC -= OC_DbFiledVal_Ret_DecimalVal(DR("je"))
                    Case "预付款单"
                        JE_ZC -= OC_DbFiledVal_Ret_DecimalVal(DR("je"))

                End Select
            Loop

            '公司收入支出--
            sqltxt = "select 业务类型, sum(金额) as je from 金额表 where 结算方式='" & cmbjsfs.Text.Replace("'", "''") & "'"
            sqltxt &= " and 日期 > ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###  "
            sqltxt &= " and 单位类型 = '公司'  "
            sqltxt &= " and 业务类型  in ('其它收入' ,'费用支出')  "
            sqltxt &= " group by  业务类型 "
            Call CNmain.RunSql(sqltxt, DR)

            Do While DR.Read
                Select Case DR("业务类型").ToString
                    Case "其它收入"
                        JE_ZR += OC_DbFiledVal_Ret_DecimalVal(DR("je"))
                    Case "费用支出"
                        JE_ZC -= OC_DbFiledVal_Ret_DecimalVal(DR("je"))
                End Select
            Loop

            ' Worked example: with QC=1000, a later 收款单 sum of 200 gives ZR=-200, and a 付款单 sum of
            ' 50 gives ZC=-50. QM is then 1000+200-50=1150.
            JE_QM = JE_QC - JE_ZR + JE_ZC
            ' i starts at 1, and the loop increments it before use, so detail rows are numbered
            ' from 2 and 序号 1 stays free for the opening row.
            Dim i As Integer = 1
            '具体流水
            sqltxt = "select 日期,业务类型,单据编号,  金额,单据备注,单位类型,单位类型_单位编号 as 单位编号 from 金额表 where 结算方式='" & cmbjsfs.Text.Replace("'", "''") & "'"
            sqltxt &= " and 日期 >= ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            sqltxt &= " and 日期 <= ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            sqltxt &= " order by  日期 "
            Call CNmain.RunSql(sqltxt, DR)
            ' ZR and ZC are reset so that they now hold only the in-range movements, using the
            ' same sign rules as the queries above.
            JE_ZR = 0 : JE_ZC = 0

            Dim Dwnm As String
            Do While DR.Read
                DRow = Dt.NewRow
                i += 1
                DRow("序号") = i
                DRow("帐号") = cmbjsfs.Text
                DRow("日期") = OC_DbFiledVal_Ret_DateVal(DR("日期")).ToString(Mdl_全局变量.OC_format_DateTime)
                DRow("业务类型") = DR("业务类型").ToString
                DRow("单据编号") = DR("单据编号").ToString
                DRow("备注") = DR("单据备注").ToString

                Dwnm = DR("单位编号").ToString
                Dim je As Decimal = OC_DbFiledVal_Ret_DecimalVal(DR("金额"))

                ' Receipts are shown negated and named from the customer lookup, while payments
                ' keep their sign and are named from the supplier lookup. For other income or
                ' expenses from a non-company unit, and for any unlisted type, 金额 and 单位名称 are
                ' left unset.
                Select Case DR("业务类型").ToString()
                    Case "收款单"
                        DRow("单位名称") = CLass_kh.Get_kh_Mc(Dwnm)
                        DRow("金额") = je * -1
                        JE_ZR -= je '借方 统计为负
                    Case "预收款单"
                        DRow("单位名称") = CLass_kh.Get_kh_Mc(Dwnm)
                        DRow("金额") = je * -1
                        JE_ZR -= je '借方 统计为负

                    Case "付款单"
                        DRow("单位名称") = Class_GYS.Get_Gys_Mc(Dwnm)
                        DRow("金额") = je
                        JE_ZC -= je '借方

                    Case "预付款单"
                        DRow("单位名称") = Class_GYS.Get_Gys_Mc(Dwnm)
                        DRow("金额") = je
                        JE_ZC -= je '借方


                    Case "其它收入"
                        If DR("单位类型").ToString = "公司" Then
                            DRow("单位名称") = "公司"
                            DRow("金额") = je
                            JE_ZR += je '贷方 
                        End If
                    Case "费用支出"
                        If DR("单位类型").ToString = "公司" Then
                            DRow("单位名称") = "公司"
                            DRow("金额") = je
                            JE_ZC -= je '借方
                        End If
                End Select

                ' A row is added only when its amount reads as nonzero. This drops zero-value
                ' documents and rows whose amount was never set. 序号 still advances for dropped
                ' rows, so numbering can have gaps.
                If OC_DbFiledVal_Ret_DecimalVal(DRow("金额")) = 0 Then


                Else
                    Dt.Rows.Add(DRow)
                End If
            Loop

            '期初

            JE_QC = JE_QM - JE_ZR + JE_ZC
            DRow = Dt.NewRow
            DRow("序号") = 1
            DRow("帐号") = cmbjsfs.Text
            DRow("日期") = ""
            DRow("业务类型") = "期初"
            DRow("单据编号") = ""
            DRow("单位名称") = ""
            DRow("金额") = JE_QC
            DRow("备注") = ""
            Dt.Rows.Add(DRow)
            ' The balance row takes the number after the last detail number, so sorting by 序号
            ' places it last.
            i += 1
            DRow = Dt.NewRow
            DRow("序号") = i
            DRow("帐号") = cmbjsfs.Text
            DRow("日期") = ""
            DRow("业务类型") = "结余"
            DRow("单据编号") = ""
            DRow("单位名称") = ""
            DRow("金额") = JE_QM
            DRow("备注") = ""
            Dt.Rows.Add(DRow)

            Dt.DefaultView.Sort = " 序号 ASC "

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Bjlx
            CLass_Dgv.T_Sumcol_hjcols = Cbjlx
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' T_table_Name ties the grid to a name made from the form and grid names; the print
            ' dialog receives the same name.
            CLass_Dgv.OC_Dt_To_Dgv()
        Catch ex As Exception
            MsgBox("统计失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Only the reader from the last query is closed here, and the progress prompt is
            ' closed even if the query fails.
            If Not IsNothing(DR) Then DR.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click

        ' The print form is checked for disposal before being shown, since it may already be
        ' disposed once its constructor finishes.
        Dim FRM_prndgv As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "现金银行收支表", "")
        If FRM_prndgv Is Nothing OrElse FRM_prndgv.IsDisposed Then Exit Sub
        Call FRM_prndgv.ShowDialog()
        Call FRM_prndgv.Dispose()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Call Me.Close()
    End Sub

    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click
        Dim DH As String = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        DH = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' The opening and balance rows carry an empty document number, so selecting them stops
        ' here.
        If DH = "" Then
            MsgBox("请先在表格中选择一个单据！")
            Exit Sub
        End If

        ' The document is opened by its number together with the row's business type, since
        ' numbers are looked up per type.
        Call Mdl_金额_收款单_付款单.Ywdj_Look_DJ(DH, DGV.CurrentRow.Cells("业务类型").Value.ToString, False, "", False)


    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call find_sp()
    End Sub
End Class
