Imports System.Data.OleDb
Public Class frmreport_spxshzb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable
    Dim Find_SP_Window_FLag As Boolean = False
    Public Phb_Flag As Boolean = False
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_产品销售汇总表\明细表", True) Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Assigning the flag to itself through the property re-runs Find_SP_Windows_Disp on each
        ' activation, so the button text and panel heights are reapplied to match the current
        ' flag.
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' The filter button toggles the flag; the property setter then redraws the panels.
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter always refreshes the layout, so another form can open this report and carry over
    ''' filter visibility just by assigning the property, as lookmx does for the detail report.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Call Find_SP_Windows_Disp()
        End Set
    End Property
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Pansp is sized to end at the bottom of the filter control, and Pan_find to end at the
        ' bottom of Pansp, so the outer panel follows the control's size.
        Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        Pan_find.Height = Pansp.Height + Pansp.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加商品筛选条件▼"
            Pansp.Visible = False
            ' Collapsed, the outer panel shrinks to the height of the date and customer panel
            ' alone.
            Pan_find.Height = pandj.Height
        Else
            btnfind_sp.Text = "隐藏商品筛选条件▲"
            Pansp.Visible = True
            Pansp.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
            Pan_find.Height = Pansp.Top + Pansp.Height
        End If
    End Sub
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
        Uc_kh1.Fill_Val()
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        ' Find_sp treats the warehouse text 所有仓库 as "no warehouse condition", so that entry is
        ' expected among the combo's items.
        Call Mdl_填充.Fill_Ck(cmbck, "", True, True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click


        ' The print form gets the same grid key (form name plus grid name) that Find_sp gives
        ' CLass_Dgv as T_table_Name.
        Dim f As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品销售汇总表", "")
        If (f Is Nothing) OrElse f.IsDisposed Then Exit Sub
        f.ShowDialog()
        f.Dispose()
    End Sub
    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
    ''' <summary>
    ''' Builds one row per product that had approved, non-voided sales orders or sales outbound
    ''' movements in the date range. It then adds 序号, gross profit and margin columns and hands the
    ''' table to CLass_Dgv for display with a sum row. It is Public so another form can preset this
    ''' form's controls and then call it.
    ''' </summary>
    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim Dr As OleDbDataReader = Nothing
        ' Hjcolarr lists the columns totalled in the sum row; sumcol is passed as T_Sumcol_Text.
        Dim Hjcolarr() As String = {"订单数量", "订单金额", "出库数量", "出库金额", "毛利"}
        Const sumcol = "产品编号"
        Dim WhereStr As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' Product criteria apply only while the filter panel is shown. The same WhereStr goes
            ' into both subqueries, which is why each one joins 产品信息 only when WhereStr is not
            ' empty.
            If Find_SP_Window_FLag Then WhereStr = UC_find_windows_sp1.Get_SQLstr()

            Dim sqlstr As String ''出库
            sqlstr = "select 库存动态表.产品编号,sum(库存动态表.数量) as 销售数量,sum(库存动态表.金额) as 销售金额,sum(库存动态表.成本金额) as 销售成本 "
            sqlstr += " from  库存动态表   "
            If WhereStr <> "" Then sqlstr += " left join 产品信息 on 库存动态表.产品编号=产品信息.产品编号"
            sqlstr += " where 库存动态表.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If WhereStr <> "" Then sqlstr += " and  " & WhereStr
            ' Single quotes in the customer code are doubled so the SQL string literal stays
            ' intact; the warehouse text below is treated the same way.
            If Uc_kh1.GetBh() <> "" Then sqlstr += " and  " & "库存动态表.单位编号 ='" & Uc_kh1.GetBh().Replace("'", "''") & "'"
            sqlstr += " and 库存动态表.业务类型  in ('销售出库单')"
            If cmbck.Text <> "所有仓库" Then sqlstr += " and 库存动态表.仓库='" & cmbck.Text.Replace("'", "''") & "'"
            ' Grouping gives one outbound row per product, with quantity, amount and cost summed
            ' over its 销售出库单 movements.
            sqlstr += " group by 库存动态表.产品编号"

            Dim fromsql As String = ""  '订单
            Dim Fmmxbstr As String = ""
            ' The inner select takes detail rows, filtered by product criteria when present. The
            ' date, customer, type, void and approval conditions are checked in the outer query
            ' after joining the header table 业务单据.
            Fmmxbstr = "select mx.单据编号,mx.产品编号,mx.数量,mx.金额 from 业务单据明细 as mx"
            If WhereStr <> "" Then
                Fmmxbstr += " left join 产品信息 on mx.产品编号=产品信息.产品编号"
                Fmmxbstr += " where  " & WhereStr
                Fmmxbstr += " and  已审核=true"
            End If
            fromsql = "select 产品编号,sum(数量) as 订单数量,sum(金额) as 订单金额 from (" & Fmmxbstr & ") as mx left join 业务单据 as zb on mx.单据编号=zb.单据编号 "
            fromsql += " where zb.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If Uc_kh1.GetBh() <> "" Then fromsql += " and  " & "zb.单位编号 ='" & Uc_kh1.GetBh().Replace("'", "''") & "'"
            fromsql += " and zb.业务类型  in ('销售订单')"
            ' False and True are concatenated into the SQL as their VB string forms.
            fromsql += " and zb.作废= " & False
            fromsql += " and zb.已审核= " & True
            fromsql += " group by mx.产品编号"
            Dim lrsql As String = ""
            ' The left join plus the right join, combined with UNION, emulate a full outer join. A
            ' product with orders only comes from the first half with null outbound fields. A
            ' product with outbound only comes from the second half, which takes its code from
            ' xsck so the code is not null. A product with both appears as identical rows in each
            ' half, and UNION keeps one.
            lrsql = " select xsdd.产品编号,xsdd.订单数量,xsdd.订单金额,xsck.销售数量,xsck.销售金额,xsck.销售成本 from (" & fromsql & ") as xsdd left join (" & sqlstr & ") as xsck on xsdd.产品编号=xsck.产品编号"
            lrsql += " union " & " select xsck.产品编号,xsdd.订单数量,xsdd.订单金额,xsck.销售数量,xsck.销售金额,xsck.销售成本 from (" & fromsql & ") as xsdd right join (" & sqlstr & ") as xsck on xsdd.产品编号=xsck.产品编号"
            sqlstr = lrsql

            ' The outbound sums are negated with *-1 for display as 出库 figures, and product name,
            ' spec, category and unit come from the join with 产品信息.
            Dim bb_Sql As String = "select mx.产品编号,产品名称,规格型号,[类别],单位,订单数量,订单金额,销售数量*-1 as 出库数量, 销售金额*-1 as 出库金额, 销售成本 *-1 as 出库成本 "
            bb_Sql += " from  (" & sqlstr & ") mx left join 产品信息  on mx.产品编号=产品信息.产品编号"

            bb_Sql += " order by mx.产品编号 "

            CNmain.RunSql(bb_Sql, Dr)
            Dt = New DataTable
            Dt.Load(Dr)

            ' 序号 is placed first and numbered from 1 in the loop below.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dt.Columns.Add("毛利", GetType(Decimal))
            Dt.Columns.Add("毛利率", GetType(Decimal))
            Dim T_Class_sp As New Class_SP
            Dim rq_day As Integer = DateDiff(DateInterval.Day, DTPrq1.Value, DTPrq2.Value) + 1
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
                ' Outbound fields are null for order-only products, so values pass through
                ' OC_DbFiledVal_Ret_DecimalVal before subtracting; e.g. 出库金额 1200 and 出库成本 900
                ' give 毛利 300.
                Dt.Rows(i)("毛利") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("出库金额")) - MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("出库成本"))
                Dt.Rows(i)("毛利率") = MyProg.Mdl_公共子程序.Cmp_Mll(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("出库金额")), Dt.Rows(i)("毛利"))
            Next


            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = sumcol
            CLass_Dgv.T_Sumcol_hjcols = Hjcolarr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False

            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' The sum row is added to the table before binding, so it becomes the last grid row.
            ' Margin is not in Hjcolarr, so the next statement works out the total margin from the
            ' summed amount and profit instead of adding up the rates.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            DGV.Rows(DGV.Rows.Count - 1).Cells("毛利率").Value = MyProg.Mdl_公共子程序.Cmp_Mll(DGV.Rows(DGV.Rows.Count - 1).Cells("出库金额").Value, DGV.Rows(DGV.Rows.Count - 1).Cells("毛利").Value)
            ' Staff permissions are applied to the cost, profit and margin columns after each
            ' rebuild of the grid.
            Call Check_Qx()
        Catch ex As Exception

            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        Dim Hjcolarr() As String = {"出库成本", "毛利", "毛利率"}
        ' The array is sized from the warehouse combo's items; with an empty combo it has no
        ' elements.
        Dim Ckarr(cmbck.Items.Count - 1) As String
        For i As Integer = 0 To cmbck.Items.Count - 1
            Ckarr(i) = cmbck.Items(i).ToString
        Next
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, Hjcolarr, Ckarr)
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim DgvMnu = New frmDgvMenu(Me, DGV)
        DgvMnu.Left = Control.MousePosition.X
        DgvMnu.Top = Control.MousePosition.Y
        DgvMnu.ShowDialog()
        DgvMnu.Dispose()
        ' Permissions are reapplied after the grid settings dialog, since that dialog works on the
        ' same grid's columns.
        Check_Qx()
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub lookmx()

        Dim spbh As String
        ' The last row is the sum row, so choosing it, or having no current row, opens the detail
        ' report without a product code.
        If IsNothing(DGV.CurrentRow) OrElse DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            spbh = ""
        Else
            spbh = DGV.CurrentRow.Cells("产品编号").Value.ToString
        End If

        Dim F As New frmreport_spxsmxb
        If (F Is Nothing) OrElse F.IsDisposed Then Exit Sub
        ' The detail form is shown first, then given this form's filter, flag, customer, dates and
        ' warehouse. Its own Find_sp runs only after all of these are set.
        F.Show()
        MyProg.Mdl_公共子程序.Copy_UC_find_windows_sp(UC_find_windows_sp1, F.UC_find_windows_sp1)
        F.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag_SetAndRet
        ' A chosen product row narrows the details to that product.
        If spbh <> "" Then
            F.Find_SP_Window_FLag_SetAndRet = True
            F.UC_find_windows_sp1.Txtcpbh.Text = spbh
            ' For a chosen product, chkFind_SPbh_mhcz is cleared on the detail form's filter while
            ' its product code box is filled.
            F.UC_find_windows_sp1.chkFind_SPbh_mhcz.Checked = False
        End If
        F.Uc_kh1.cmbkh.Text = Me.Uc_kh1.cmbkh.Text

        F.DTPrq1.Value = DTPrq1.Value
        F.DTPrq2.Value = DTPrq2.Value
        F.cmbck.Text = cmbck.Text
        F.Find_sp()

    End Sub
    Private Sub btnlookckmx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookckmx.Click
        Call lookmx()
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call lookmx()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub btntool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntool.Click
        Me.ContextMenuStrip_hide.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub

    Private Sub 隐藏出库数量0的产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 隐藏出库数量0的产品ToolStripMenuItem.Click

        ' The loop starts at Count-2 to skip the sum row and runs backwards so RemoveAt does not
        ' shift rows not yet visited; 序号 is renumbered afterwards.
        For i As Integer = DGV.Rows.Count - 2 To 0 Step -1
            If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("出库数量").Value) = 0 Then
                DGV.Rows.RemoveAt(i)
            End If
        Next
        CLass_Dgv.OC_Dgv_XH_rewrite()

    End Sub

    Private Sub 隐藏订单数量0的产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 隐藏订单数量0的产品ToolStripMenuItem.Click

        For i As Integer = DGV.Rows.Count - 2 To 0 Step -1
            If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("订单数量").Value) = 0 Then
                DGV.Rows.RemoveAt(i)
            End If
        Next
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub 仅显示有出库无订单的产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 仅显示有出库无订单的产品ToolStripMenuItem.Click

        For i As Integer = DGV.Rows.Count - 2 To 0 Step -1
            ' The empty Then branch keeps rows with nonzero outbound quantity and zero order
            ' quantity; every other data row is removed.
            If Not (MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("出库数量").Value) = 0) And MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("订单数量").Value) = 0 Then
            Else
                DGV.Rows.RemoveAt(i)
            End If
        Next
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub 仅显示有订单无出库的产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 仅显示有订单无出库的产品ToolStripMenuItem.Click

        For i As Integer = DGV.Rows.Count - 2 To 0 Step -1
            ' This is the mirror case: it keeps rows with orders but no outbound quantity.
            If Not (MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("订单数量").Value) = 0) And MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("出库数量").Value) = 0 Then
            Else
                DGV.Rows.RemoveAt(i)
            End If
        Next
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub btnlookddmx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookddmx.Click
        ' The sales order search form receives the same dates, customer, filter visibility and
        ' product criteria, and is switched to detail display mode.
        Dim F As New frmyw_xsdd_find
        F.Show()
        F.DTPrq1.Value = DTPrq1.Value
        F.DTPrq2.Value = DTPrq2.Value
        F.Uc_kh1.cmbkh.Text = Uc_kh1.cmbkh.Text
        F.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag_SetAndRet
        MyProg.Mdl_公共子程序.Copy_UC_find_windows_sp(UC_find_windows_sp1, F.UC_find_windows_sp1)
        F.Optdispmode_mx.Checked = True
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Right-clicks on the grid are passed to the shared handler along with the screen
            ' mouse position.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
        End If
    End Sub
End Class
