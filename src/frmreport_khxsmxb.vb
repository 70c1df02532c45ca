' Shows the approved, non-voided sales-out documents ("销售出库单") in a date range as a per-customer
' detail report. The search can filter by one customer or by the country, province and area
' combos. Load fills the date pickers and combos, and Find_sp builds an OleDb query and loads it
' into Dt. Find_sp then reverses the signs of return rows, computes profit and margin, and passes
' the table to CLass_Dgv to add a totals row and render DGV. Check_Qx runs after every render and
' after the grid settings dialog, so the permission-based column rules are applied again.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ


Public Class frmreport_khxsmxb

    ''' <summary>
    ''' Holds the shared grid helper state. Find_sp sets it up, and header-click sorting and row
    ''' colouring use it afterwards.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced with a new table on every search.
    ''' </summary>
    Dim Dt As New DataTable

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("报表_客户销售汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If


    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Uc_kh1.Fill_Val()
        Mdl_填充.Fill_PQ_GB(cmbpq_gb, True)
        Mdl_填充.Fill_PQ_SF(cmbpq_sf, True)
        Mdl_填充.Fill_PQ_DQ(cmbpq_dq, True)

    End Sub


    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' Uses the same "FormName.GridName" key as T_table_Name and Get_Tab_Dgv_Name.
        Dim F As New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, "客户销售明细表", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    ''' <summary>
    ''' Picks a region node. node_path(0) is the area, (1) the province and (2) the country. Paths
    ''' shorter than three levels leave the combos unchanged, and Cancel resets all three to "所有"
    ''' (no filter).
    ''' </summary>
    Private Sub btnselect_pq_Click(sender As Object, e As EventArgs) Handles btnselect_pq.Click
        Dim F As New frmlb(True)
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.Set_Item_Type = "片区"
        F.Allow_Edit = False
        If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If IsNothing(F.select_nodes) Then F.Dispose() : Exit Sub
            If IsNothing(F.select_nodes(0).node_path) Then F.Dispose() : Exit Sub
            If F.select_nodes(0).node_path.GetUpperBound(0) < 2 Then F.Dispose() : Exit Sub
            cmbpq_gb.Text = F.select_nodes(0).node_path(2)
            cmbpq_sf.Text = F.select_nodes(0).node_path(1)
            cmbpq_dq.Text = F.select_nodes(0).node_path(0)
        Else
            cmbpq_gb.Text = "所有"
            cmbpq_sf.Text = "所有"
            cmbpq_dq.Text = "所有"
        End If
        F.Dispose()

    End Sub
    ''' <summary>
    ''' Rebuilds the whole report from the current filters, replacing the previous table and grid
    ''' contents.
    ''' </summary>
    Sub Find_sp()
        Me.DGV.DataSource = Nothing
        Dim Str_Name As String = "客户"
        Dim Arr_Sum_Col() As String = {"销售数量", "销售金额", "销售成本", "销售毛利"}
        Dim RD As OleDb.OleDbDataReader = Nothing
        Dim selstr As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try

            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            selstr = "select   dj.日期, kh.客户,kh.地区,dj.单据编号,dj.仓库,dj.退货 as 退货bool,dj.合计数量 as 销售数量,dj.合计金额 as 销售金额,dj.合计成本金额 as 销售成本 "

            selstr = selstr & " from  业务单据 as dj  left join 客户信息 as kh  on dj.单位编号=kh.客户编号"
            ' The range is inclusive at both ends through BETWEEN, with both dates formatted by
            ' OC_format_DateTime.
            selstr = selstr & " where dj.日期 between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            selstr = selstr & " and dj.业务类型 ='销售出库单'"

            ' A chosen customer takes priority, and the region combos are then ignored.
            If Uc_kh1.GetBh <> "" Then
                selstr = selstr & " and dj.单位编号 ='" & Uc_kh1.GetBh.Replace("'", "''") & "'"
            Else
                Dim str As String = ""
                ' Each condition starts with " and ", and an empty value or "所有" adds no
                ' condition.
                If Me.cmbpq_gb.Text <> "" And Me.cmbpq_gb.Text <> "所有" Then str = str & " and 国别='" & Me.cmbpq_gb.Text.Replace("'", "''") & "'"
                If Me.cmbpq_sf.Text <> "" And Me.cmbpq_sf.Text <> "所有" Then str = str & " and 省份='" & Me.cmbpq_sf.Text.Replace("'", "''") & "'"
                If Me.cmbpq_dq.Text <> "" And Me.cmbpq_dq.Text <> "所有" Then str = str & " and 地区='" & Me.cmbpq_dq.Text.Replace("'", "''") & "'"

                If str <> "" Then
                    Dim strkh As String = "select 客户编号 as 单位编号 from 客户信息 where "
                    ' Removes the leading " and". For example, " and 国别='X' and 地区='Y'" becomes "
                    ' 国别='X' and 地区='Y'", which is valid after "where".
                    str = str.Substring(4, str.Length - 4)
                    strkh = strkh & str
                    str = str.Trim(str, "a")
                    selstr = selstr & " and dj.单位编号 in (" & strkh & ")"
                End If

            End If
            selstr = selstr & " and dj.作废=false "
            selstr = selstr & " and dj.已审核= true"

            ' Sorting by customer, then date, keeps each customer's documents together.
            selstr = selstr & " order by 客户,日期 "

            CNmain.RunSql(selstr, RD)
            Dt = New DataTable
            Dt.Load(RD)

            ' 序号 is placed first. A text 退货 column takes the position of the boolean 退货bool, which
            ' is removed after the loop.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dt.Columns.Add("退货", GetType(String)).SetOrdinal(Dt.Columns("退货bool").Ordinal)
            Dt.Columns.Add("销售毛利", GetType(Decimal))
            Dt.Columns.Add("毛利率", GetType(Decimal))

            Dim k As Integer
            k = DateDiff(DateInterval.Day, DTPrq1.Value, DTPrq2.Value) + 1
            For i As Integer = 0 To Dt.Rows.Count - 1
                ' Profit is computed from the stored values before the sign flip and then flipped
                ' with them. For example, a return with amount 100 and cost 80 becomes -100, -80
                ' and profit -20.
                Dt.Rows(i)("销售毛利") = Dt.Rows(i)("销售金额") - Dt.Rows(i)("销售成本")
                If OC_DbFiledVal_Ret_BooleanVal(Dt.Rows(i)("退货bool")) Then
                    Dt.Rows(i)("退货") = "退货"
                    Dt.Rows(i)("销售数量") = Dt.Rows(i)("销售数量") * -1
                    Dt.Rows(i)("销售金额") = Dt.Rows(i)("销售金额") * -1
                    Dt.Rows(i)("销售成本") = Dt.Rows(i)("销售成本") * -1
                    Dt.Rows(i)("销售毛利") = Dt.Rows(i)("销售毛利") * -1
                Else
                    Dt.Rows(i)("退货") = ""
                End If
                Dt.Rows(i)("序号") = i + 1

                '更新明细毛利率
                Dt.Rows(i)("毛利率") = Cmp_Mll(Dt.Rows(i)("销售金额"), Dt.Rows(i)("销售毛利"))

            Next
            Dt.Columns.Remove("退货bool")

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Str_Name
            CLass_Dgv.T_Sumcol_hjcols = Arr_Sum_Col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            ' Appends the totals row over the columns in Arr_Sum_Col before the table is bound to
            ' DGV.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            '更新汇总毛利率
            Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("毛利率").Value = Cmp_Mll(Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("销售金额").Value, Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("销售毛利").Value)

            For Each dr As DataGridViewRow In Me.DGV.Rows
                CLass_Dgv.DgvRow_Row_Set_Color(dr, "销售数量")
            Next

            ' Runs after binding, because the rebuild recreates the columns.
            Call Check_Qx()

        Catch ex As Exception
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the reader whether or not the load succeeded.
            If Not IsNothing(RD) Then RD.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try


    End Sub

    Private Sub Check_Qx()
        ' Passes the cost, profit and margin columns to Set_DGV_YgQx; no rows are restricted.
        Dim Columns_Name_qx() As String = {"销售成本", "销售毛利", "毛利率"}
        Dim Row_Name_qx() As String = {}
        Call Set_DGV_YgQx(DGV, Columns_Name_qx, Row_Name_qx)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub


    Private Sub Look_dj()
        Dim Str_Danjhao As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' The last row is the totals row and has no document number, so it counts as no selection.
        If DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Str_Danjhao = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Str_Danjhao, "销售出库单", False, "", False)

    End Sub

    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookdj.Click
        Call Look_dj()
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call Look_dj()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is handled by CLass_Dgv, which holds the table it rendered.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        F.Left = Windows.Forms.Control.MousePosition.X
        F.Top = Windows.Forms.Control.MousePosition.Y
        F.ShowDialog()
        F.Dispose()
        ' Column settings may have changed in the dialog, so the permission rules are applied
        ' again.
        Check_Qx()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        ' Must match the key given to the print form and to T_table_Name.
        Return Me.Name & "." & Me.DGV.Name
    End Function
    Private Sub DGV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only the right mouse button opens the grid context handling, using the same document
            ' type as Look_dj.
            Call proc_dgv_mouse_right(sender, e, Windows.Forms.Control.MousePosition, "销售出库单")
        End If
    End Sub
End Class
