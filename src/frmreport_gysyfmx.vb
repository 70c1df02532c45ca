' Builds a supplier payables ledger for one supplier and a date range, starting from the balance
' owed before the start date. The amount records in the range follow, optionally with their
' document detail lines, and a total row closes the table. Find_sp drives the whole build: it
' fills the class-level Dt, calls Disp_djmx once per record to append detail rows into that same
' table, then hands Dt to CLass_Dgv for totals, formatting and binding. Find_sp and Disp_djmx both
' reuse the SqlStr field, and Disp_djmx replaces it while Find_sp is still reading. Look_dj opens
' the document behind the selected row.
Imports System.Text

Public Class frmreport_gysyfmx
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New StringBuilder
    Dim Dt As New DataTable
    Dim YwdjTable As New Class_Ywdj_Table
    ''' <summary>
    ''' Runs the report permission check right after the designer setup, and closes the form when
    ''' the check returns False.
    ''' </summary>
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_供应商应付帐簿/往来明细", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The default query range comes from shared helpers, so the form opens on the same period
        ' as other reports.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        Uc_Gys1.Fill_Val()
    End Sub

    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        ' The key built from the form name and the grid name is passed to the print form along
        ' with the grid; nothing is shown if that form was already disposed while it was being
        ' built.
        Dim PrnForm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "供应商往来明细帐", "")
        If IsNothing(PrnForm) OrElse PrnForm.IsDisposed Then
            Exit Sub
        End If
        PrnForm.ShowDialog()
        PrnForm.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Private Sub Dgv_init()
        ' Builds a new table on each query so rows from an earlier search never carry over;
        ' columns given no type hold strings, and 应付款 holds the running balance.
        Dt = New DataTable
        Dt.Columns.Add("序号", GetType(Integer))
        Dt.Columns.Add("日期", GetType(Date))
        Dt.Columns.Add("业务类型")
        Dt.Columns.Add("单据编号")

        Dt.Columns.Add("供应商编号")
        Dt.Columns.Add("供应商名称")

        Dt.Columns.Add("结算方式")
        Dt.Columns.Add("发生金额", GetType(Decimal))
        Dt.Columns.Add("减少金额", GetType(Decimal))

        Dt.Columns.Add("应付款", GetType(Decimal)) '金额
        Dt.Columns.Add("单据备注")
        Dt.Columns.Add("经手人")

    End Sub
    Sub Find_sp()
        ' The grid is unbound first, so it stays empty if the supplier check below fails.
        DGV.DataSource = Nothing

        CLass_Dgv = New Class_SQLRD_DT_DGV

        If Uc_Gys1.Check_gys_Exist = False Then
            MsgBox("请先选择供应商！")
            Exit Sub
        End If

        Dgv_init()

        ' The total row puts its label in 业务类型 and sums only 发生金额 and 减少金额.
        Dim Str_Sumcol_Text As String = "业务类型"
        Dim Str_Sumcol_hjcols() As String = New String() {"发生金额", "减少金额"}
        Dim SQl_where_str As String
        SQl_where_str = ""
        Dim reader As OleDb.OleDbDataReader = Nothing

        Dim Obj_Class_GYS As New Class_GYS
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Balance owed before the start date. It goes into both 发生金额 and 应付款 so that the
            ' running balance below starts from it.
            Dim Decimal_qc As Decimal = Obj_Class_GYS.Get_Gys_Yfk(Uc_Gys1.GetBh, DTPrq1.Value)
            Dim Dtrow As DataRow = Dt.NewRow
            Dtrow("序号") = Dt.Rows.Count + 1
            Dtrow("业务类型") = "上期结存"
            Dtrow("单据编号") = ""
            Dtrow("供应商编号") = Uc_Gys1.GetBh
            Dtrow("供应商名称") = Uc_Gys1.Getmc
            Dtrow("结算方式") = ""
            Dtrow("发生金额") = Decimal_qc
            Dtrow("减少金额") = 0
            Dtrow("应付款") = Decimal_qc
            Dtrow("单据备注") = DTPrq1.Value.ToString(OC_format_Date) & " 之前结余的应付款"
            Dtrow("经手人") = ""
            Dt.Rows.Add(Dtrow)

            Call Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            SqlStr = New StringBuilder
            SqlStr.Append("select 业务类型,单据编号,[日期],单位类型,单位类型_单位编号 as 供应商编号,金额,结算方式,单据备注,经手人 ")
            SqlStr.Append(" from  [金额表] ")
            SqlStr.Append(" where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###")
            ' Single quotes in the supplier code are doubled so the code stays inside the SQL
            ' string literal.
            SqlStr.Append(" and [单位类型_单位编号]='").Append(Replace(Uc_Gys1.GetBh, "'", "''")).Append("'")
            SqlStr.Append(" and [单位类型]='供应商'")

            SqlStr.Append(" order by [单据编号]")

            CNmain.RunSql(SqlStr.ToString, reader)
            Do While reader.Read
                Dtrow = Dt.NewRow
                Dtrow("序号") = Dt.Rows.Count + 1

                Dtrow("日期") = reader("日期")
                Dtrow("单据编号") = reader("单据编号")

                Dtrow("业务类型") = reader("业务类型")
                Dim Decimal_金额 As Decimal = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(reader("金额"))

                ' Payments and prepayments go to 减少金额 with the sign flipped, so a stored -500
                ' shows as a reduction of 500; every other type goes to 发生金额 unchanged.
                Select Case reader("业务类型")
                    Case "付款单", "预付款单"
                        Dtrow("减少金额") = Decimal_金额 * -1
                    Case Else
                        Dtrow("发生金额") = Decimal_金额
                End Select

                Dtrow("供应商编号") = Uc_Gys1.GetBh
                Dtrow("供应商名称") = Uc_Gys1.Getmc

                Dtrow("结算方式") = reader("结算方式")
                Dtrow("单据备注") = reader("单据备注")

                Dtrow("经手人") = reader("经手人")

                Dt.Rows.Add(Dtrow)

                ' Detail rows are appended right after their document row and carry its date, but
                ' their 业务类型 stays empty, which the loop further down relies on.
                Call Disp_djmx(Dt, reader("业务类型"), reader("单据编号"), reader("日期"))

            Loop
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Sumcol_Text = Str_Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Str_Sumcol_hjcols

            ' Appends the total row at the end of Dt before the table is bound to the grid.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_Dgv = DGV

            CLass_Dgv.OC_Set_DGV_CellFormat()
            CLass_Dgv.OC_Set_DGV_Colwidth()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Marks the opening row with -1 and the total row with 1 in 排序, a column the grid is
            ' expected to have after binding even though Dgv_init does not add it.
            DGV.Rows(0).Cells("排序").Value = -1
            DGV.Rows(DGV.Rows.Count - 1).Cells("排序").Value = 1

            CLass_Dgv.DGVColumnHeaderMouseClick(DGV.Columns("日期").Index)
            ' Running balance in grid order: start from the opening 应付款, then add each row's 发生金额
            ' and subtract its 减少金额. For example, 1000, then +300 gives 1300, then -500 gives 800.
            ' The loop stops before the last row so the total row is left out.
            Dim Decimal_YS As Decimal = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(0).Cells("应付款").Value)
            Dim Decimal_MZ As Decimal = 0
            For I = 1 To DGV.Rows.Count - 2
                Decimal_YS += MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("发生金额").Value)
                Decimal_MZ += MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("减少金额").Value)
                DGV.Rows(I).Cells("应付款").Value = Decimal_YS - Decimal_MZ
            Next

            ' Giving the total row the largest 序号 keeps it last once the view is sorted by number.
            DGV.Rows(DGV.Rows.Count - 1).Cells("序号").Value = DGV.Rows.Count
            Dt = DGV.DataSource
            Dt.DefaultView.Sort = ""
            Dt.DefaultView.Sort = "序号 asc"
            For i = 0 To Dt.Rows.Count - 1

                ' Copies each row's 序号 into 排序, so the final view follows the 序号 values.
                Dt.Rows(i)("排序") = Dt.Rows(i)("序号")
            Next
            Dt.DefaultView.Sort = "排序 asc"
            DGV.DataSource = Dt

            Dim tmpint As Integer = 0
            For i = 0 To DGV.Rows.Count - 1
                ' Rows with no 业务类型 (the detail lines) lose their date, number and balance; every
                ' other row is renumbered 1, 2, 3… in display order.
                If DGV.Rows(i).Cells("业务类型").Value.ToString = "" Then
                    DGV.Rows(i).Cells("日期").Value = System.DBNull.Value

                    DGV.Rows(i).Cells("序号").Value = System.DBNull.Value
                    DGV.Rows(i).Cells("应付款").Value = System.DBNull.Value
                Else
                    tmpint += 1
                    DGV.Rows(i).Cells("序号").Value = tmpint

                End If
                ' Purchase receipts that show a nonzero reduction are drawn in red.
                If DGV.Rows(i).Cells("业务类型").Value.ToString = "采购入库单" Then
                    If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("减少金额").Value) <> 0 Then

                        DGV.Rows(i).DefaultCellStyle.ForeColor = Color.Red

                    End If

                End If
            Next
            ' The total row keeps no sequence number.
            DGV.Rows(DGV.Rows.Count - 1).Cells("序号").Value = System.DBNull.Value
        Catch ex As Exception
            Call Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed whether the query succeeded or failed.
            If Not IsNothing(reader) Then
                reader.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Mdl_prompt.Prompt_Proc_Close()
        End Try

    End Sub
    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The button and a double-click on the grid both open the document of the current row.
    ''' </summary>
    Private Sub btnlook_Click(sender As System.Object, e As System.EventArgs) Handles Btnlook.Click, DGV.CellDoubleClick
        Look_dj()
    End Sub
    Private Sub Look_dj()
        Dim ywlx As String = ""
        Dim djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' Reads the type and number of the current row, which together name the document to open.
        ywlx = DGV.CurrentRow.Cells("业务类型").Value.ToString
        djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, ywlx, False, "", False)
    End Sub
    ''' <summary>
    ''' Appends detail rows for one document, but only while the checkbox is ticked. 其它收入 and 费用支出
    ''' read from 收入费用明细, and 采购入库单, 外加工出库单 and 外加工入库单 read product lines from 业务单据明细. Any other
    ''' type adds nothing. The date arrives as text and is turned back into a date with CDate.
    ''' </summary>
    Private Sub Disp_djmx(ByVal DT As DataTable, ByVal ywlx As String, ByVal djbh As String, ByVal sj As String)
        If chkdisp_djmx.Checked = False Then
            Return
        End If
        Dim Dtrow As DataRow
        Dim j As Integer
        Dim Decimal_金额, decimal_数量, decimal_单价 As Decimal
        Dim reader As OleDb.OleDbDataReader = Nothing
        Try
            If djbh = "" Then
                Exit Sub
            End If
            Select Case ywlx
                Case "其它收入", "费用支出"
                    SqlStr = New StringBuilder
                    SqlStr.Append("select 类别,金额,摘要 from 收入费用明细 " & " where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='" & Replace(ywlx, "'", "''") & "' order by id  ")
                    If Not IsNothing(reader) Then
                        reader.Close()
                    End If
                    CNmain.RunSql(SqlStr.ToString, reader)
                    j = -1
                    Do While reader.Read
                        Dtrow = DT.NewRow
                        ' A detail row's number is the row count before it is added, so the first
                        ' detail line shares its document row's number and later ones follow on
                        ' from it.
                        Dtrow("序号") = DT.Rows.Count

                        Dtrow("日期") = CDate(sj)

                        ' Category and formatted amount are put together as text in the 供应商名称
                        ' column.
                        Dtrow("供应商名称") = reader("类别") & "," & CDec(reader("金额")).ToString(LOA_Str_dj_xsd)

                        Dtrow("单据备注") = reader("摘要")

                        DT.Rows.Add(Dtrow)

                    Loop
                Case "采购入库单", "外加工出库单", "外加工入库单"

                    SqlStr = New StringBuilder
                    ' Joins to 产品信息 only to get the product name; the left join keeps lines whose
                    ' product is missing.
                    SqlStr.Append("select mx.产品编号,sp.产品名称, mx.数量, mx.单价, mx.折扣, mx.折后单价,mx.税率,mx.税后单价,mx.金额,mx.备注 from 业务单据明细 as mx left join 产品信息 as sp on mx.产品编号=sp.产品编号" & " where mx.单据编号='" & Replace(djbh, "'", "''") & "' order by mx.id  ")
                    If Not IsNothing(reader) Then
                        reader.Close()
                    End If
                    CNmain.RunSql(SqlStr.ToString, reader)
                    j = -1
                    Do While reader.Read
                        Dtrow = DT.NewRow
                        Dtrow("序号") = DT.Rows.Count

                        Dtrow("日期") = CDate(sj)

                        ' Builds the text "code,name,quantity x after-tax price=amount" in 供应商名称,
                        ' for example a quantity of 2 at 5 giving 10; the number formats set how
                        ' many decimals appear.
                        Dtrow("供应商名称") = reader("产品编号") & "," & reader("产品名称") & "," & CDec(reader("数量")).ToString(OC_format_Num) & "x" & CDec(reader("税后单价")).ToString(LOA_Str_dj_xsd) & "=" & CDec(reader("金额")).ToString(LOA_Str_dj_xsd)

                        Dtrow("单据备注") = reader("备注")

                        DT.Rows.Add(Dtrow)

                    Loop
            End Select

        Catch ex As Exception
            ' A failure here only shows a message, so the main report still goes on building.
            MessageBox.Show("显示单据明细失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If
        End Try
    End Sub


    Private Function Get_Tab_Dgv_Name() As String
        ' Key for this grid's saved settings, made from the form name and the grid name.
        Return Me.Name & "." & DGV.Name
    End Function
    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Dgvmenu As frmDgvMenu
        Dim Formobj As Form = Me
        Dim Dgvobj As DataGridView = DGV
        ' The settings menu gets the form, the grid and the settings key, and opens at the mouse
        ' position.
        Dgvmenu = New lanrinia.frmDgvMenu(Formobj, Dgvobj, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        DGV = Dgvobj

        Dgvmenu.Left = MousePosition.X
        Dgvmenu.Top = MousePosition.Y
        Dgvmenu.ShowDialog()
        Dgvmenu.Dispose()
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only right-clicks are passed to the shared grid handler.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If

    End Sub
End Class
