Imports System.Data.OleDb
''' <summary>
''' 商品采购汇总表: per product, what approved purchase orders (采购订单) asked for and what
''' purchase receipts (采购入库单, from 库存动态表) took in over a date range.
''' </summary>
Public Class frmreport_spcghzb
    ''' <summary>
    ''' Also sorts the grid when a column header is clicked.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Add_Sums builds rows with Dt.NewRow, so Find_sp must create Dt and its columns before
    ''' calling it.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Whether the product filter panel is shown and its conditions applied.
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
        ' Reruns the setter, so the panel visibility and heights match the flag each time the form
        ' comes forward. This includes after another form set the flag.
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
                ' Collapsed, the find area is just as tall as the document-condition panel pandj.
                Pan_find.Height = pandj.Height
            Else
                btnfind_sp.Text = "隐藏商品筛选条件▲"
                Pansp.Visible = True
                ' Expanded, Pansp reaches the bottom of the find control, and Pan_find reaches the
                ' bottom of Pansp.
                Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
                Pan_find.Height = Pansp.Top + Pansp.Height
            End If
        End Set
    End Property

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
        Uc_Gys1.Fill_Val()
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Call Mdl_填充.Fill_Ck(cmbck, "", True, True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品采购汇总表", "")
        If (f Is Nothing) OrElse f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    ''' <summary>Runs one grouped query and adds its two sums to the product's row.</summary>
    Private Sub Add_Sums(ByVal cmd As OleDbCommand, ByVal Rows As Dictionary(Of String, DataRow), ByVal Slcol As String, ByVal Jecol As String)
        ' The finally block closes the reader even when a read fails, so the next query can run on
        ' the same connection.
        Dim rd As OleDbDataReader = cmd.ExecuteReader()
        Try
            While rd.Read
                ' Rows are keyed by product number. The first query to return a product creates
                ' its row and fills the descriptive columns. A later query only sets its own pair
                ' of columns.
                Dim bh As String = rd("产品编号").ToString
                If Not Rows.ContainsKey(bh) Then
                    Dim r As DataRow = Dt.NewRow
                    r("产品编号") = bh
                    For Each c As String In New String() {"产品名称", "规格型号", "类别", "单位"}
                        r(c) = rd(c).ToString
                    Next
                    ' The row is created with NewRow but not yet added to Dt; Find_sp adds it
                    ' later in sorted order.
                    Rows.Add(bh, r)
                End If
                ' Values are assigned, not added, because each grouped query gives one row per
                ' product. The pair a product never appears in stays DBNull, e.g. an ordered
                ' product with no receipts shows blank 入库 cells.
                Rows(bh)(Slcol) = OC_DbFiledVal_Ret_DecimalVal(rd("sl"))
                Rows(bh)(Jecol) = OC_DbFiledVal_Ret_DecimalVal(rd("je"))
            End While
        Finally
            rd.Close()
        End Try
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        ' These columns are totalled by the sum row and hold the two pairs of sums.
        Dim Hjcolarr() As String = {"订单数量", "订单金额", "入库数量", "入库金额"}
        Dim WhereStr As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' Product conditions from the panel apply only while it is shown. The text is appended
            ' as is to both queries.
            If Find_SP_Window_FLag Then WhereStr = UC_find_windows_sp1.Get_SQLstr()
            Dt = New DataTable
            For Each c As String In New String() {"产品编号", "产品名称", "规格型号", "类别", "单位"}
                Dt.Columns.Add(c, GetType(String))
            Next
            For Each c As String In Hjcolarr
                Dt.Columns.Add(c, GetType(Decimal))
            Next
            Dim Rows As New Dictionary(Of String, DataRow)
            CNmain.Get_Oledb(cn)
            ' These columns are selected and also grouped by, because every non-aggregated column
            ' in the select must appear in the group by.
            Const Spcols As String = "产品信息.产品名称,产品信息.规格型号,产品信息.类别,产品信息.单位"

            ' Approved, not voided purchase orders dated in the range.
            Dim cmd As New OleDbCommand("", cn)
            ' The order query counts only approved, non-voided 采购订单 in the range. It has no
            ' warehouse condition.
            Dim sql As String = "select mx.产品编号," & Spcols & ",sum(mx.数量) as sl,sum(mx.金额) as je"
            sql &= " from (业务单据明细 as mx inner join 业务单据 as zb on mx.单据编号=zb.单据编号) left join 产品信息 on mx.产品编号=产品信息.产品编号"
            sql &= " where zb.日期 between ? and ? and zb.业务类型='采购订单' and zb.作废=false and zb.已审核=true"
            ' OleDb binds by position, so the values are added in placeholder order: start date,
            ' end date, then supplier.
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            If Uc_Gys1.GetBh() <> "" Then
                sql &= " and zb.单位编号=?"
                cmd.Parameters.AddWithValue("@gys", Uc_Gys1.GetBh())
            End If
            If WhereStr <> "" Then sql &= " and " & WhereStr
            cmd.CommandText = sql & " group by mx.产品编号," & Spcols
            Add_Sums(cmd, Rows, "订单数量", "订单金额")

            ' Receipts as they moved the stock; returns are negative there and net out.
            cmd = New OleDbCommand("", cn)
            sql = "select mx.产品编号," & Spcols & ",sum(mx.数量) as sl,sum(mx.金额) as je"
            sql &= " from 库存动态表 as mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            sql &= " where mx.日期 between ? and ? and mx.业务类型='采购入库单'"
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            If Uc_Gys1.GetBh() <> "" Then
                sql &= " and mx.单位编号=?"
                cmd.Parameters.AddWithValue("@gys", Uc_Gys1.GetBh())
            End If
            ' The "所有仓库" entry means no warehouse filter. Any other text must match mx.仓库.
            If cmbck.Text <> "所有仓库" Then
                sql &= " and mx.仓库=?"
                cmd.Parameters.AddWithValue("@ck", cmbck.Text)
            End If
            If WhereStr <> "" Then sql &= " and " & WhereStr
            cmd.CommandText = sql & " group by mx.产品编号," & Spcols
            Add_Sums(cmd, Rows, "入库数量", "入库金额")

            ' Ordinal sorting orders products by character code, so "A10" comes before "A2".
            Dim Keys As New List(Of String)(Rows.Keys)
            Keys.Sort(StringComparer.Ordinal)
            For Each k As String In Keys
                Dt.Rows.Add(Rows(k))
            Next
            ' 序号 is inserted as the first column after the rows exist, then numbered 1 to n.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            ' The sum row's label goes in the 产品编号 column.
            CLass_Dgv.T_Sumcol_Text = "产品编号"
            CLass_Dgv.T_Sumcol_hjcols = Hjcolarr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Called after each bind and again after the grid settings dialog, the two points
            ' where the grid's columns are set up.
            Call Check_Qx()
        Catch ex As Exception
            ' The prompt is closed before the message box so it doesn't cover it. The finally
            ' block closes it again.
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        ' Passes the order and receipt amount columns to Set_DGV_YgQx.
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {"订单金额", "入库金额"}, New String() {})
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim DgvMnu = New frmDgvMenu(Me, DGV, Me.Name & "." & DGV.Name, Nothing, Nothing)
        DgvMnu.Left = Control.MousePosition.X
        DgvMnu.Top = Control.MousePosition.Y
        DgvMnu.ShowDialog()
        DgvMnu.Dispose()
        Check_Qx()
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>Opens the receipt lines (商品采购明细表) with this form's conditions.</summary>
    Private Sub lookmx()
        Dim F As New frmreport_spcgmxb
        If (F Is Nothing) OrElse F.IsDisposed Then Exit Sub
        F.Show()
        ' The receipt-lines form starts with this form's product conditions and panel state.
        MyProg.Mdl_公共子程序.Copy_UC_find_windows_sp(UC_find_windows_sp1, F.UC_find_windows_sp1)
        F.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag_SetAndRet
        ' A chosen product row narrows the lines to that product.
        If Not IsNothing(DGV.CurrentRow) AndAlso DGV.CurrentRow.Index < DGV.Rows.Count - 1 Then
            F.Find_SP_Window_FLag_SetAndRet = True
            F.UC_find_windows_sp1.Txtcpbh.Text = DGV.CurrentRow.Cells("产品编号").Value.ToString
            ' The product number typed here replaces whatever the copied conditions held, and the
            ' chkFind_SPbh_mhcz box is cleared.
            F.UC_find_windows_sp1.chkFind_SPbh_mhcz.Checked = False
        End If
        ' The supplier is copied by its combo text, not by the code.
        F.Uc_Gys1.cmbgys.Text = Me.Uc_Gys1.cmbgys.Text
        F.DTPrq1.Value = DTPrq1.Value
        F.DTPrq2.Value = DTPrq2.Value
        F.cmbck.Text = cmbck.Text
        ' Runs the query only after every condition has been copied.
        F.Find_sp()
    End Sub
    Private Sub btnlookckmx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookrkmx.Click
        Call lookmx()
    End Sub
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call lookmx()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub btnlookddmx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookddmx.Click
        ' The order form receives the dates, supplier and product conditions but not the
        ' warehouse. It is switched to its detail mode and not queried here.
        Dim F As New frmyw_cgdd_find
        If (F Is Nothing) OrElse F.IsDisposed Then Exit Sub
        F.Show()
        F.DTPrq1.Value = DTPrq1.Value
        F.DTPrq2.Value = DTPrq2.Value
        F.Uc_Gys1.cmbgys.Text = Uc_Gys1.cmbgys.Text
        F.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag_SetAndRet
        MyProg.Mdl_公共子程序.Copy_UC_find_windows_sp(UC_find_windows_sp1, F.UC_find_windows_sp1)
        F.Optdispmode_mx.Checked = True
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right click on the grid is passed to the shared handler.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
        End If
    End Sub
End Class
