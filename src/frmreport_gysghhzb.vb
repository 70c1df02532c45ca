''' <summary>
''' Builds a per-supplier purchase summary for a chosen date range and shows it in DGV. Find_sp
''' first writes a sign into tempval on the purchase receipt documents in the range: -1 for returns
''' and 1 otherwise. It then sums quantity and amount times that sign per supplier, so returns
''' subtract. The resulting table is numbered and handed to the shared CLass_Dgv helper, which adds
''' a total row and binds it to the grid. Column permissions are reapplied after every fill and
''' after the grid settings dialog, and a row can be opened in the detail report with the same dates
''' and supplier.
''' </summary>
Public Class frmreport_gysghhzb
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private Dt As New DataTable
    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' If the permission check fails, Close is called and construction stops early, so a caller
        ' should test IsDisposed before showing the form.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报表_供应商供货汇总表\明细表", True, "") Then
            Me.Close()
            Exit Sub
        End If
        ' 在此处添加任何初始化代码。
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
        Uc_Gys1.Fill_Val()
        '加载各窗体所用的数据
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim nFrm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "供应商供货汇总表", "")
        ' Covers a print form that closed itself while it was being constructed.
        If nFrm Is Nothing OrElse nFrm.IsDisposed Then Exit Sub
        nFrm.ShowDialog()
        nFrm.Dispose()
    End Sub

    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        '统计
        Find_sp()
    End Sub

    Public Sub Find_sp()
        DGV.DataSource = Nothing
        Dim OleRd As OleDb.OleDbDataReader = Nothing
        Dim T_sumhj As String = "供应商"
        Dim T_sumcol_hjcols As String() = {"采购数量", "采购金额"}
        Dim sql As String
        Dim Days As Integer
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Try
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' These updates are filtered only by date, type and return flag, not by void, audit or
            ' supplier, so every receipt that the later select can read already has a sign.
            sql = "update 业务单据 set tempval=-1 "
            sql = sql & " where  日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            sql = sql & " and  业务类型 ='采购入库单'"
            sql = sql & " and  退货 = true "
            CNmain.RunSql(sql)

            sql = "update 业务单据 set tempval=1 "
            sql = sql & " where  日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            sql = sql & " and  业务类型 ='采购入库单'"
            sql = sql & " and  退货 = false "
            CNmain.RunSql(sql)

            ' Example: a receipt of 10 units worth 100 and a return of 3 units worth 30 give 采购数量
            ' 7 and 采购金额 70.
            sql = "select kh.供应商,sum(dj.合计数量*tempval) as 采购数量,sum(dj.合计金额*tempval) as 采购金额 "
            ' Because of the left join, documents whose supplier code has no match still count and
            ' fall into a group with an empty supplier name.
            sql = sql & " from  业务单据 as dj  left join 供应商信息 as kh  on dj.单位编号=kh.供应商编号"
            sql = sql & " where dj.日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            sql = sql & " and dj.业务类型 ='采购入库单'"
            sql = sql & " and dj.作废= false"
            sql = sql & " and dj.已审核= true"
            ' The supplier filter applies only when one is chosen, and single quotes in the code
            ' are doubled.
            If Uc_Gys1.GetBh() <> "" Then sql = sql & " and dj.单位编号 ='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            sql = sql & " group by kh.供应商"

            CNmain.RunSql(sql, OleRd)
            Dt = New DataTable
            Dt.Load(OleRd)
            ' The number column is inserted at position 0 and filled 1..n in reader order.
            Dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            Days = DateDiff(DateInterval.Day, DTPrq1.Value, DTPrq2.Value) + 1
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I).Item("序号") = I + 1
            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = T_sumhj
            CLass_Dgv.T_Sumcol_hjcols = T_sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Appends the total row, labelled in the 供应商 column and summing the two quantity and
            ' amount columns.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Check_Qx()
        Catch ex As Exception
            ' Closes the progress prompt before the message box so it does not stay over it;
            ' Finally closes it again harmlessly.
            Mdl_prompt.Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed whether the query succeeded or failed.
            If Not IsNothing(OleRd) Then OleRd.Close()
            Me.Cursor = Windows.Forms.Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        Dim cols As String() = {"采购金额"}
        Dim EmptyTextCols As String() = {}
        ' Passes the amount column to the shared employee-permission routine for this grid.
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, cols, EmptyTextCols)
    End Sub

    '对话框操作按钮栏
    '关闭
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub lookmx()
        ' If there is no current row, or the last grid row is current, the name is empty and the
        ' detail form opens without a supplier.
        Dim GysName As String = If(IsNothing(DGV.CurrentRow) OrElse DGV.CurrentRow.Index = DGV.Rows.Count - 1, "", DGV.CurrentRow.Cells("供应商").Value.ToString)
        Dim nFrm As New frmreport_gysghmxb()
        If nFrm Is Nothing OrElse nFrm.IsDisposed Then Exit Sub
        ' Show raises the detail form's Load event first, so the supplier and dates set next are
        ' not overwritten by anything Load does.
        nFrm.Show()
        nFrm.Uc_Gys1.SetMc(GysName)
        nFrm.DTPrq1.Value = DTPrq1.Value
        nFrm.DTPrq2.Value = DTPrq2.Value
        nFrm.Find_sp()
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookmx.Click
        lookmx()
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        lookmx()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim nfrm As frmDgvMenu = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        nfrm.Left = MousePosition.X
        nfrm.Top = MousePosition.Y
        nfrm.ShowDialog()
        nfrm.Dispose()
        ' The settings dialog can change the grid's columns, so permissions are applied again.
        Call Check_Qx()
    End Sub

    Private Function Get_Tab_Dgv_Name() As String
        ' This is the same grid key used for printing and for CLass_Dgv.T_table_Name.
        Return Me.Name & "." & DGV.Name
    End Function

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

End Class
