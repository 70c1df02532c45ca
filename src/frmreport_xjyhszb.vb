' Builds a cash and bank summary with one row per settlement method, showing its opening balance,
' inflow, outflow and closing balance for the period chosen in DTPrq1 and DTPrq2. The constructor
' checks permissions and Load sets the default dates. BtnFind runs find_sp, which builds a fresh
' DataTable with dt_init and hands it to the shared CLass_Dgv helper for display. The print and
' detail buttons then work from the grid's current contents.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Public Class frmreport_xjyhszb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Dim B1, B2 As Boolean
        ' The form may only be used with view permission for other income or for expense
        ' documents; holding either one is enough.
        B1 = Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_查看单据", False, "")
        B2 = Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_查看单据", False, "")
        If Not B1 And Not B2 Then
            MessageBox.Show("您需要 费用支出 或 其它收入 的业务查看权限!")
            ' The form is closed when the user has neither permission.
            Me.Close()
        Else


        End If
    End Sub
    Private Sub frmreport_xjyhszb_Load(sender As Object, e As EventArgs) Handles Me.Load
        DTPrq1.Value = Mdl_公共子程序.Get_CurMonth_First_DateAndTime
        DTPrq2.Value = Mdl_公共子程序.Get_CurMonth_End_DateAndTime
    End Sub
    ''' <summary>
    ''' Recreates the table on each run so rows from an earlier search are not kept.
    ''' </summary>
    Private Sub dt_init()
        Dt = New DataTable
        Dt.Columns.Add("序号", GetType(Integer))
        Dt.Columns.Add("帐号", GetType(String))
        Dt.Columns.Add("期初", GetType(Decimal))
        Dt.Columns.Add("本期入", GetType(Decimal))
        Dt.Columns.Add("本期出", GetType(Decimal))
        Dt.Columns.Add("结余", GetType(Decimal))
    End Sub
    Private Sub find_sp()
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Dim SQL_Str122 As String
        Dim Name_HJ(), Sumcol_Text As String
        Dim n1, n2 As Decimal
        Dim Dr As DataRow
        Dim oc_期初, ab, oc_期初_期, 本期入, 本期出 As Decimal

        Try
            dt_init()

            Sumcol_Text = "帐号"
            Name_HJ = New String() {"期初", "本期入", "本期出", "结余"}

            SQL_Str122 = ""

            ' The progress prompt opened here is closed in the Finally block, whether or not the
            ' search succeeds.
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            For i = 0 To SysVal_Jsfs_name.GetUpperBound(0)
                ' The figure returned by Get_JSFS_Je is the starting point; the next two query
                ' pairs subtract movements from it to reach the closing and opening balances.
                oc_期初 = Get_JSFS_Je(SysVal_Jsfs_name(i))

                本期入 = 0
                本期出 = 0

                ' The first pair of queries totals movements dated after DTPrq2. Receipt and
                ' advance-receipt sums are subtracted into 本期入, and payment and advance-payment
                ' sums are subtracted into 本期出.
                SQL_Str122 = "select 业务类型, sum(金额) as je" & _
                      " from 金额表 where "

                SQL_Str122 = SQL_Str122 & "结算方式='" & Replace(SysVal_Jsfs_name(i), "'", "''") & "'"
                SQL_Str122 = SQL_Str122 & " and 日期 > ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "### "

                SQL_Str122 = SQL_Str122 & " group by  业务类型 "

                CNmain.RunSql(SQL_Str122, Rd)
                Do While Rd.Read
                    Select Case Rd("业务类型").ToString
                        Case "收款单"
                            本期入 = 本期入 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "预收款单"
                            本期入 = 本期入 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "付款单"
                            本期出 = 本期出 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "预付款单"
                            本期出 = 本期出 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                    End Select
                Loop

                ' Other income adds to 本期入 and expense subtracts from 本期出, but only for rows whose
                ' 单位类型 is '公司'.
                SQL_Str122 = "select 业务类型, sum(金额) as je" & _
                      " from 金额表 where "

                SQL_Str122 = SQL_Str122 & "结算方式='" & Replace(SysVal_Jsfs_name(i), "'", "''") & "'"
                SQL_Str122 = SQL_Str122 & " and 日期 > ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###  "

                SQL_Str122 = SQL_Str122 & " and 单位类型 = '公司'  "
                SQL_Str122 = SQL_Str122 & " and 业务类型  in ('其它收入' ,'费用支出')  "

                SQL_Str122 = SQL_Str122 & " group by  业务类型 "

                CNmain.RunSql(SQL_Str122, Rd)
                Do While Rd.Read
                    Select Case Rd("业务类型").ToString
                        Case "其它收入"
                            本期入 = 本期入 + OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "费用支出"
                            本期出 = 本期出 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))

                    End Select



                Loop

                ' Backs the post-period movements out to get the balance at DTPrq2. For example,
                ' with 1000 from Get_JSFS_Je, 本期入 300 and 本期出 100, ab = 1000 - 300 + 100 = 800.
                ab = oc_期初 - 本期入 + 本期出

                n1 = 0
                n2 = 0


                ' The second pair of queries repeats the same sign rules for the dates from DTPrq1
                ' to DTPrq2 inclusive, accumulating into n1 and n2.
                SQL_Str122 = "select 业务类型, sum(金额) as je" & _
                     " from 金额表 where "

                SQL_Str122 = SQL_Str122 & "结算方式='" & Replace(SysVal_Jsfs_name(i), "'", "''") & "'"
                SQL_Str122 = SQL_Str122 & " and 日期 >= ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "###"
                SQL_Str122 = SQL_Str122 & " and 日期 <= ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

                SQL_Str122 = SQL_Str122 & " group by  业务类型 "

                CNmain.RunSql(SQL_Str122, Rd)
                Do While Rd.Read
                    Select Case Rd("业务类型").ToString
                        Case "收款单"
                            n1 = n1 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "预收款单"
                            n1 = n1 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "付款单"
                            n2 = n2 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "预付款单"
                            n2 = n2 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                    End Select



                Loop


                SQL_Str122 = "select 业务类型, sum(金额) as je" & _
                      " from 金额表 where "

                SQL_Str122 = SQL_Str122 & "结算方式='" & Replace(SysVal_Jsfs_name(i), "'", "''") & "'"
                SQL_Str122 = SQL_Str122 & " and 日期 >= ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "###"
                SQL_Str122 = SQL_Str122 & " and 日期 <= ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                SQL_Str122 = SQL_Str122 & " and 单位类型 = '公司'  "
                SQL_Str122 = SQL_Str122 & " and 业务类型  in ('其它收入' ,'费用支出')  "

                SQL_Str122 = SQL_Str122 & " group by  业务类型 "

                CNmain.RunSql(SQL_Str122, Rd)
                Do While Rd.Read
                    Select Case Rd("业务类型").ToString
                        Case "其它收入"
                            n1 = n1 + OC_DbFiledVal_Ret_DecimalVal(Rd("je"))
                        Case "费用支出"
                            n2 = n2 - OC_DbFiledVal_Ret_DecimalVal(Rd("je"))

                    End Select

                Loop

                ' Removes the in-period movements to get the opening balance. Continuing the
                ' example with n1 200 and n2 50: 800 - 200 + 50 = 650.
                oc_期初_期 = ab - n1 + n2

                Dr = Dt.NewRow
                Dr("序号") = i + 1
                Dr("帐号") = SysVal_Jsfs_name(i)
                Dr("期初") = oc_期初_期
                Dr("本期入") = n1
                Dr("本期出") = n2
                Dr("结余") = ab
                Dt.Rows.Add(Dr)
            Next


            ' The helper totals the columns named in Name_HJ and labels the total row in the 帐号
            ' column.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Name_HJ

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name

            ' The sum row is added to the table before the table is bound to DGV.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()


        Catch ex As Exception
            MsgBox("统计失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Rd is reused by all four queries in each loop pass, so only the last reader opened
            ' is closed here.
            If Not IsNothing(Rd) Then
                Rd.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The grid layout key Form.DGV is the same one assigned to T_table_Name, so printing uses
        ' the same saved grid settings.
        Dim Form1 As New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, "现金银行收支表", "")


        If Form1 Is Nothing Then Exit Sub
        ' If the print form was disposed while it was being constructed, it is not shown.
        If Form1.IsDisposed Then Exit Sub

        Form1.ShowDialog()
        Form1.Dispose()
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click
        Dim Form As frmreport_xjyhszmx
        Dim js As String = ""

        ' Detail lookup needs a selected row whose 帐号 cell is not empty.
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        js = DGV.CurrentRow.Cells("帐号").Value.ToString
        If js = "" Then
            MsgBox("请先在表格中选择一个帐号！")
            Exit Sub
        End If

        Form = New frmreport_xjyhszmx
        ' Form is shown before its dates and account are set, so these values overwrite whatever
        ' the detail form sets when it loads. Its find_sp then runs with those values.
        Form.Show()

        Form.DTPrq1.Value = DTPrq1.Value
        Form.DTPrq2.Value = DTPrq2.Value
        Form.cmbjsfs.Text = js

        Form.find_sp()
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        find_sp()
    End Sub
End Class
