Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
''' <summary>
''' 客户销售汇总表: per customer, the approved sales deliveries (销售出库单) of a date range, returns
''' netted out, with cost, gross profit and margin.
''' </summary>
Public Class frmreport_khxshzb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        ' Without this report permission the form closes here and construction stops.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("报表_客户销售汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Uc_kh1.Fill_Val()
        ' The three region boxes feed the region filter in Find_sp and are copied to the detail
        ' report by lookmx.
        Mdl_填充.Fill_PQ_GB(cmbpq_gb, True)
        Mdl_填充.Fill_PQ_SF(cmbpq_sf, True)
        Mdl_填充.Fill_PQ_DQ(cmbpq_dq, True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, "客户销售汇总表", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    Private Sub btnselect_pq_Click(sender As Object, e As EventArgs) Handles btnselect_pq.Click
        Dim F As New frmlb(True)
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.Set_Item_Type = "片区"
        F.Allow_Edit = False
        If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' With no selection, or a node without a path, the boxes stay unchanged.
            If IsNothing(F.select_nodes) OrElse IsNothing(F.select_nodes(0).node_path) Then F.Dispose() : Exit Sub
            ' The path is read with index 0 as 地区, 1 as 省份 and 2 as 国别. A path with fewer than
            ' three levels changes nothing.
            If F.select_nodes(0).node_path.GetUpperBound(0) < 2 Then F.Dispose() : Exit Sub
            cmbpq_gb.Text = F.select_nodes(0).node_path(2)
            cmbpq_sf.Text = F.select_nodes(0).node_path(1)
            cmbpq_dq.Text = F.select_nodes(0).node_path(0)
        Else
            ' Cancelling the picker resets all three region filters to 所有.
            cmbpq_gb.Text = "所有"
            cmbpq_sf.Text = "所有"
            cmbpq_dq.Text = "所有"
        End If
        F.Dispose()
    End Sub

    Public Sub Find_sp()
        Me.DGV.DataSource = Nothing
        ' 销售毛利 is in the sum list even though it is computed after loading, not by the query.
        Dim Arr_Sum_Col() As String = {"销售数量", "销售金额", "销售成本", "销售毛利"}
        Dim cn As OleDbConnection = Nothing
        Dim RD As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("", cn)
            ' A return counts against its customer: its quantity, amount and cost are subtracted.
            Dim sql As String = "select dj.单位编号 as 客户编号,kh.客户,kh.地区,sum(iif(dj.退货,-1,1)*dj.合计数量) as 销售数量,sum(iif(dj.退货,-1,1)*dj.合计金额) as 销售金额,sum(iif(dj.退货,-1,1)*dj.合计成本金额) as 销售成本"
            sql &= " from 业务单据 as dj left join 客户信息 as kh on dj.单位编号=kh.客户编号"
            ' Only approved, non-voided 销售出库单 within the date range are counted.
            sql &= " where dj.日期 between ? and ? and dj.业务类型='销售出库单' and dj.作废=false and dj.已审核=true"
            ' The date parameters are added first because their placeholders come first, and OleDb
            ' binds by position.
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            ' A chosen customer takes priority over the region filters, as in the detail report.
            If Uc_kh1.GetBh <> "" Then
                sql &= " and dj.单位编号=?"
                cmd.Parameters.AddWithValue("@kh", Uc_kh1.GetBh)
            Else
                ' The region conditions are joined with and. Choosing 国别 and 省份 gives 国别=? and
                ' 省份=?, with the two parameters added in that same order.
                Dim W As New List(Of String)
                For Each P As KeyValuePair(Of String, ComboBox) In New KeyValuePair(Of String, ComboBox)() {
                        New KeyValuePair(Of String, ComboBox)("国别", cmbpq_gb), New KeyValuePair(Of String, ComboBox)("省份", cmbpq_sf), New KeyValuePair(Of String, ComboBox)("地区", cmbpq_dq)}
                    ' An empty or 所有 box adds no condition.
                    If P.Value.Text <> "" And P.Value.Text <> "所有" Then
                        W.Add(P.Key & "=?")
                        cmd.Parameters.AddWithValue("@" & P.Key, P.Value.Text)
                    End If
                Next
                ' With no region chosen, no subquery is added and every customer is included.
                If W.Count > 0 Then sql &= " and dj.单位编号 in (select 客户编号 from 客户信息 where " & String.Join(" and ", W) & ")"
            End If
            ' 客户 and 地区 are selected next to the sums, so they must also appear in the group by.
            sql &= " group by dj.单位编号,kh.客户,kh.地区 order by dj.单位编号"
            cmd.CommandText = sql
            RD = cmd.ExecuteReader()
            Dt = New DataTable
            Dt.Load(RD)

            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dt.Columns.Add("销售毛利", GetType(Decimal))
            Dt.Columns.Add("毛利率", GetType(Decimal))
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
                ' Profit is amount minus cost, for example 1000 - 700 = 300.
                Dt.Rows(i)("销售毛利") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("销售金额")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("销售成本"))
                ' Cmp_Mll receives the amount and the profit. The total row gets the same call
                ' after the grid is filled.
                Dt.Rows(i)("毛利率") = Cmp_Mll(OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("销售金额")), Dt.Rows(i)("销售毛利"))
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "客户"
            CLass_Dgv.T_Sumcol_hjcols = Arr_Sum_Col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            ' The totals row is appended before the table reaches the grid, so it becomes the
            ' grid's last row.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The total row's margin comes from the summed amount and profit.
            Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("毛利率").Value = Cmp_Mll(Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("销售金额").Value, Me.DGV.Rows(Me.DGV.Rows.Count - 1).Cells("销售毛利").Value)
            Call Check_Qx()
        Catch ex As Exception
            ' The prompt is closed before the message box so it does not stay over the error.
            ' Finally closes it again.
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(RD) Then RD.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        ' This is rerun after the table settings dialog as well as after each search, so the
        ' settings cannot override these three columns.
        Call Set_DGV_YgQx(DGV, New String() {"销售成本", "销售毛利", "毛利率"}, New String() {})
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>Opens 客户销售明细表 for the chosen customer (all customers from the total row).</summary>
    Private Sub lookmx()
        Dim Khbh As String = ""
        ' The last grid row is the totals row. Choosing it, or having no current row, leaves Khbh
        ' empty, and the detail report then takes this form's customer box text instead.
        If Not IsNothing(DGV.CurrentRow) AndAlso DGV.CurrentRow.Index < DGV.Rows.Count - 1 Then Khbh = DGV.CurrentRow.Cells("客户编号").Value.ToString
        Dim F As New frmreport_khxsmxb
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.Show()
        ' The filters are copied after F.Show(), and Find_sp runs last, so the search uses the
        ' copied values.
        If Khbh <> "" Then F.Uc_kh1.SetBh(Khbh) Else F.Uc_kh1.cmbkh.Text = Uc_kh1.cmbkh.Text
        F.cmbpq_gb.Text = cmbpq_gb.Text
        F.cmbpq_sf.Text = cmbpq_sf.Text
        F.cmbpq_dq.Text = cmbpq_dq.Text
        F.DTPrq1.Value = DTPrq1.Value
        F.DTPrq2.Value = DTPrq2.Value
        F.Find_sp()
    End Sub
    Private Sub Btnlookmx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookmx.Click
        Call lookmx()
    End Sub
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call lookmx()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, Me.Name & "." & Me.DGV.Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
        Check_Qx()
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then Call proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub
End Class
