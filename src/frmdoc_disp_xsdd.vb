' Lists the approved, non-voided sales order lines for one product code and lets the user hide
' completed lines, print or export the grid, and open an order. The constructor only stores the
' product code, so Disp_rec must be called before the grid has rows. Disp_rec runs a nested query:
' the inner one reads order detail rows and computes remaining quantity, and the outer one adds
' the customer name by customer number. Class_SQLRD_DT_DGV then fills a DataTable from the reader,
' appends a totals row and binds it to DGV.
Imports System.Data
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Public Class frmdoc_disp_xsdd
    Dim cpbh As String = ""
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New System.Data.DataTable
    Public Sub New(ByVal _cpbh As String)
        InitializeComponent()
        cpbh = _cpbh
    End Sub
    Public Sub Disp_rec()
        Dim SQLreader As OleDb.OleDbDataReader = Nothing
        Dim Sumcol_Text As String = "客户"
        Dim Sumcol_hjcols() As String = {"数量", "已出库数量", "剩余数量"}
        Dim msql_str As String = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            msql_str = ""
            msql_str = "select mx.单据编号,zb.单位编号,mx.数量,mx.单价,mx.金额,mx.已出库数量,mx.数量-mx.已出库数量 as 剩余数量,zb.日期 as 制单日期,zb.交货日期,mx.备注 " & _
                " from 业务单据明细 mx left join 业务单据 zb on mx.单据编号=zb.单据编号"
            ' Single quotes are doubled so the product code stays inside the literal, e.g. O'Neil
            ' becomes O''Neil.
            msql_str = msql_str & " where mx.业务类型='销售订单' and mx.产品编号='" & Replace(cpbh, "'", "''") & "' and zb.作废=false and zb.已审核=true "
            Dim sql_str As String = ""
            sql_str = "select dj.单据编号,kh.客户,dj.数量,dj.单价,dj.金额,dj.已出库数量,dj.剩余数量,dj.制单日期,dj.交货日期,dj.备注 "
            sql_str = sql_str & "  from (" & msql_str & ") as dj left join 客户信息 as kh on dj.单位编号=kh.客户编号"
            sql_str = sql_str & " order by dj.单据编号"
            CNmain.RunSql(sql_str.ToString, SQLreader)
            Dt = New System.Data.DataTable
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = SQLreader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            '设置表名 后面有用
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Fill, then add the totals row, then bind. This order matters because the totals row
            ' is built from the filled table. The totals row uses the customer column for its
            ' label and sums quantity, shipped and remaining.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Dt is re-pointed at the bound source, so the field refers to what the grid shows.
            Dt = DGV.DataSource
            DGV.ReadOnly = True
            Check_Qx()
            If DGV.Rows.Count > 0 Then
                DGV.Focus()
            End If
        Catch ex As Exception
            MsgBox("查找订单出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub in Catch, so the reader is closed on failure
            ' too.
            If IsNothing(SQLreader) = False Then SQLreader.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(DGV, Nothing, Nothing)
    End Sub
    Private Sub btnhide_wc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnhide_wc.Click
        ' A row whose remaining quantity is 0 is hidden. CurrentCell is cleared first because
        ' DataGridView refuses to hide the row holding the current cell.
        If Hide_wc_Flag = False Then
            DGV.CurrentCell = Nothing
            For Each X As DataGridViewRow In DGV.Rows
                If X.Cells("剩余数量").Value = 0 Then
                    X.Visible = False
                End If
            Next
            Hide_wc_Flag = True
            btnhide_wc.Text = "显示所有行"
        Else
            DGV.CurrentCell = Nothing
            For Each X As DataGridViewRow In DGV.Rows
                X.Visible = True
            Next
            Hide_wc_Flag = False
            btnhide_wc.Text = "隐藏已完成的订单"
        End If
    End Sub
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim Frm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品销售订单", "")
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        ' Excel export is enabled only when OC_Check_Ygqx grants the export-customer right.
        Frm.btnoutxls.Enabled = OC_Check_Ygqx("导出客户", False, "")
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub Btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookdj.Click
        Call Look_dj()
    End Sub
    Private Sub Look_dj()
        Dim Dj_No As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' The last grid row is refused as a selection, so only rows above it can open an order.
        If DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Dj_No = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Call Ywdj_Look_DJ(Dj_No, "销售订单", False, "", False)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call proc_dgv_mouse_right(sender, e, Control.MousePosition, "销售订单")
        End If
    End Sub
    ''' <summary>
    ''' True while completed rows are hidden. It selects which branch the toggle button takes next.
    ''' </summary>
    Dim Hide_wc_Flag As Boolean = False
End Class
