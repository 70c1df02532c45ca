' Builds a stock report for products flagged as outsourced-processing items over the range DTPrq1
' to DTPrq2, optionally narrowed by supplier (Uc_Gys1) and by the product filter panel. Find_sp
' composes nested SQL for the opening balance, period outbound and period inbound, then loads the
' result into Dt and derives a closing balance per row. It then hands Dt and the summary settings
' to CLass_Dgv, which adds a total row and binds DGV. The two hide menu handlers trim the bound
' table and rebuild the grid the same way. The detail button carries the current filters to
' frmreport_wjgcpmxb and runs its search.
Imports lanrinia.MyProg

Public Class frmreport_wjgcptjb
    ''' <summary>
    ''' Shared by every rebuild of the grid; each rebuild resets its table, grid and summary
    ''' settings before calling OC_DT_Add_SumRow and OC_Dt_To_Dgv.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    ''' <summary>
    ''' Whether the product filter panel is shown; Find_sp reads the panel's SQL condition only
    ''' while this is True.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    ''' <summary>
    ''' Column used to label the total row, passed to CLass_Dgv as T_Sumcol_Text.
    ''' </summary>
    Dim Sumcol_Text = "产品编号"
    ''' <summary>
    ''' Quantity columns totalled in the sum row; 本期结存数量 is not returned by the query and exists
    ''' only because Find_sp adds it after loading.
    ''' </summary>
    Dim Sumcol_hjcols() As String =
        New String() {"上期结存数量", "本期入库数量", "本期出库数量", "本期结存数量"}

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_外加工产品统计表\明细表", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Reassigning the current value re-runs the setter, so the panel layout is reapplied each
        ' time the form is activated.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = (Not Find_SP_Window_FLag)
    End Sub
    ''' <summary>
    ''' The setter stores the flag and immediately updates the button text, panel visibility and
    ''' height, so changing the field directly would leave the layout stale.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Me.Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Me.Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the outer panel just tall enough to reach the bottom of the filter control
        ' whenever that control resizes.
        Me.Pan_find.Height = Me.UC_find_windows_sp1.Height + Me.UC_find_windows_sp1.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Me.Find_SP_Window_FLag = False Then
            Me.btnfind_sp.Text = "增加商品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            ' Collapsed state: the outer panel shrinks to the height of pandj.
            Me.Pan_find.Height = Me.pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏商品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = Me.UC_find_windows_sp1.Top + Me.UC_find_windows_sp1.Height
        End If
    End Sub

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Only the default date range and filter lists are set here; the grid stays empty until a
        ' search runs.
        DTPrq1.Value = Mdl_公共子程序.Get_ReportFind_Start_Date()

        DTPrq2.Value = Mdl_公共子程序.Get_ReportFind_End_Date()

        Mdl_公共子程序.Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Me.Uc_Gys1.Fill_Val()

    End Sub
    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        Dim frmprndgv1 As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "外加工产品统计表", "")

        If frmprndgv1 Is Nothing OrElse frmprndgv1.IsDisposed Then
            Exit Sub
        End If

        frmprndgv1.ShowDialog()

        frmprndgv1.Dispose()

    End Sub
    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Sub Find_sp()
        Dim Ra As Integer
        Dim SQLstr_single As String = ""
        Dim Sql_StockDt_Pre As String
        Dim SqlStr_Tmp As String
        Dim Sqlstr_Find As String
        Dim Sqlstr_CellValueMX As String
        Dim Rd As OleDb.OleDbDataReader = Nothing

        Dim T_Jzdate As Date

        Me.Cursor = Cursors.WaitCursor

        Try
            T_Jzdate = Mdl_公共子程序.Get_Jz_Date(Me.DTPrq1.Value)

            If Find_SP_Window_FLag Then
                ' The filter condition is spliced verbatim into the inner queries, so it must only
                ' use columns those queries can see.
                SQLstr_single = Me.UC_find_windows_sp1.Get_SQLstr()
            End If

            ' Opening balance: per product, the net sum of 数量 for both outsourced document types
            ' dated strictly before the start date.
            Sql_StockDt_Pre = "select 产品编号,sum(数量) as 动态数量   "
            Sql_StockDt_Pre = Sql_StockDt_Pre & " from 库存动态表 "
            Sql_StockDt_Pre = Sql_StockDt_Pre & " where  日期< ###" & Me.DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            Sql_StockDt_Pre = Sql_StockDt_Pre & " and 业务类型 in ('外加工出库单','外加工入库单')"

            If Me.Uc_Gys1.GetBh() <> "" Then
                ' Single quotes in the supplier code are doubled so the value stays inside the SQL
                ' string literal.
                Sql_StockDt_Pre = Sql_StockDt_Pre & " and 单位编号='" + Replace(Me.Uc_Gys1.GetBh(), "'", "''") + "'"
            End If

            Sql_StockDt_Pre = Sql_StockDt_Pre & " group by 产品编号 "

            ' Restricted to 外加工产品=true; the left join keeps products with no earlier movement,
            ' leaving their 上期结存数量 empty.
            SqlStr_Tmp = "select 产品信息.产品编号,产品名称, [规格型号],[类别],[供应商],外加工数,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性],产品信息.单位,dtb.动态数量 as 上期结存数量  "
            SqlStr_Tmp = SqlStr_Tmp & " from 产品信息 left join (" + Sql_StockDt_Pre + ") dtb on 产品信息.产品编号=dtb.产品编号"
            SqlStr_Tmp = SqlStr_Tmp & " where 产品信息.外加工产品=true"

            If SQLstr_single <> "" Then
                SqlStr_Tmp = SqlStr_Tmp & " and (" + SQLstr_single + ")"
            End If

            ' Outbound is the sum of 数量 times -1 over the inclusive date range, so stored rows of
            ' -2 and -1 give 3.
            Sqlstr_CellValueMX = "select 库存动态表.产品编号,sum(库存动态表.数量*-1) as 本期出库数量  "
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & "  from 库存动态表 "
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号"
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " where 日期 >= ###" & Me.DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and 日期 <= ###" & Me.DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 产品信息.外加工产品=true"
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 业务类型='外加工出库单'"

            If Me.Uc_Gys1.GetBh() <> "" Then
                Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 单位编号='" + Replace(Me.Uc_Gys1.GetBh(), "'", "''") + "'"
            End If

            If SQLstr_single <> "" Then
                Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and  (" + SQLstr_single + ")"
            End If

            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " group by 库存动态表.产品编号"

            ' First wrap: each product row picks up its period outbound total by 产品编号; products
            ' without outbound keep an empty value.
            Sqlstr_Find = "select sp.*, 本期出库数量  from   (" + SqlStr_Tmp + ") as sp left join  (" + Sqlstr_CellValueMX + ") as dtb   on sp.产品编号=dtb.产品编号"

            'in条件要求，主sql和子sql里面的筛选条件必须一样
            Sqlstr_CellValueMX = "select 库存动态表.产品编号,sum(库存动态表.数量) as 本期入库数量,sum(库存动态表.金额) as 本期入库金额   "
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & "  from 库存动态表 "
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号"
            ' Inbound uses the same date, supplier and product filters as outbound but sums
            ' quantity and amount without a sign change.
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " where 日期 >= ###" & Me.DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "### and 日期 <= ###" & Me.DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 产品信息.外加工产品=true"
            Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 业务类型='外加工入库单'"

            If Me.Uc_Gys1.GetBh() <> "" Then
                Sqlstr_CellValueMX = Sqlstr_CellValueMX & " and 单位编号='" + Replace(Me.Uc_Gys1.GetBh(), "'", "''") + "'"
            End If

            If SQLstr_single <> "" Then
                SqlStr_Tmp = SqlStr_Tmp + " and  " + SQLstr_single
            End If

            Sqlstr_CellValueMX = Sqlstr_CellValueMX + " group by 库存动态表.产品编号"

            ' The outer select fixes the column order shown in the grid and renames 外加工数 to
            ' 累计结余外加工数.
            Sqlstr_Find = "select sp.产品编号,产品名称,[规格型号],[类别],sp.单位,上期结存数量  as 上期结存数量,本期入库数量,本期入库金额,本期出库数量 ,[供应商],[外加工数] as 累计结余外加工数,[单品重量],[货架号],[产地],[品牌],[材质],[其它属性]  from (" + Sqlstr_Find + ") as sp left join (" + Sqlstr_CellValueMX + ") as dtb on sp.产品编号=dtb.产品编号"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' RunSql fills Rd; the Finally block closes it whether or not loading succeeds.
            CNmain.RunSql(Sqlstr_Find, Rd)

            Me.Dt = New DataTable

            Me.Dt.Load(Rd)
            ' The serial number column is inserted at position 0 after loading because the query
            ' does not return it.
            Me.Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)

            ' Placed right after 本期出库数量, so that column must exist in the result or this line
            ' throws and the Catch reports it.
            Me.Dt.Columns.Add("本期结存数量", GetType(System.Decimal)).SetOrdinal(Me.Dt.Columns("本期出库数量").Ordinal + 1)

            For Ra = 0 To Me.Dt.Rows.Count - 1

                Me.Dt.Rows(Ra).Item("序号") = Ra + 1

                ' Closing = opening - outbound + inbound, e.g. 10 - 3 + 5 = 12; each cell goes
                ' through OC_DbFiledVal_Ret_DecimalVal because the left joins can leave it empty.
                Me.Dt.Rows(Ra).Item("本期结存数量") = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.Dt.Rows(Ra).Item("上期结存数量")) - Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.Dt.Rows(Ra).Item("本期出库数量")) + Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.Dt.Rows(Ra).Item("本期入库数量"))

            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV

            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols

            CLass_Dgv.T_Add_NO = True

            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

        Catch ex As Exception
            ' Any failure while building, running or loading the query is shown to the user as a
            ' critical message.
            MsgBox("统计出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Rd) Then
                Rd.Close()
            End If
            Me.Cursor = Cursors.Default

            ' Closed in Finally so the wait prompt does not stay up after an error.
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is delegated to CLass_Dgv, which holds the bound table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' The settings dialog opens at the cursor and uses the same grid name key as printing and
        ' binding.
        Dim frmDgvMenu1 As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)

        frmDgvMenu1.Left = MousePosition.X
        frmDgvMenu1.Top = MousePosition.Y

        frmDgvMenu1.ShowDialog()

        frmDgvMenu1.Dispose()

        Check_Qx()
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        ' Form name and grid name joined by a dot; printing, column settings and CLass_Dgv all
        ' receive this same key.
        Return Me.Name + "." + Me.DGV.Name
    End Function

    Private Sub btnlookmx_Click(sender As Object, e As EventArgs) Handles btnlookmx.Click
        Dim t_CP_bh = ""
        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            t_CP_bh = Me.DGV.CurrentRow.Cells("产品编号").Value.ToString()
        End If

        Dim frmpf_find = New frmreport_wjgcpmxb()
        If frmpf_find Is Nothing OrElse frmpf_find.IsDisposed Then
            Exit Sub
        End If

        ' The detail form is shown first, then given this form's dates, supplier text, product
        ' filter and filter flag before its own Find_sp runs with them.
        frmpf_find.Show()
        frmpf_find.DTPrq1.Value = DTPrq1.Value
        frmpf_find.DTPrq2.Value = DTPrq2.Value
        frmpf_find.Uc_Gys1.cmbgys.Text = Me.Uc_Gys1.cmbgys.Text
        Mdl_公共子程序.Copy_UC_find_windows_sp(Me.UC_find_windows_sp1, frmpf_find.UC_find_windows_sp1)

        frmpf_find.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag_SetAndRet
        frmpf_find.Find_sp()
    End Sub

    Private Sub DGV_DoubleClick(sender As Object, e As EventArgs) Handles DGV.DoubleClick
        ' Double-click behaves exactly like the detail button.
        btnlookmx_Click(DGV, e)
    End Sub

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click
        look_Doc()
    End Sub
    Private Sub look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim P_SP = New Class_SP

        ' Opens the product view for the 产品编号 of the current row.
        P_SP.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Right-click is forwarded with the cursor position to proc_dgv_mouse_right.
        If e.Button = MouseButtons.Right Then
            '在点击右键时指向单元格。
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

    Private Sub 隐藏未进行出入操作的产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 隐藏未进行出入操作的产品ToolStripMenuItem.Click
        Dim Dtemp As New DataTable
        ' Works on the table currently bound to DGV, so earlier hides stay in effect.
        Dtemp = Me.DGV.DataSource
        If Dtemp Is Nothing Then
            Exit Sub
        End If

        ' Iterating backward means removing a row never shifts the indexes still to be visited.
        For Ra = Dtemp.Rows.Count - 1 To 0 Step -1     'dt的rows(i)不起作用，显示list里的对象时，总是同一个对象,要改为dt.rows.remove(dr)才删除行，若是(i)第一个恒出错了,
            Dim dr = Dtemp.Rows(Ra)

            If OC_DbFiledVal_Ret_StrVal(dr("产品编号")) = "" And OC_DbFiledVal_Ret_StrVal(dr("产品名称")) = "" Then  '由于总计计算的存在，只要移除最后一行中的一个单元格值，dr就不存在了，所以要单独判断处理
                Dtemp.Rows.Remove(dr)
            ElseIf OC_DbFiledVal_Ret_DecimalVal(dr("本期出库数量")) = 0 And OC_DbFiledVal_Ret_DecimalVal(dr("本期入库数量")) = 0 Then
                Dtemp.Rows.Remove(dr)
            End If
        Next

        ' The grid is unbound, and the trimmed table goes back through CLass_Dgv so the total row
        ' is rebuilt from the remaining rows.
        DGV.DataSource = Nothing


        CLass_Dgv.T_Dt = Dtemp
        CLass_Dgv.T_Dgv = DGV

        CLass_Dgv.T_Sumcol_Text = Sumcol_Text

        CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols

        CLass_Dgv.T_Add_NO = True

        CLass_Dgv.T_RowHeadersVisible = True
        CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

        CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

        CLass_Dgv.OC_Dt_To_Dgv()

        Check_Qx()
    End Sub

    Private Sub 隐藏结存0的产品ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 隐藏结存0的产品ToolStripMenuItem.Click
        Dim Dtemp As New DataTable
        Dtemp = Me.DGV.DataSource
        If Dtemp Is Nothing Then
            Exit Sub
        End If

        For Ra = Dtemp.Rows.Count - 1 To 0 Step -1
            Dim dr = Dtemp.Rows(Ra)

            ' Rows with both 产品编号 and 产品名称 empty are removed before the balance test, as in the
            ' other hide handler.
            If OC_DbFiledVal_Ret_StrVal(dr("产品编号")) = "" And OC_DbFiledVal_Ret_StrVal(dr("产品名称")) = "" Then  '由于总计计算的存在，只要移除最后一行中的一个单元格值，dr就不存在了，所以要单独判断处理
                Dtemp.Rows.Remove(dr)
            ElseIf OC_DbFiledVal_Ret_DecimalVal(dr("本期结存数量")) = 0 Then
                Dtemp.Rows.Remove(dr)
            End If
        Next

        DGV.DataSource = Nothing


        CLass_Dgv.T_Dt = Dtemp
        CLass_Dgv.T_Dgv = DGV

        CLass_Dgv.T_Sumcol_Text = Sumcol_Text

        CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols

        CLass_Dgv.T_Add_NO = True

        CLass_Dgv.T_RowHeadersVisible = True
        CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

        CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

        CLass_Dgv.OC_Dt_To_Dgv()

        Check_Qx()
    End Sub


    Private Sub btnhidetablerow_Click(sender As Object, e As EventArgs) Handles btnhidetablerow.Click
        ' Opens ContextMenuStrip1 at the cursor position.
        Me.ContextMenuStrip1.Show(MousePosition)
    End Sub

End Class
