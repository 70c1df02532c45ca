Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
''' <summary>
''' 业务进度表: how far each approved order of a date range has come: the ordered quantity against
''' what has gone out (销售订单) or come in (采购订单, 生产任务单), what is left and the percentage done.
''' </summary>
Public Class frmreport_ywjdb
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Dt As New DataTable

    Public Sub New()
        InitializeComponent()
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("报表_业务进度表", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        cmbywlx.Items.Clear()
        cmbywlx.Items.AddRange(New String() {"销售订单", "采购订单", "生产任务单"})
        cmbywlx.Text = "销售订单"
        ' By default only unfinished orders are listed.
        chkwwc.Checked = True
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "业务进度表(" & cmbywlx.Text & ")", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub

    ''' <summary>
    ''' Sums each order's lines into one row, derives the remainder and percentage done, drops
    ''' finished orders when chkwwc is checked, fills in the party names, numbers the rows and shows
    ''' them with a sum row.
    ''' </summary>
    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim cn As OleDbConnection = Nothing
        Dim Dr As OleDbDataReader = Nothing
        Dim Ywlx As String = cmbywlx.Text
        ' Sales orders are done by what went out, the others by what came in.
        Dim Wccol As String = IIf(Ywlx = "销售订单", "已出库数量", "已入库数量")
        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand("", cn)
            ' 单位名称 starts as a copy of 单位编号 and is replaced by the name in the loop below for 客户
            ' and 供应商; any other party type keeps the code.
            Dim sql As String = "select zb.日期,zb.单据编号,zb.单位类型,zb.单位编号,zb.单位编号 as 单位名称,zb.交货日期,zb.单据状态,sum(mx.数量) as 订单数量,sum(mx." & Wccol & ") as 完成数量,sum(mx.金额) as 订单金额"
            sql &= " from 业务单据 as zb inner join 业务单据明细 as mx on zb.单据编号=mx.单据编号"
            ' Ywlx is passed twice because the header and the detail each have their own ? for the
            ' type. Only approved orders that are not voided are counted.
            sql &= " where zb.业务类型=? and mx.业务类型=? and zb.日期 between ? and ? and zb.作废=false and zb.已审核=true"
            cmd.Parameters.AddWithValue("@ywlx", Ywlx)
            cmd.Parameters.AddWithValue("@ywlx2", Ywlx)
            cmd.Parameters.AddWithValue("@rq1", DTPrq1.Value)
            cmd.Parameters.AddWithValue("@rq2", DTPrq2.Value)
            ' Grouping by the header columns gives one row per order, with its lines summed.
            cmd.CommandText = sql & " group by zb.日期,zb.单据编号,zb.单位类型,zb.单位编号,zb.交货日期,zb.单据状态 order by zb.日期,zb.单据编号"
            Dr = cmd.ExecuteReader()
            Dt = New DataTable
            Dt.Load(Dr)
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Dt.Columns.Add("未完成数量", GetType(Decimal)).SetOrdinal(Dt.Columns("完成数量").Ordinal + 1)
            ' The derived columns are placed right after 完成数量, so the order reads: ordered, done,
            ' left, percent.
            Dt.Columns.Add("完成进度%", GetType(Decimal)).SetOrdinal(Dt.Columns("未完成数量").Ordinal + 1)
            Dim Mdl_Kh As New Class_Kh
            Dim Mdl_GYS As New Class_GYS
            ' The loop runs backwards so that RemoveAt does not shift rows that are still to be
            ' visited.
            For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = Dt.Rows(i)
                Dim Dd As Decimal = OC_DbFiledVal_Ret_DecimalVal(r("订单数量"))
                Dim Wc As Decimal = OC_DbFiledVal_Ret_DecimalVal(r("完成数量"))
                ' More delivered than ordered counts as done, never as a negative remainder.
                r("未完成数量") = Math.Max(Dd - Wc, 0)
                ' Ordered 200 and done 150 give 50 left and 75%; done 250 gives 0 left and 100%.
                ' An order with 0 quantity counts as 100%, which also avoids dividing by zero.
                r("完成进度%") = If(Dd = 0, 100D, Math.Round(Math.Min(Wc, Dd) / Dd * 100, 2))
                ' Finished orders are removed before their names are looked up, so no lookups are
                ' spent on them.
                If chkwwc.Checked AndAlso r("未完成数量") = 0 Then
                    Dt.Rows.RemoveAt(i)
                    Continue For
                End If
                If r("单位类型").ToString = "客户" Then
                    r("单位名称") = Mdl_Kh.Get_kh_Mc(r("单位编号").ToString)
                ElseIf r("单位类型").ToString = "供应商" Then
                    r("单位名称") = Mdl_GYS.Get_Gys_Mc(r("单位编号").ToString)
                End If
            Next
            ' Numbering runs after the removals so 序号 has no gaps.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("序号") = i + 1
            Next

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "单据编号"
            ' The sum row labels 单据编号 and totals the three quantities and the order value; the
            ' percentage is not summed.
            CLass_Dgv.T_Sumcol_hjcols = New String() {"订单数量", "完成数量", "未完成数量", "订单金额"}
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' 单位类型 is only needed to choose the name lookup, so it is hidden once the grid exists.
            DGV.Columns("单位类型").Visible = False
            ' The value column is passed to Set_DGV_YgQx after the grid is filled, when the column
            ' exists.
            Call Set_DGV_YgQx(DGV, New String() {"订单金额"}, New String() {})
        Catch ex As Exception
            Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Look_dj()
        ' No selection and the last grid row are both refused.
        If IsNothing(DGV.CurrentRow) OrElse DGV.CurrentRow.Index = DGV.Rows.Count - 1 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Dim bh As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("单据编号").Value)
        ' The document type is taken from cmbywlx because the rows have no 业务类型 column.
        If bh <> "" Then Mdl_金额_收款单_付款单.Ywdj_Look_DJ(bh, cmbywlx.Text, False, "", False)
    End Sub
    Private Sub Btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookdj.Click
        Call Look_dj()
    End Sub
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        ' A double-click on any cell does the same as the button.
        Call Look_dj()
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Me.Name & "." & DGV.Name, Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' A right-click passes the selected order type so the grid menu knows which documents the
        ' rows are.
        If e.Button = MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, cmbywlx.Text)
    End Sub
End Class
