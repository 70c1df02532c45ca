' Windows Forms handlers for a sales order form: a stock sufficiency check, tax rate fill-in by
' invoice type, bulk rate and quantity edits, and conversion into a purchase order. disp_kc_qk
' reads each product row of DGV and runs one database query per product for what other open sales
' orders still need. It builds an in-memory table and shows it in a maximized report form. The
' bulk edit and tax rate paths write a cell and then call Re_Cmp_RowVal with that row index and
' column name, so the row's dependent values are recomputed.
Imports lanrinia.MyProg

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

    '描述:业务单据明细单

    Private Sub disp_kc_qk()

        Dim sou_djbh_str As String
        Dim Dt1 As DataTable
        Dim Yc_frm As frmFrom_Report
        Dim Sql As String = ""
        Dim Dr2 As OleDb.OleDbDataReader = Nothing

        sou_djbh_str = TxtDjbh.Text
        Dt1 = New DataTable
        Dt1.Columns.Add("序号", GetType(System.Int32))
        Dt1.Columns.Add("产品编号", GetType(System.String))
        Dt1.Columns.Add("产品名称", GetType(System.String))
        Dt1.Columns.Add("规格型号", GetType(System.String))
        Dt1.Columns.Add("单位", GetType(System.String))
        Dt1.Columns.Add("当前库存数", GetType(System.Decimal))
        Dt1.Columns.Add("其它订单需出库数", GetType(System.Decimal))
        Dt1.Columns.Add("当前订单需出库数", GetType(System.Decimal))
        Dt1.Columns.Add("剩余数", GetType(System.Decimal))
        Dt1.Columns.Add("欠缺数", GetType(System.Decimal))

        Try
            For Each Row As DataGridViewRow In DGV.Rows
                Dim cpbh As String
                Dim cpmc As String
                Dim ggxh As String
                Dim dw As String
                Dim dqkcs As Decimal
                Dim sl As Decimal
                Dim qtdd_ych As Decimal
                Dim sheng_yu_shu As Decimal
                Dim qianque_shu As Decimal
                Dim Get_rows As Boolean
                Dim Dr As DataRow

                Dim Sql_str() As String

                ' A blank product code marks an unused grid line, so it produces no report row. 序号
                ' therefore stays consecutive, because it comes from Dt1.Rows.Count rather than
                ' the grid index.
                cpbh = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value) '避免数据库中为空纪录，返回一个 空 字符串
                Get_rows = (cpbh = "")
                If Get_rows Then '过滤掉空行，即没有录入产品数据的空行。
                    Continue For
                End If
                cpmc = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品名称").Value) '避免数据库中为空纪录，返回一个 空字符串

                ggxh = OC_DbFiledVal_Ret_StrVal(Row.Cells("规格型号").Value) '避免数据库中为空纪录，返回一个 空字符串
                dw = OC_DbFiledVal_Ret_StrVal(Row.Cells("单位").Value)
                dqkcs = OC_DbFiledVal_Ret_DecimalVal(Row.Cells("总库存数").FormattedValue)  '避免数据库中为空纪录，返回一个 空 decimal为 0
                qtdd_ych = 0
                ' The current order's demand is only what is not yet shipped: ordered 10 with 3
                ' already sold out gives 7.
                sl = OC_DbFiledVal_Ret_DecimalVal(Row.Cells("数量").FormattedValue) - OC_DbFiledVal_Ret_DecimalVal(Row.Cells("已销售出库数").FormattedValue)  '避免数据库中为空纪录，返回一个 空 decimal为 0

                Sql = "select 单据编号 from 业务单据 where 业务类型='销售订单' and 已审核=true and 作废=false and 单据状态<> '已完成'"
                ' The subquery limits the sum to approved, non-voided, unfinished sales orders,
                ' and the outer filter excludes this document, so its own quantity is not counted
                ' twice. Single quotes are doubled so document and product codes can be embedded
                ' in the SQL literals.
                Sql_str = New String() {"select   sum(数量 - 已出库数量) as 待出库数 from 业务单据明细 where 单据编号 in (", Sql, ") and 单据编号 <> '", Replace(sou_djbh_str, "'", "''"), "' and 产品编号='", Replace(cpbh, "'", "''"), "'"}
                Sql = String.Concat(Sql_str)

                '查询其它销售订单单未出库或者没出库完的订单,还没出库的数量......
                If Not IsNothing(Dr2) Then Dr2.Close()
                CNmain.RunSql(Sql, Dr2)
                ' With no matching lines the aggregate may be empty or null; qtdd_ych then stays 0
                ' or is converted to 0.
                If Dr2.HasRows Then
                    Dr2.Read()
                    qtdd_ych = OC_DbFiledVal_Ret_DecimalVal(Dr2.Item("待出库数"))
                End If

                Dr = Nothing : Dr = Dt1.NewRow()
                Dr.Item("序号") = Dt1.Rows.Count + 1
                Dr.Item("产品编号") = cpbh
                Dr.Item("产品名称") = cpmc
                Dr.Item("规格型号") = ggxh
                Dr.Item("单位") = dw
                Dr.Item("当前库存数") = dqkcs
                Dr.Item("其它订单需出库数") = qtdd_ych
                Dr.Item("当前订单需出库数") = sl
                ' Available stock minus both demands. For example, stock 10, other orders 4 and
                ' this order 8 give -2, which is then recorded as a shortage of 2; any
                ' non-negative remainder means no shortage.
                sheng_yu_shu = dqkcs - qtdd_ych - sl
                Dr.Item("剩余数") = sheng_yu_shu
                qianque_shu = 0
                If sheng_yu_shu >= 0 Then
                    qianque_shu = 0
                Else
                    qianque_shu = sheng_yu_shu * -1
                End If
                Dr.Item("欠缺数") = qianque_shu
                Dt1.Rows.Add(Dr)
            Next
        Finally
            If Not IsNothing(Dr2) Then Dr2.Close()
        End Try

        Yc_frm = New frmFrom_Report
        Yc_frm.Text = "检查:当前订单产品出库数、库存数"
        Yc_frm.LBmain.Text = Yc_frm.Text
        Yc_frm.LB1.Text = "产品当前库存 减去 其它待出库的销售订单的数量 作为 当前可用存货数 ,然后比较当前订单的需出库数, 计算出是否足够出库"
        Yc_frm.lb2.Visible = False

        Yc_frm.WindowState = FormWindowState.Maximized
        Yc_frm.Show()

        ' The report form is shown first and then filled by copying Dt1 into its grid, with a
        ' sequence column added and no totals columns.
        With New Class_SQLRD_DT_DGV
            .T_Dt = Dt1
            .T_Dgv = Yc_frm.DGV
            .T_Sumcol_Text = "" '总计列标题
            ReDim .T_Sumcol_hjcols(-1) '需要 资计的列
            .T_Add_NO = True '需要添加一个"序号"列
            .T_RowHeadersVisible = True '显示最左边的箭头所指的列
            .T_table_Name = ""
            .OC_Dt_To_Dgv()

        End With
    End Sub
    Private Sub btncheck_kcsl_Click(sender As Object, e As EventArgs) Handles btncheck_kcsl.Click
        disp_kc_qk()
    End Sub


    Private Sub chkkp_flag_CheckedChanged(sender As Object, e As EventArgs) Handles chkkp_flag.CheckedChanged
        autofill_suili()
    End Sub

    Private Sub cmbfplx_TextChanged(sender As Object, e As EventArgs) Handles cmbfplx.TextChanged
        autofill_suili()
    End Sub

    Public Sub autofill_suili(Optional ByVal rowindex As Integer = -1)
        Dim dtv As DataTable
        Dim suili As Decimal
        Dim RowIndex_tem As Integer

        ' The tax rate is applied only while the form is visible, invoicing is ticked and a known
        ' invoice type resolves to a non-zero rate; otherwise existing rates are left untouched.
        If stop_fplx_autofill Then Exit Sub

        If Not Me.Visible Then Exit Sub
        If Not chkkp_flag.Checked Then Exit Sub
        If cmbfplx.Text = "" Then Exit Sub
        suili = lanrinia.MyProg.Mdl_公共子程序.Get_FPLX_suili(cmbfplx.Text)
        If suili = 0 Then Exit Sub



        dtv = CType(DGV.DataSource, DataTable)


        ' A rowindex of -1 means every grid row gets the rate; any other value updates just that
        ' row. The counter matches the For Each order, so each Re_Cmp_RowVal call gets the right
        ' index.
        If rowindex = -1 Then
            RowIndex_tem = 0
            For Each dgvRow As DataGridViewRow In DGV.Rows
                dgvRow.Cells("税率").Value = suili
                Re_Cmp_RowVal(RowIndex_tem, "税率")
                RowIndex_tem += 1
            Next
        Else
            DGV.Rows(rowindex).Cells("税率").Value = suili
            Re_Cmp_RowVal(rowindex, "税率")

        End If


    End Sub

    Private Sub btnxsdd_to_cgdd_Click(sender As Object, e As EventArgs) Handles btnxsdd_to_cgdd.Click
        Dim Frm As frmyw_cgdd
        Dim Min_ob As Class_MyInData
        Dim Row_index As Integer
        '1。打开/获取采购订单
        '2。从 销售订单,读入 明细 到 采购订单明细

        Frm = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购订单()
        If IsNothing(Frm) Then Exit Sub

        Min_ob = New Class_MyInData '定义一个行数据接收容器
        ' Collects the lines of this sales order that can become purchase order lines; the form
        ' opened above is closed again if nothing comes back or the collection is empty.
        Min_ob = Sp.from_ywdj_get_in_zzqd("采购订单", "销售订单", Sou_djbh)
        If IsNothing(Min_ob) Then
            Frm.Close() : Exit Sub
        End If

        Row_index = 0
        ' New lines are inserted at the purchase order's current row, or at row 0 when it has
        ' none.
        If Not IsNothing(Frm.DGV.CurrentRow) Then Row_index = Frm.DGV.CurrentRow.Index
        If Min_ob.IN_Rec_num <= 0 Then Frm.Close() : Exit Sub '当前明细中没有可以转换成 采购订单 的行
        Frm.导入增加行(Row_index, Min_ob, True)

    End Sub


    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub

    Private Sub 统一税率ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 统一税率ToolStripMenuItem.Click
        Dim RowsIndex As Integer
        Dim sl As Decimal = 0
        Dim slstr As String

        ' The input must pass IsNumeric before conversion; otherwise the grid is not changed.
        slstr = InputBox("请输入税率,表格中所有产品统一税率", "统一税率", "0.0000")
        If Not IsNumeric(slstr) Then
            MessageBox.Show("税率要求录入数值!") : Exit Sub
        End If
        sl = OC_DbFiledVal_Ret_DecimalVal(slstr)
        RowsIndex = 0
        For Each Dgv_row As DataGridViewRow In DGV.Rows
            Dgv_row.Cells("税率").Value = sl
            Re_Cmp_RowVal(RowsIndex, "税率")
            RowsIndex += 1
        Next
    End Sub

    Private Sub 统一数量ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles 统一数量ToolStripMenuItem3.Click
        Dim RowsIndex As Integer
        Dim sl As Decimal = 0
        Dim slstr As String
        slstr = InputBox("请输入数量,表格中所有产品统一数量", "统一数量", "0.0000")
        If Not IsNumeric(slstr) Then
            MessageBox.Show("数量要求录入数值!") : Exit Sub
        End If
        sl = OC_DbFiledVal_Ret_DecimalVal(slstr)
        RowsIndex = 0
        For Each Dgv_row As DataGridViewRow In DGV.Rows
            Dgv_row.Cells("数量").Value = sl
            Re_Cmp_RowVal(RowsIndex, "数量")
            RowsIndex += 1
        Next
        ' After every row's quantity has been recomputed, the totals are recalculated once.
        Re_Cmp_HjVal()
    End Sub

End Class
