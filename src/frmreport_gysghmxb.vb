' Shows approved, non-voided purchase receipt documents in a date range, optionally for one
' supplier, as a printable grid. The constructor closes the form when the employee lacks the
' report permission, and Load fills in the default date range and the supplier selector. Find_sp
' queries the documents into Dt, makes return documents negative and numbers the rows, then passes
' Dt and DGV to CLass_Dgv to add the summary rows and bind. Check_Qx re-applies the amount-column
' permission after every query and after the grid settings dialog.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Public Class frmreport_gysghmxb
    ''' <summary>
    ''' Grid helper kept for the form's lifetime, so header-click sorting works on the last loaded
    ''' result.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced with a new table on each query.
    ''' </summary>
    Dim Dt As New DataTable
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Mdl_相关函数_员工.OC_Check_Ygqx("报表_供应商供货汇总表\明细表", True, "") = False Then
            ' Exit Sub stops the constructor once the form has been closed for lack of permission.
            Me.Close()
            Exit Sub
        End If

    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Uc_Gys1.Fill_Val()
    End Sub
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim frmprndgv1 As New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, "供应商供货明细表", "")
        If frmprndgv1 Is Nothing OrElse frmprndgv1.IsDisposed Then Exit Sub
        frmprndgv1.ShowDialog()
        frmprndgv1.Dispose()
    End Sub
    Private Sub BtnFind_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    Sub Find_sp()
        DGV.DataSource = Nothing
        Dim hj_cols() As String = {"采购数量", "采购金额"}
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim Sumcol_Text As String = "供应商"
        Dim KSql As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            KSql = "select   dj.日期, kh.供应商,dj.单据编号,dj.仓库,dj.退货,dj.合计数量 as 采购数量,dj.合计金额 as 采购金额  "
            KSql &= " from  业务单据 as dj  left join 供应商信息 as kh  on dj.单位编号=kh.供应商编号"
            ' Both dates use OC_format_DateTime, and BETWEEN includes both end dates.
            KSql &= " where dj.日期 between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            KSql &= " and dj.业务类型 ='采购入库单'"
            ' Single quotes are doubled so a supplier code cannot end the SQL literal early, e.g.
            ' A'B becomes A''B.
            If Uc_Gys1.GetBh <> "" Then KSql &= " and dj.单位编号 ='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            KSql &= " and dj.作废=false "
            KSql &= " and dj.已审核= true"
            ' Sorting by supplier, then date, keeps each supplier's documents together in the
            ' grid.
            KSql &= " order by 供应商,日期 "
            Call CNmain.RunSql(KSql, Dr)
            Dt = New DataTable
            Dt.Load(Dr)
            ' The serial-number column is inserted at position 0 so it shows first.
            Dt.Columns.Add("序号", Type.GetType("System.Int32")).SetOrdinal(0)
            For I As Integer = 0 To Dt.Rows.Count - 1
                ' Return documents are negated so totals give net purchases: 50 received and 10
                ' returned sum to 40, not 60.
                If Dt.Rows(I)("退货") = True Then
                    Dt.Rows(I)("采购数量") *= -1
                    Dt.Rows(I)("采购金额") *= -1
                End If
                ' Numbers follow the sorted order, starting at 1.
                Dt.Rows(I)("序号") = I + 1
            Next
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            ' The summary rows are added to Dt before OC_Dt_To_Dgv binds it.
            Call CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Call CLass_Dgv.OC_Dt_To_Dgv()
            For Each Row As DataGridViewRow In Me.DGV.Rows
                Call CLass_Dgv.DgvRow_Row_Set_Color(Row, "采购数量")
            Next
            Call Check_Qx()
        Catch ex As Exception
            Call Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ' Exit Sub still runs Finally, so the reader is closed and the cursor is restored on
            ' error too.
            Exit Sub
        Finally
            ' Dr is still Nothing if RunSql threw before it was assigned.
            If IsNothing(Dr) = False Then Dr.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(Me.DGV, New String() {"采购金额"}, New String() {})
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub Look_dj()
        Dim danjubianhao As String = ""
        If IsNothing(Me.DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub
        ' The grid's last row is rejected like having no selection, so it never opens a document.
        If Me.DGV.CurrentRow.Index = Me.DGV.Rows.Count - 1 Then MsgBox("请先在表格中选择一行！") : Exit Sub
        danjubianhao = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
        Call Mdl_金额_收款单_付款单.Ywdj_Look_DJ(danjubianhao, "采购入库单", False, "", False)
    End Sub
    Private Sub btnlookdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlookdj.Click
        Call Look_dj()
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Call Look_dj()
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim FrmDgvMenu1 As frmDgvMenu = New frmDgvMenu(Me, DGV, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        FrmDgvMenu1.Left = MousePosition.X
        FrmDgvMenu1.Top = MousePosition.Y
        FrmDgvMenu1.ShowDialog()
        FrmDgvMenu1.Dispose()
        ' Permissions are re-applied after the settings dialog so the amount-column restriction
        ' still holds.
        Call Check_Qx()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        Get_Tab_Dgv_Name = Me.Name & "." & Me.DGV.Name
    End Function

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        '表格鼠标右键弹出菜单
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The popup menu gets the purchase-receipt document type.
            Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "采购入库单")
        End If
    End Sub

End Class
