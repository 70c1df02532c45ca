''' <summary>
''' Builds a detail report of approved, non-voided company income and expense records for a date
''' range, optionally narrowed to one 类别, and shows it in DGV. Find_sp first queries the distinct
''' 结算方式 values under the same filter, then makes a pair of decimal columns for each one. A second
''' query fills one row per record. CLass_Dgv then adds the sum row and binds the table, and the
''' form styles the money columns afterwards. Other handlers print the grid, open the source
''' document of the selected row, and pick a category into txtitem for the next search.
''' </summary>
Public Class frmreport_gsszmxb
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        ' Both permission checks must fail for the form to close. Holding either the income or the
        ' expense view permission is enough to open it.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_查看单据", False, "") And      '检查有无收款单 查看单据权限 
            Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_查看单据", False, "") Then
            MessageBox.Show("您需要 费用支出 或 其它收入 的业务查看权限!")
            Me.Close()
        Else

        End If
    End Sub


    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtitem.Text = ""
        ' Defaults the search range to the shared report start and end dates, so the first search
        ' needs no input.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
    End Sub


    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        ' The table name passed here is the same string Find_sp gives CLass_Dgv.T_table_Name, so
        ' printing and the grid refer to one name.
        Dim F As New frmprndgv(DGV, Get_Tab_Dgv_Name, "公司收支明细表", "")
        If F Is Nothing OrElse F.IsDisposed Then
            Exit Sub
        End If
        F.ShowDialog()
        F.Dispose()

    End Sub

    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    Sub Find_sp() '公司收支明细
        Dim Rs As System.Data.OleDb.OleDbDataReader = Nothing
        Dim SQLstr As String = ""
        Dim col_head_name As String = ""
        ' The "金额" entry only survives if no 结算方式 is found at all. Otherwise the loop below
        ' overwrites index 0 and grows the array.
        Dim hjcols() As String = {"金额"} '需要合计的列
        Dim SumTxt As String = "项目"   '显示合计行时 ,除统计行外 合计所在的列以前的所有列的文本
        Dim jsfs() As String '结算方式
        Dim Rn As DataRow
        Dim Color_sr As Color
        Dim Color_zc As Color


        Dim jsfs_num As Long = -1 '不初始化为-1 填充dt 的判断(hjcols)将失败
        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' This query must keep the same WHERE conditions as the detail query below. A detail
            ' row whose 结算方式 has no matching column makes the Rn(...) assignment throw, and the
            ' Catch block then reports the failure.
            SQLstr = "select  distinct(结算方式) as 结算方式"

            SQLstr = SQLstr & "   from 收入费用明细 left join 收入费用 on 收入费用明细.单据编号=收入费用.单据编号"
            SQLstr = SQLstr & " where [日期] between ###" & Me.DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            If txtitem.Text <> "" Then
                ' Doubling single quotes keeps a category name containing an apostrophe from
                ' breaking the SQL literal.
                SQLstr = SQLstr & " and 收入费用明细.类别='" & txtitem.Text.Replace("'", "''") & "'"
            End If
            SQLstr = SQLstr & " and 单位类型='公司'"
            SQLstr = SQLstr & " and 已审核=True"
            SQLstr = SQLstr & " and [作废]= " & False

            If Not (IsNothing(Rs)) Then Rs.Close()
            CNmain.RunSql(SQLstr.ToString, Rs)
            ' Each distinct method grows jsfs by one slot. Two methods leave jsfs_num = 1 and jsfs
            ' with two elements.
            Do While Rs.Read
                jsfs_num = jsfs_num + 1
                ReDim Preserve jsfs(jsfs_num)
                jsfs(jsfs_num) = Rs("结算方式")
            Loop

            ' If no record matches, the full configured method list is used, so the grid still
            ' gets its amount columns.
            If jsfs_num = -1 Then
                For M = 0 To Mdl_填充.SysVal_Jsfs_name.GetUpperBound(0)
                    jsfs_num = jsfs_num + 1
                    ReDim Preserve jsfs(jsfs_num)
                    jsfs(jsfs_num) = Mdl_填充.SysVal_Jsfs_name(M)
                Next
            End If

            Dt = New DataTable
            Dt.Columns.Add("日期", GetType(System.String))
            Dt.Columns.Add("项目", GetType(System.String))
            Dim N As Integer
            ' Column pairs and hjcols are built in the same order. For jsfs = {A, B}, hjcols
            ' becomes {A_收入, A_支出, B_收入, B_支出}, and the columns sit between 项目 and 摘要.
            For N = 0 To jsfs_num
                ReDim Preserve hjcols(N * 2)
                hjcols(N * 2) = jsfs(N) & "_收入"
                ReDim Preserve hjcols(N * 2 + 1)
                hjcols(N * 2 + 1) = jsfs(N) & "_支出"
                Dt.Columns.Add(jsfs(N) & "_收入", GetType(System.Decimal))
                Dt.Columns.Add(jsfs(N) & "_支出", GetType(System.Decimal))
            Next

            Dt.Columns.Add("摘要", GetType(System.String))
            Dt.Columns.Add("业务类型", GetType(System.String))
            Dt.Columns.Add("单据编号", GetType(System.String))
            Dt.Columns.Add("经手人", GetType(System.String))
            Dt.Columns.Add("发票单号", GetType(System.String))
            SQLstr = "select   日期,单位类型,收入费用明细.业务类型 ,收入费用明细.单据编号, 结算方式,发票单号,  类别,金额,摘要,经手人"
            SQLstr = SQLstr & "   from 收入费用明细 left join 收入费用 on 收入费用明细.单据编号=收入费用.单据编号"
            SQLstr = SQLstr & " where [日期] between ###" & Me.DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            If txtitem.Text <> "" Then
                SQLstr = SQLstr & " and 收入费用明细.类别='" & txtitem.Text.Replace("'", "''") & "'"
            End If
            SQLstr = SQLstr & " and 单位类型='公司'"
            SQLstr = SQLstr & " and 已审核=True"
            SQLstr = SQLstr & " and [作废]= " & False
            SQLstr = SQLstr & " order by 日期 "
            If Not (IsNothing(Rs)) Then Rs.Close()
            CNmain.RunSql(SQLstr.ToString, Rs)
            Do While Rs.Read
                Rn = Dt.NewRow
                Rn("日期") = Rs("日期")
                Rn("项目") = Rs("类别")
                ' Only 业务类型 "其它收入" counts as income; every other type is written as an expense.
                ' Each row fills exactly one amount column, and the rest stay DBNull.
                If Rs("业务类型") = "其它收入" Then
                    Rn(Rs("结算方式") & "_收入") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Rs("金额"))
                Else
                    Rn(Rs("结算方式") & "_支出") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Rs("金额"))
                End If
                Rn("摘要") = Rs("摘要")

                Rn("业务类型") = Rs("业务类型")
                Rn("单据编号") = Rs("单据编号")
                Rn("经手人") = Rs("经手人")
                Rn("发票单号") = Rs("发票单号")
                Dt.Rows.Add(Rn)
            Loop
            ' All table and summing settings must be set before OC_DT_Add_SumRow and OC_Dt_To_Dgv
            ' are called, because both rely on them.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumTxt
            CLass_Dgv.T_Sumcol_hjcols = hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()


            Color_sr = System.Drawing.Color.PaleGreen
            Color_zc = System.Drawing.Color.Coral
            For N = 0 To jsfs_num
                ' Styling runs after binding because the grid columns exist only then. They are
                ' looked up by the same names given to the Dt columns.
                DGV.Columns(jsfs(N) & "_收入").DefaultCellStyle.Format = "0.00"
                DGV.Columns(jsfs(N) & "_支出").DefaultCellStyle.Format = "0.00"
                DGV.Columns(jsfs(N) & "_收入").DefaultCellStyle.BackColor = Color_sr
                DGV.Columns(jsfs(N) & "_支出").DefaultCellStyle.BackColor = Color_zc
                DGV.Columns(jsfs(N) & "_收入").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DGV.Columns(jsfs(N) & "_收入").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DGV.Columns(jsfs(N) & "_支出").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DGV.Columns(jsfs(N) & "_支出").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Next

            ' Sizing to all cells once fits the widths to the loaded data. Switching back to None
            ' keeps later edits or sorts from resizing the columns.
            DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None  '恢复宽度不可变 

        Catch ex As Exception
            MsgBox("报表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on success and on failure, so the reader is closed and the cursor and progress
            ' prompt are always reset.
            If Not (IsNothing(Rs)) Then Rs.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        ' With both arrays empty, no column is hidden and no permission-bound cell is cleared.
        Dim Tmp_txts() As String = {} '要隐藏的列
        Dim Tmp_tstrs() As String = {} '清除单元格 textbox对应已有的权限名   
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, Tmp_txts, Tmp_tstrs)
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        '参数e 的值是用户点击的列序号 索引值从0开始
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & Me.DGV.Name
    End Function

    ''' <summary>
    ''' Both the button and a grid double-click open the source document. The current row's 业务类型 and
    ''' 单据编号 choose which document is opened.
    ''' </summary>
    Private Sub btnlookdj_Click(sender As System.Object, e As System.EventArgs) Handles btnlookdj.Click, DGV.DoubleClick
        Dim DJ_bh As String = ""
        Dim ywtype As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            ywtype = DGV.CurrentRow.Cells("业务类型").Value.ToString
            DJ_bh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(DJ_bh, ywtype, False, "", False)
        End If
    End Sub

    Private Sub BtnSelect_sr_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_sr.Click
        ' Opens the category picker on income categories in read-only mode. A confirmed choice
        ' becomes the 类别 filter for the next search.
        Dim F As New frmlb(True)
        If F Is Nothing OrElse F.IsDisposed Then
            Exit Sub
        End If
        F.Set_Item_Type = "收入"
        F.Allow_Edit = False
        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtitem.Text = F.Get_SelectNode_Text
        End If
        F.Dispose()
    End Sub

    Private Sub BtnSelect_zc_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_zc.Click
        Dim F As New frmlb(True)
        If F Is Nothing OrElse F.IsDisposed Then
            Exit Sub
        End If
        ' Same as the income picker, but it lists expense categories.
        F.Set_Item_Type = "费用"
        F.Allow_Edit = False
        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtitem.Text = F.Get_SelectNode_Text
        End If
        F.Dispose()
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Only a right button release is passed on to the shared grid context handler.
        If e.Button = MouseButtons.Right Then '绑定鼠标事件中的右键单击。
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
        End If
    End Sub

End Class
