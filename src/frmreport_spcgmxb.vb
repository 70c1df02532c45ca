Imports System.Data.OleDb
''' <summary>
''' 商品采购明细表: every product line of the purchase receipts (采购入库单) in a date range, from
''' 库存动态表, filtered by supplier, warehouse and the product find panel.
''' </summary>
Public Class frmreport_spcgmxb
    ''' <summary>
    ''' Numbers, subtotals, totals and binds the loaded lines, and sorts on header clicks.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced on each query, then handed to the helper for binding.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Whether the product filter panel is shown and its conditions added to the query.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    Sub New()
        InitializeComponent()
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_供应商供货汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reruns the setter so the panel layout matches the flag, including after
        ' frmreport_spcghzb set it.
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Heights are only tracked while the panel is shown.
        If Not Find_SP_Window_FLag Then Exit Sub
        Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        Pan_find.Height = Pansp.Height + Pansp.Top
    End Sub
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            If Not Find_SP_Window_FLag Then
                btnfind_sp.Text = "增加商品筛选条件▼"
                Pansp.Visible = False
                ' Collapsed, the find area shrinks to the document-condition panel pandj.
                Pan_find.Height = pandj.Height
            Else
                btnfind_sp.Text = "隐藏商品筛选条件▲"
                Pansp.Visible = True
                Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
                Pan_find.Height = Pansp.Top + Pansp.Height
            End If
        End Set
    End Property

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        Uc_Gys1.Fill_Val()
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        ' Fills the warehouse list; Find_sp treats the "所有仓库" entry as no filter.
        Call Mdl_填充.Fill_Ck(cmbck, "", True, True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品采购明细表", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim Dr As OleDbDataReader = Nothing
        ' The two columns totalled by the subtotal and sum rows.
        Dim HJcolsName() As String = {"数量", "采购金额"}
        Me.Cursor = Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("", cn)
            ' Receipts add stock, so their 库存动态表 rows already carry the purchase sign: a return
            ' is negative and nets out of the totals.
            Dim sql As String = "select mx.日期,mx.单位名称 as 供应商名称,mx.单据编号,mx.产品编号,[产品名称],[规格型号],[产品信息].[类别],[产品信息].[单位],mx.数量,mx.单价,mx.金额 as 采购金额,mx.仓库"
            ' The left join keeps lines whose product is missing from 产品信息, with blank product
            ' columns.
            sql &= " from 库存动态表 as mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            sql &= " where mx.日期 between ? and ? and mx.业务类型='采购入库单'"
            ' OleDb binds by position, so the values follow the placeholder order: start date, end
            ' date, supplier, warehouse. Both dates are inclusive.
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            If Uc_Gys1.GetBh() <> "" Then
                sql &= " and mx.单位编号=?"
                cmd.Parameters.AddWithValue("@gys", Uc_Gys1.GetBh())
            End If
            If cmbck.Text <> "所有仓库" Then
                sql &= " and mx.仓库=?"
                cmd.Parameters.AddWithValue("@ck", cmbck.Text)
            End If
            ' Panel conditions are added only while the panel is shown and only when they are
            ' non-empty.
            If Find_SP_Window_FLag AndAlso UC_find_windows_sp1.Get_SQLstr() <> "" Then sql &= " and " & UC_find_windows_sp1.Get_SQLstr()
            ' Lines sort by product number, then date.
            sql &= " order by mx.产品编号,mx.日期"
            cmd.CommandText = sql
            Dr = cmd.ExecuteReader()
            Dt = New DataTable
            Dt.Load(Dr)
            ' Data rows are numbered 1 to n before any subtotal or sum row is added.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "产品编号"
            CLass_Dgv.T_Sumcol_hjcols = HJcolsName
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Per-product subtotals are optional and are added before the grand total row.
            If chksubtotal.Checked Then CLass_Dgv.OC_DT_Add_xjRow(False, "", "", "", "")
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Check_Qx()
        Catch ex As Exception
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the reader if the query failed before the table consumed it.
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        ' Passes the unit price and amount columns to Set_DGV_YgQx.
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {"单价", "采购金额"}, New String() {})
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Me.Name & "." & DGV.Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
        Check_Qx()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub Look_dj()
        ' There is no current row, or the last grid row is selected.
        If IsNothing(DGV.CurrentRow) OrElse DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Dim bh As String = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' A row with a blank document number is ignored.
        If bh = "" Then Exit Sub
        ' The query only returns 采购入库单 lines, so the document is opened with that type.
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(bh, "采购入库单", False, "", False)
    End Sub
    Private Sub Btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlook.Click
        Call Look_dj()
    End Sub
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call Look_dj()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' A right click passes 采购入库单 to the shared handler along with the grid.
        If e.Button = MouseButtons.Right Then MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "采购入库单")
    End Sub
End Class
