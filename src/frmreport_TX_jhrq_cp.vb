' Shows ordered product lines whose required arrival date falls between today and a configurable
' number of days ahead and that still have quantity left to fulfil. Load restores the
' startup-reminder checkbox and the day count from module-level variables, and FormClosed writes
' them back and saves them with write_gsxx_simp_para. Find_sp builds and runs the query, fills in
' party names and completed quantities row by row, drops finished lines, numbers the rows and
' passes the table to CLass_Dgv for display. Check_Qx then removes rows whose business type the
' user may not view. The buttons print the grid, change grid settings, open the selected document
' or change its status and query again.
Option Explicit On
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ

Public Class frmreport_TX_jhrq_cp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only Find_sp sets the table, grid and summary settings on this helper, so header-click
    ''' sorting and row renumbering work on whatever the last query loaded.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable


    Private Sub frmreport_dsh_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The checkbox is stored as 1 or 0 text; Load treats 1 as checked and any other value as
        ' unchecked.
        LOC_Int_TX_jhrq_cp_software_start = IIf(chkTX_jhrq_cp_software_start.Checked, 1, 0)
        LOC_Int_TX_jhrq_cp_day = Convert.ToInt32(nudTX_jhrq_cp_day.Value)

        write_gsxx_simp_para("软件启动_提醒_交货日期_产品_软件启动", LOC_Int_TX_jhrq_cp_software_start.ToString)
        write_gsxx_simp_para("软件启动_提醒_交货日期_产品_提早天数", LOC_Int_TX_jhrq_cp_day.ToString)

    End Sub

    Private Sub frmreport_dsh_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        chkTX_jhrq_cp_software_start.Checked = IIf(LOC_Int_TX_jhrq_cp_software_start = 1, True, False)
        ' A NumericUpDown throws if the saved day count is outside its Minimum–Maximum range.
        nudTX_jhrq_cp_day.Value = LOC_Int_TX_jhrq_cp_day
        cmbywlx.Items.Clear()
        cmbywlx.Items.Add("所有业务")
        cmbywlx.Items.Add("销售订单")
        cmbywlx.Items.Add("采购订单")
        ' The default entry and an empty combo text both make Find_sp include sales and purchase
        ' orders.
        cmbywlx.Text = "所有业务"
    End Sub

    Private Sub me_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

    End Sub


    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim f_prn As frmprndgv = New frmprndgv(DGV, Get_Tab_Dgv_Name(), "产品到货日期提醒", "")
        If f_prn Is Nothing OrElse f_prn.IsDisposed Then Return
        f_prn.ShowDialog()
        f_prn.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    Public Sub Find_sp()
        Dim Sumcol_Text = "业务类型"
        Dim Sumcol_hjcols() = {"合计数量", "合计金额"}
        Dim SQL_0_select As String, SQL_1_His_llb As String = ""
        Dim Get_Dt As OleDb.OleDbDataReader = Nothing
        Dim SQL_5_Left_Join_5 As String
        Dim dtm_Bgn As String
        Dim dtm_End As String
        Me.Cursor = Cursors.WaitCursor
        Try
            Dt = New DataTable
            SQL_0_select = ""
            SQL_5_Left_Join_5 = ""
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            Dim Mdl_Kh As New Class_Kh
            Dim Mdl_GYS As New Class_GYS

            ' With a day count of 3, the window runs from today to today+3, both ends inclusive.
            ' Both dates are compared as strings in OC_format_Date, so that format must sort in
            ' date order.
            dtm_Bgn = Today().ToString(OC_format_Date)
            dtm_End = Today.AddDays(nudTX_jhrq_cp_day.Value).ToString(OC_format_Date)
            ' 单位名称 starts as a copy of 单位编号 only so the column exists; the row loop overwrites it.
            SQL_0_select = "select mx.*,zb.单位类型,zb.单位编号,zb.单位编号 as 单位名称 from 业务单据明细 as mx left join 业务单据 as zb on mx.单据编号=zb.单据编号"
            If cmbywlx.Text = "所有业务" Or cmbywlx.Text = "" Then
                SQL_0_select &= " where mx.业务类型 in ('采购订单','销售订单')"
            Else
                ' Doubling single quotes keeps the chosen type a single SQL literal.
                SQL_0_select &= " where mx.业务类型 = '" & Replace(cmbywlx.Text, "'", "''") & "'"
            End If
            ' Only audited, non-voided documents whose status is not 已完成 are listed.
            SQL_0_select &= " and zb.作废=false and zb.已审核=true"
            SQL_0_select &= " and zb.单据状态<> '已完成'"
            SQL_0_select &= " and mx.要求到货日期 >= '" & dtm_Bgn & "' and mx.要求到货日期<= '" & dtm_End & "'"
            SQL_1_His_llb = ""
            ' 完成数量 and 剩余数 are aliased from 已出库数量 only to create the columns; the loop below sets
            ' their real values.
            SQL_1_His_llb = "select mx.业务类型,mx.单位类型,mx.单据编号,mx.单位编号,mx.单位名称,mx.产品编号,cp.产品名称,cp.规格型号,mx.数量 as 订单数,mx.要求到货日期,mx.已出库数量,mx.已入库数量,mx.已出库数量 as 完成数量,mx.已出库数量 as 剩余数"
            SQL_1_His_llb &= " from (" & SQL_0_select & ") as mx left join 产品信息 as cp on mx.产品编号 = cp.产品编号"
            SQL_1_His_llb &= "  order by mx.要求到货日期 asc,mx.单据编号"

            If Not IsNothing(Get_Dt) Then Get_Dt.Close()
            CNmain.RunSql(SQL_1_His_llb, Get_Dt)
            Dt.Load(Get_Dt)

            Dt.Columns.Add("序号", GetType(Integer))
            ' The new 序号 column is moved to the first position so the row number shows at the
            ' left.
            Dt.Columns("序号").SetOrdinal(0)

            ' Both permission checks run once before the loop instead of once per row.
            Dim is_Can_ck_kh As Boolean = OC_Check_Ygqx("查看客户")
            Dim is_Can_ck_gys As Boolean = OC_Check_Ygqx("查看供应商")
            Dim 单位类型 As String

            For i = 0 To Dt.Rows.Count - 1
                ' The name is cleared first, so a party the user may not view, or an unknown party
                ' type, shows a blank name.
                Dt.Rows(i).Item("单位名称") = ""
                单位类型 = Dt.Rows(i).Item("单位类型").ToString
                If 单位类型 = "客户" Then
                    If is_Can_ck_kh Then Dt.Rows(i).Item("单位名称") = Mdl_Kh.Get_kh_Mc(Dt.Rows(i).Item("单位编号").ToString)
                    ' Customer lines count shipped quantity as done and supplier lines count
                    ' received quantity. Other party types keep the 已出库数量 copy from the query.
                    Dt.Rows(i).Item("完成数量") = Dt.Rows(i).Item("已出库数量")
                ElseIf 单位类型 = "供应商" Then
                    If is_Can_ck_gys Then Dt.Rows(i).Item("单位名称") = Mdl_GYS.Get_Gys_Mc(Dt.Rows(i).Item("单位编号").ToString)
                    Dt.Rows(i).Item("完成数量") = Dt.Rows(i).Item("已入库数量")
                End If
                ' With 订单数 10 and 完成数量 4 the result is 6. With 完成数量 12 it would be -2, which is
                ' clamped to 0.
                Dt.Rows(i).Item("剩余数") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("订单数")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("完成数量"))
                If OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("剩余数")) < 0 Then Dt.Rows(i).Item("剩余数") = 0
            Next

            Dim Total_Rows As Integer = Dt.Rows.Count

            If Total_Rows > 0 Then
                ' Iterating backwards keeps unvisited indexes valid when RemoveAt shifts rows.
                ' Because of the clamp, this removes exactly the lines with nothing left.
                For i = Total_Rows - 1 To 0 Step -1
                    If OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("剩余数")) <= 0 Then
                        If Dt.Rows.Count = 1 Then
                            Dt.Rows.Clear()
                        Else
                            Dt.Rows.RemoveAt(i)
                        End If
                    End If
                Next
            End If

            ' Numbering happens after removal so the sequence has no gaps.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt

            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            CLass_Dgv.OC_Dt_To_Dgv()
            ' The helper columns are hidden only after binding, because OC_Dt_To_Dgv creates the
            ' grid columns.
            DGV.Columns("单位类型").Visible = False
            DGV.Columns("单位编号").Visible = True
            DGV.Columns("已出库数量").Visible = False
            DGV.Columns("已入库数量").Visible = False

            Check_Qx()
        Catch ex As Exception
            MsgBox("统计出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed here so it is released even when loading fails.
            If Not IsNothing(Get_Dt) Then Get_Dt.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(DGV, New String() {}, New String() {})
        ' Rows are removed bottom-up, starting at the second-to-last row, so the last grid row is
        ' never checked. The permission key joins type and suffix, for example 销售订单_查看单据.
        For i = DGV.Rows.Count - 2 To 0 Step -1
            Dim ywlx = Convert.ToString(DGV.Rows(i).Cells("业务类型").Value)
            If Not OC_Check_Ygqx(ywlx & "_查看单据") Then
                DGV.Rows.RemoveAt(i)
            Else
            End If
        Next
        ' Row numbers are rewritten because removals leave gaps in the sequence.
        CLass_Dgv.OC_Dgv_XH_rewrite()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmDgvM As frmDgvMenu
        frmDgvM = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name())

        frmDgvM.Left = MousePosition.X
        frmDgvM.Top = MousePosition.Y
        frmDgvM.ShowDialog()
        frmDgvM.Dispose()
        ' The permission filter runs again after the settings dialog, which works on the same
        ' grid.
        Check_Qx()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        ' The key joins the form's Name and the grid's Name; printing and the settings dialog both
        ' use it.
        Return Me.Name & "." & DGV.Name
    End Function

    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlookdj.Click
        Try
            If DGV.CurrentRow Is Nothing Then
                MessageBox.Show("请先选择表格中的单据！")
                Exit Sub
            End If
            Dim ywlx As String = ""

            ' Both the business type and the document number must be non-empty before the document
            ' is opened.
            ywlx = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value.ToString)
            If ywlx = "" Then Exit Sub

            Dim djbh As String = ""

            djbh = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value.ToString)
            If djbh = "" Then Exit Sub
            Ywdj_Look_DJ(djbh, ywlx)

        Catch ex As Exception
            MessageBox.Show("查看单据失败!" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub btnchgdjzt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchgdjzt.Click
        Try
            If DGV.CurrentRow Is Nothing Then
                MessageBox.Show("请先选择表格中的单据！")
                Exit Sub
            End If
            Dim ywlx As String = ""

            ywlx = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value.ToString)
            If ywlx = "" Then Exit Sub

            Dim djbh As String = ""

            djbh = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value.ToString)
            If djbh = "" Then Exit Sub
            Dim djbhs(0) As String
            djbhs(0) = djbh
            ' The query runs again only when Chg_DjZT_Window reports success, so a line whose
            ' document becomes 已完成 drops out of the list.
            If Chg_DjZT_Window(djbhs, ywlx) Then Find_sp()
        Catch ex As Exception
            MessageBox.Show("查看单据失败!" & vbNewLine & ex.Message)
        End Try

    End Sub
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' Double-clicking a row does the same as the view-document button.
        btnlookdj_Click(Me, Nothing)
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only right-button releases are handed to proc_dgv_mouse_right, with the screen mouse
        ' position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If

    End Sub

End Class
