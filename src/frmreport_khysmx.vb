' Builds a ledger of one customer's receivable movements for a date range and shows it in DGV.
' Find_sp writes an opening-balance row, adds one row per amount record, and can insert product or
' expense detail lines under each document through Disp_djmx. It then hands the table to
' Class_SQLRD_DT_DGV for a total row and binding. Running balances are computed on the bound grid,
' and rows are renumbered last. SqlStr and Dt are form fields, so a search replaces the previous
' table and query text.
Imports NPOI.HSSF.Record.Chart
Imports System.Text
Imports System.Data.OleDb


Public Class frmreport_khysmx
    ''' <summary>
    ''' Replaced with a new instance at the start of every search, so total-row and column settings
    ''' never carry over between searches.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As New StringBuilder
    Dim Dt As New DataTable

    Dim YwdjTable As New Class_Ywdj_Table
    ''' <summary>
    ''' The permission check runs before the form is shown; on failure the constructor closes the
    ''' form and stops.
    ''' </summary>
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '打开窗体前
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_客户应收帐簿/往来明细", True, "") Then
            Me.Close()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Loads the default report date range and fills the customer picker.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        Uc_kh1.Fill_Val()

    End Sub
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The key Name & "." & DGV.Name matches Get_Tab_Dgv_Name, so printing and the
        ' column-settings menu use the same grid key.
        Dim frm As New frmprndgv(DGV, Name & "." & DGV.Name, "客户往来明细帐", "")
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    Private Sub Dgv_init()
        ' A new table is built on every search, so rows from an earlier customer never remain.
        Dt = New DataTable   '报表数据表格   这是不定数量列的表格，要用代码动态添加列

        Dt.Columns.Add("序号", GetType(Integer))

        Dt.Columns.Add("日期", GetType(DateTime))
        Dt.Columns.Add("业务类型", GetType(String))
        Dt.Columns.Add("单据编号", GetType(String))
        Dt.Columns.Add("客户编号", GetType(String))
        Dt.Columns.Add("客户名称", GetType(String))
        Dt.Columns.Add("结算方式", GetType(String))
        Dt.Columns.Add("发生金额", GetType(Decimal))
        Dt.Columns.Add("减少金额", GetType(Decimal))
        Dt.Columns.Add("应收款", GetType(Decimal))
        Dt.Columns.Add("单据备注", GetType(String))
        Dt.Columns.Add("经手人", GetType(String))

    End Sub

    Sub Find_sp()
        DGV.DataSource = Nothing
        CLass_Dgv = New Class_SQLRD_DT_DGV


        ' Nothing is queried until a customer is chosen; the grid was already cleared above.
        If Not Uc_kh1.Check_kh_Exist Then
            MsgBox("请先选择客户！")
            Exit Sub
        End If
        Dgv_init()

        Dim sumHjColText As String = "业务类型"
        Dim sumHjColAy() As String = {"发生金额", "减少金额"} '合计栏各列
        Dim errstr As String = ""
        Dim Dr As DataRow
        Dim Obyw As Class_Kh
        Dim oleRd As OleDbDataReader = Nothing
        Dim ying_fkk_zc As Decimal
        Dim shijifu As Decimal
        Obyw = New Class_Kh
        Me.Cursor = Cursors.WaitCursor
        Try
            '先获取期初应收款

            ying_fkk_zc = Obyw.Get_kh_Ysk(Uc_kh1.GetBh(), DTPrq1.Value)

            Dr = Dt.NewRow
            Dr("序号") = Dt.Rows.Count + 1
            Dr("业务类型") = "上期结存"
            Dr("单据编号") = ""
            Dr("客户编号") = Uc_kh1.GetBh()
            Dr("客户名称") = Uc_kh1.Getmc()
            Dr("结算方式") = ""
            Dr("发生金额") = ying_fkk_zc
            Dr("减少金额") = 0
            Dr("应收款") = ying_fkk_zc
            Dr("单据备注") = DTPrq1.Value.ToString(Mdl_全局变量.OC_format_Date) & " 之前结余的应收款"
            Dr("经手人") = ""
            Dt.Rows.Add(Dr)


            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            SqlStr = New StringBuilder
            SqlStr.Append("select 业务类型,单据编号,[日期],单位类型,单位类型_单位编号 as 客户编号,金额,结算方式,单据备注,经手人 ")
            SqlStr.Append(" from  [金额表] ")
            ' Rows are limited to the date range and to records of type 客户 for the chosen
            ' customer. Single quotes in the customer number are doubled before being placed in
            ' the SQL.
            SqlStr.Append(" where [日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###")
            SqlStr.Append(" and [单位类型_单位编号]='" & Replace(Uc_kh1.GetBh, "'", "''") & "'")
            SqlStr.Append(" and [单位类型]='客户'")
            SqlStr.Append(" order by [单据编号]")

            Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString, oleRd)

            '计算往来明细帐
            While oleRd.Read
                Dr = Dt.NewRow
                ' Numbering is Dt.Rows.Count + 1 at insert time, so detail rows added later by
                ' Disp_djmx share their document's 序号.
                Dr("序号") = Dt.Rows.Count + 1
                Dr("日期") = oleRd("日期")
                Dr("单据编号") = oleRd("单据编号")
                Dr("业务类型") = oleRd("业务类型")

                ' 代表经过处理 收款单，支付单 减少
                shijifu = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(oleRd("金额"))
                ' Receipts count as reductions with the sign flipped, so a 金额 of -200 gives 减少金额
                ' 200. All other types go to 发生金额, and the unused column stays DBNull.
                Select Case oleRd("业务类型")
                    Case "收款单", "预收款单"
                        Dr("减少金额") = shijifu * (-1)
                    Case Else
                        Dr("发生金额") = shijifu
                End Select

                Dr("客户编号") = Uc_kh1.GetBh()
                Dr("客户名称") = Uc_kh1.Getmc()
                Dr("结算方式") = oleRd("结算方式")
                Dr("单据备注") = oleRd("单据备注")
                Dr("经手人") = oleRd("经手人")
                Dt.Rows.Add(Dr)

                ' Detail lines are added straight after their document row, with the document's
                ' date.
                Disp_djmx(Dt, oleRd("业务类型"), oleRd("单据编号"), oleRd("日期"))
            End While
            '生成应收款余额
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Sumcol_Text = sumHjColText
            CLass_Dgv.T_Sumcol_hjcols = sumHjColAy
            ' The 排序 column used below does not come from Dgv_init. It has to exist in the grid
            ' after these Class_SQLRD_DT_DGV calls.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_Dgv = DGV


            CLass_Dgv.OC_Set_DGV_CellFormat()
            CLass_Dgv.OC_Set_DGV_Colwidth()

            CLass_Dgv.OC_Dt_To_Dgv()



            ' The opening row gets 排序 -1 and the total row gets 1 before the date sort. The
            ' balance loop assumes the first row is still the opening balance and the last row is
            ' still the total.
            DGV.Rows(0).Cells("排序").Value = -1
            DGV.Rows(DGV.Rows.Count - 1).Cells("排序").Value = 1
            CLass_Dgv.DGVColumnHeaderMouseClick(DGV.Columns("日期").Index)
            Dim ysk_xhj As Decimal = 0
            Dim yingshouk As Decimal
            ' Running balance: opening plus all increases so far, minus all reductions so far.
            ' Opening 100, then 发生 50, gives 150. A following 减少 30 gives 120. Blank amounts pass
            ' through the same conversion.
            yingshouk = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(0).Cells("应收款").Value)
            For i As Integer = 1 To DGV.Rows.Count - 2
                yingshouk = yingshouk + MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("发生金额").Value)
                ysk_xhj = ysk_xhj + MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("减少金额").Value)
                DGV.Rows(i).Cells("应收款").Value = yingshouk - ysk_xhj
            Next
            ' Gives the total row the highest 序号, so it sorts last when the view is ordered by 序号.
            DGV.Rows(DGV.Rows.Count - 1).Cells("序号").Value = DGV.Rows.Count

            '重新排序
            Dt = DGV.DataSource
            Dt.DefaultView.Sort = ""
            Dt.DefaultView.Sort = "序号 asc"
            ' Copies 序号 into 排序 row by row, so the final sort by 排序 reproduces the insertion
            ' order. Detail lines stay under their document and the total row stays at the end.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("排序") = Dt.Rows(i)("序号")
            Next
            Dt.DefaultView.Sort = "排序 asc"

            DGV.DataSource = Dt


            Dim xuhao As Integer = 0
            For i As Integer = 0 To DGV.Rows.Count - 1
                ' Detail lines have an empty 业务类型. Their date, number and balance are blanked, so
                ' only document rows get consecutive numbers.
                If DGV.Rows(i).Cells("业务类型").Value.ToString = "" Then
                    DGV.Rows(i).Cells("日期").Value = DBNull.Value
                    DGV.Rows(i).Cells("序号").Value = DBNull.Value
                    DGV.Rows(i).Cells("应收款").Value = DBNull.Value
                Else
                    xuhao = xuhao + 1
                    DGV.Rows(i).Cells("序号").Value = xuhao
                End If

                If DGV.Rows(i).Cells("业务类型").Value.ToString = "销售出库单" Then
                    If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("减少金额").Value) <> 0 Then
                        DGV.Rows(i).DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If
            Next

            ' The total row carries no sequence number.
            DGV.Rows(DGV.Rows.Count - 1).Cells("序号").Value = DBNull.Value
        Catch ex As Exception
            ' The prompt is closed before the message box so it does not stay on screen behind the
            ' error; Finally closes it again.
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Finally always closes the outer reader and restores the cursor, even after an error.
            If Not IsNothing(oleRd) Then
                oleRd.Close()
            End If

            Me.Cursor = Cursors.Default
            ''关闭窗体
            Mdl_prompt.Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles Btnlook.Click, DGV.CellDoubleClick
        Look_dj()
    End Sub

    ''' <summary>
    ''' Opens the document of the current row by its type and number. Double-clicking a cell runs
    ''' this path too.
    ''' </summary>
    Private Sub Look_dj()

        Dim Djlx As String = ""
        Dim Danjuhao As String = ""
        If IsNothing(DGV.CurrentRow) = True Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djlx = DGV.CurrentRow.Cells("业务类型").Value.ToString
        Danjuhao = DGV.CurrentRow.Cells("单据编号").Value.ToString

        Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Danjuhao, Djlx, False, "", False)

    End Sub

    ''' <summary>
    ''' Adds one display row per detail line of a document to DT. It does nothing when the checkbox
    ''' is cleared or the document number is empty. Only 其它收入/费用支出 and 销售出库单 are handled; any other
    ''' type adds no rows.
    ''' </summary>
    Private Sub Disp_djmx(ByVal DT As DataTable, ByVal ywlx As String, ByVal djbh As String, ByVal sj As String)
        If chkdisp_djmx.Checked = False Then
            Exit Sub
        End If

        Dim oleRd As OleDbDataReader = Nothing
        Dim Dr As DataRow
        Dim rowid As Integer
        Try
            If djbh = "" Then
                Exit Sub
            End If
            Select Case ywlx
                Case "其它收入", "费用支出"
                    ' This overwrites the shared SqlStr field, which is safe only because Find_sp
                    ' has already run its own query.
                    SqlStr = New StringBuilder
                    SqlStr.Append("select 类别,金额,摘要 from 收入费用明细  where 单据编号='" & Replace(djbh, "'", "''") & _
                                  "' and 业务类型='" & Replace(ywlx, "'", "''") & "' order by id  ")
                    If Not IsNothing(oleRd) Then oleRd.Close()
                    Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString, oleRd)
                    rowid = -1
                    While oleRd.Read
                        Dr = DT.NewRow

                        ' DT.Rows.Count equals the parent document's 序号 here, which keeps the line
                        ' grouped with that document when sorting.
                        Dr("序号") = DT.Rows.Count
                        Dr("日期") = CDate(sj)
                        ' The text is packed into 客户名称 because the table has no separate detail
                        ' columns.
                        Dr("客户名称") = oleRd("类别") & "," & CDec(oleRd("金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)
                        Dr("单据备注") = oleRd("摘要")
                        DT.Rows.Add(Dr)
                    End While
                Case "销售出库单"
                    SqlStr = New StringBuilder
                    SqlStr.Append("select mx.产品编号,sp.产品名称, mx.数量, mx.单价, mx.折扣, mx.折后单价,mx.税率,mx.税后单价,mx.金额,mx.备注 from 业务单据明细 as mx " & _
                                  "left join 产品信息 as sp on mx.产品编号=sp.产品编号 " & _
                                  "where mx.单据编号='" & Replace(djbh, "'", "''") & "' order by mx.id  ")
                    If Not IsNothing(oleRd) Then oleRd.Close()
                    Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString, oleRd)
                    rowid = -1
                    While oleRd.Read
                        Dr = DT.NewRow
                        Dr("序号") = DT.Rows.Count
                        Dr("日期") = CDate(sj)
                        ' Format: product number, name, quantity x after-tax unit price = amount.
                        Dr("客户名称") = oleRd("产品编号") & "," & oleRd("产品名称") & "," & CDec(oleRd("数量")).ToString(Mdl_全局变量.OC_format_Num) & "x" & CDec(oleRd("税后单价")).ToString(Mdl_全局变量.LOA_Str_dj_xsd) & "=" & CDec(oleRd("金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)
                        Dr("单据备注") = oleRd("备注")
                        DT.Rows.Add(Dr)
                    End While
            End Select


        Catch ex As Exception
            ' A failure only shows a message. The caller keeps reading its outer records, so the
            ' ledger can appear without some detail lines.
            MessageBox.Show("显示单据明细失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(oleRd) Then
                oleRd.Close()
            End If
        End Try

    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & DGV.Name
    End Function

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim frm As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        frm.Left = MousePosition.X
        frm.Top = MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then
            ' Right-clicks are passed to the shared grid handler.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub
End Class
