' Builds a count of documents per business type and document status over a chosen date range,
' shows it in DGV, and lets the user print it, sort it or drill down into the matching find form.
' The constructor checks permission, Load seeds the date pickers, and the Find button runs
' Find_sp. Find_sp queries each type, builds the form-level Dt, then hands it to the form-level
' CLass_Dgv helper, which binds it to DGV. Header clicks and the print dialog go through that same
' helper and the same table key string. The look button reads the selected row's business type and
' reopens that type's find form with this form's date range and audit selection.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg

Public Class frmreport_dj_state
    ''' <summary>
    ''' Held for the form's lifetime so that header-click sorting talks to the same helper instance
    ''' that Find_sp configured and bound.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced with a fresh table on every Find_sp call, so columns and rows never carry over
    ''' between searches.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Rebuilt from scratch for each per-type query inside Find_sp.
    ''' </summary>
    Dim SqlStr As String
    Public Sub New()
        InitializeComponent()
        ' If the permission check returns False the form closes itself during construction, before
        ' any query can run.
        If Not OC_Check_Ygqx("报表_单据状态表", True, "") Then Me.Close()
    End Sub
    Private Sub frmreport_dj_state_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default search range comes from shared helpers, so this report opens on the same
        ' period as the other reports that use them.
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
    End Sub
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The table key Me.Name & "." & DGV.Name is the same string Find_sp gives the grid helper
        ' as T_table_Name. The title carries only the start date.
        Dim frm_prndgv As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "报表_单据日报表(" & DTPrq1.Value.ToString("yyyy-MM-dd") & ")", "")
        ' Guards against a print form that closed or disposed itself while it was being
        ' constructed.
        If frm_prndgv Is Nothing OrElse frm_prndgv.IsDisposed Then Exit Sub
        frm_prndgv.ShowDialog()
        ' Explicit disposal is needed because a form shown with ShowDialog is not disposed when it
        ' closes.
        frm_prndgv.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    Private Sub Find_sp()
        ' These two values are passed unchanged to the helper's T_Sumcol_Text and T_Sumcol_hjcols
        ' properties at the end of this method.
        Dim sumcol_Text As String = ""
        Dim hjcols(0) As String : hjcols(0) = ""
        ' One reader variable is reused for every query. It is closed before each new query and
        ' again in Finally, so a failure partway through still releases the last one.
        Dim mysdr As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Column layout is business type first, then one Integer column per entry of
            ' SysVal_DjState_Info in array order, then 其它状态. Column names must be unique, so no
            ' entry may repeat or equal either fixed name, or Add throws.
            Dt = New DataTable
            Dt.Columns.Add("业务类型", GetType(String))
            For ii As Integer = 0 To SysVal_DjState_Info.GetUpperBound(0)
                Dt.Columns.Add(SysVal_DjState_Info(ii), GetType(Integer))
            Next
            Dt.Columns.Add("其它状态", GetType(Integer))
            Dim start_date As DateTime = DTPrq1.Value
            Dim end_date As DateTime = DTPrq2.Value
            ' The array starts with 101 slots and an index of -1, so each line pre-increments
            ' before storing. After the 21 types below iindex is 20, and ReDim Preserve trims the
            ' array to exactly 21 elements (0..20) so the loop sees no empty slots.
            Dim aryDjtype(100) As String : Dim iindex As Integer = -1
            iindex += 1 : aryDjtype(iindex) = "采购询价"
            iindex += 1 : aryDjtype(iindex) = "采购合同"
            iindex += 1 : aryDjtype(iindex) = "采购订单"
            iindex += 1 : aryDjtype(iindex) = "采购验收"
            iindex += 1 : aryDjtype(iindex) = "采购入库单"
            iindex += 1 : aryDjtype(iindex) = "销售报价"
            iindex += 1 : aryDjtype(iindex) = "销售合同"
            iindex += 1 : aryDjtype(iindex) = "销售订单"
            iindex += 1 : aryDjtype(iindex) = "销售出库单"
            iindex += 1 : aryDjtype(iindex) = "领料出库单"
            iindex += 1 : aryDjtype(iindex) = "形态转换单"
            iindex += 1 : aryDjtype(iindex) = "报损单"
            iindex += 1 : aryDjtype(iindex) = "报废单"
            iindex += 1 : aryDjtype(iindex) = "盘点单"
            iindex += 1 : aryDjtype(iindex) = "转仓单"
            iindex += 1 : aryDjtype(iindex) = "调价单"
            iindex += 1 : aryDjtype(iindex) = "委托外加工单"
            iindex += 1 : aryDjtype(iindex) = "外加工出库单"
            iindex += 1 : aryDjtype(iindex) = "外加工入库单"
            iindex += 1 : aryDjtype(iindex) = "生产入库单"
            iindex += 1 : aryDjtype(iindex) = "生产任务单"
            ReDim Preserve aryDjtype(iindex)
            ' One grouped query and exactly one grid row per business type, so a type with no
            ' matching documents still appears, with 其它状态 = 0.
            For i As Integer = 0 To aryDjtype.GetUpperBound(0)
                Dim djtype_Str As String = ""
                Dim state_count As Integer = 0
                Dim qita_count As Integer = 0
                ' Counts document numbers grouped by status in 业务单据 for the current type. The type
                ' is embedded as a string literal taken from the fixed list above.
                SqlStr = "select 单据状态,count(单据编号) as recnum from 业务单据 where 业务类型='" & aryDjtype(i) & "' "
                ' BETWEEN includes both end values. Both bounds use the shared OC_format_DateTime
                ' pattern and the ### delimiters expected by this query text.
                SqlStr = SqlStr & " and 日期 between ###" & start_date.ToString(OC_format_DateTime) _
                    & "### and ###" & end_date.ToString(OC_format_DateTime) & "###"
                ' Voided documents are always excluded, whatever the radio selection.
                SqlStr = SqlStr & " and 作废= false"
                ' The optdjtype_zsd radio picks audited documents. Any other selection picks
                ' unaudited ones, so each search shows one side only, never both together.
                If optdjtype_zsd.Checked Then SqlStr = SqlStr & " and 已审核= true" Else SqlStr = SqlStr & " and 已审核= false"
                SqlStr = SqlStr & " group by 单据状态"
                If Not IsNothing(mysdr) Then mysdr.Close()
                ' RunSql must assign mysdr, because the next lines read from it without a null
                ' check.
                CNmain.RunSql(SqlStr, mysdr)
                Dim dr As DataRow = Dt.NewRow
                dr("业务类型") = aryDjtype(i)
                ' Each group row is one status and its count, for example status A with 3 and
                ' status B with 2.
                Do While mysdr.Read
                    djtype_Str = mysdr("单据状态") : state_count = mysdr("recnum")
                    Dim blBj As Boolean = False
                    ' Case-insensitive linear match against every column name, including the two
                    ' fixed ones. For example, groups A=3, B=2 and C=1, where only A is a column,
                    ' give A=3 and 其它状态=2+1=3.
                    For mm As Integer = 0 To Dt.Columns.Count - 1
                        If Dt.Columns(mm).ColumnName.ToUpper = djtype_Str.ToUpper Then
                            ' The column indexer also resolves names case-insensitively when
                            ' unambiguous, so a status differing only in case from its column
                            ' still lands in that column.
                            dr(djtype_Str) = state_count : blBj = True : Exit For
                        End If
                    Next
                    ' Statuses with no column of their own are pooled, so the total across a row's
                    ' cells always equals the type's document count.
                    If blBj = False Then qita_count = qita_count + state_count
                Loop
                ' 其它状态 is always written, as 0 when nothing was pooled. Known status columns with
                ' no group stay DBNull rather than 0.
                dr("其它状态") = qita_count
                Dt.Rows.Add(dr)
            Next
            ' Second pass: the two income and expense types live in 收入费用 rather than 业务单据. They
            ' use the same query shape, filters and column matching, and their rows are appended
            ' after the 21 business rows.
            ReDim aryDjtype(1)
            aryDjtype(0) = "其它收入"
            aryDjtype(1) = "费用支出"
            For i As Integer = 0 To aryDjtype.GetUpperBound(0)
                Dim djtype_Str As String = ""
                Dim state_count As Integer = 0
                Dim qita_count As Integer = 0
                ' Identical to the first pass except for the source table, so any change to the
                ' filters must be made in both places.
                SqlStr = "select 单据状态,count(单据编号) as recnum from 收入费用 where 业务类型='" & aryDjtype(i) & "' "
                SqlStr = SqlStr & " and 日期 between ###" & start_date.ToString(OC_format_DateTime) _
                    & "### and ###" & end_date.ToString(OC_format_DateTime) & "###"
                SqlStr = SqlStr & " and 作废= false"
                If optdjtype_zsd.Checked Then SqlStr = SqlStr & " and 已审核= true" Else SqlStr = SqlStr & " and 已审核= false"
                SqlStr = SqlStr & " group by 单据状态"
                If Not IsNothing(mysdr) Then mysdr.Close()
                CNmain.RunSql(SqlStr, mysdr)
                Dim dr As DataRow = Dt.NewRow
                dr("业务类型") = aryDjtype(i)
                Do While mysdr.Read
                    djtype_Str = mysdr("单据状态") : state_count = mysdr("recnum")
                    Dim blBj As Boolean = False
                    For mm As Integer = 0 To Dt.Columns.Count - 1
                        If Dt.Columns(mm).ColumnName.ToUpper = djtype_Str.ToUpper Then
                            dr(djtype_Str) = state_count : blBj = True : Exit For
                        End If
                    Next
                    If blBj = False Then qita_count = qita_count + state_count
                Loop
                dr("其它状态") = qita_count
                Dt.Rows.Add(dr)
            Next
            ' All helper properties are set before OC_Dt_To_Dgv. The bind call relies on them, and
            ' it runs only after every row is built, so a query error never shows a half-filled
            ' table.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            ' Same key string the print dialog receives, tying this grid's helper settings to the
            ' print output.
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Alignment is applied after binding because the bind step produces the columns. It
            ' has to be reapplied on every search.
            For i As Integer = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DGV.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next
        Catch ex As Exception
            ' Any failure in any query, column add or bind ends up here. The grid keeps whatever
            ' it showed before, since binding is the last step of the Try.
            MsgBox("查找操作历史失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on success and on failure, so the cursor and the last reader are always
            ' restored and released.
            If Not IsNothing(mysdr) Then mysdr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
        Handles DGV.ColumnHeaderMouseClick
        ' Sorting is handed to the helper by column index, so it works on the table the helper was
        ' last given.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        ' Drill-down needs both a selected row and a selected cell. Otherwise nothing happens.
        If DGV.CurrentRow Is Nothing OrElse DGV.CurrentCell Is Nothing Then Exit Sub
        ' The row's business type picks which find form to open. A blank or null value does
        ' nothing.
        Dim djtype As String = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("业务类型").Value)
        If djtype = "" Then Exit Sub
        Dim Str_DgvColumnName As String = OC_DbFiledVal_Ret_StrVal(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
        ' Each case opens its find form non-modally, owned by this form. It then copies the two
        ' audit radios and the date range, clears the void-document checkbox, and runs that form's
        ' Find_sp. Show comes first so the target's own Load has already run and the copied values
        ' override its defaults. A type that matches no case does nothing.
        Select Case djtype
            Case "采购询价"
                ' Guards against a find form that closed itself during construction, for example a
                ' failed permission check like the one in this form's constructor.
                Dim frmcgxj_find As New frmyw_cgxj_find : If IsNothing(frmcgxj_find) OrElse frmcgxj_find.IsDisposed Then Exit Sub
                frmcgxj_find.Show(Me)
                frmcgxj_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmcgxj_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmcgxj_find.chkzt_ZFDJ.Checked = False
                frmcgxj_find.DTPrq1.Value = DTPrq1.Value
                frmcgxj_find.DTPrq2.Value = DTPrq2.Value
                frmcgxj_find.Find_sp("sql", "")
            Case "采购合同"
                Dim frmcght_find As New frmyw_cght_find : If IsNothing(frmcght_find) OrElse frmcght_find.IsDisposed Then Exit Sub
                frmcght_find.Show(Me)
                frmcght_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmcght_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmcght_find.chkzt_ZFDJ.Checked = False
                frmcght_find.DTPrq1.Value = DTPrq1.Value
                frmcght_find.DTPrq2.Value = DTPrq2.Value
                frmcght_find.Find_sp("sql", "")
            Case "采购订单"
                Dim frmcgdd_find As New frmyw_cgdd_find : If IsNothing(frmcgdd_find) OrElse frmcgdd_find.IsDisposed Then Exit Sub
                frmcgdd_find.Show(Me)
                frmcgdd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmcgdd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmcgdd_find.chkzt_ZFDJ.Checked = False
                frmcgdd_find.DTPrq1.Value = DTPrq1.Value
                frmcgdd_find.DTPrq2.Value = DTPrq2.Value
                frmcgdd_find.Find_sp("sql", "")
            Case "采购验收"
                Dim frmcgys_find As New frmyw_cgys_find : If IsNothing(frmcgys_find) OrElse frmcgys_find.IsDisposed Then Exit Sub
                frmcgys_find.Show(Me)
                frmcgys_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmcgys_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmcgys_find.chkzt_ZFDJ.Checked = False
                frmcgys_find.DTPrq1.Value = DTPrq1.Value
                frmcgys_find.DTPrq2.Value = DTPrq2.Value
                frmcgys_find.Find_sp("sql", "")
            Case "采购入库单"
                Dim frmcgrkd_Find As New frmyw_cgrkd_Find : If IsNothing(frmcgrkd_Find) OrElse frmcgrkd_Find.IsDisposed Then Exit Sub
                frmcgrkd_Find.Show(Me)
                frmcgrkd_Find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmcgrkd_Find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmcgrkd_Find.chkzt_ZFDJ.Checked = False
                frmcgrkd_Find.DTPrq1.Value = DTPrq1.Value
                frmcgrkd_Find.DTPrq2.Value = DTPrq2.Value
                frmcgrkd_Find.Find_sp("sql", "")
            Case "销售报价"
                Dim frmxsbj_find As New frmyw_xsbj_find : If IsNothing(frmxsbj_find) OrElse frmxsbj_find.IsDisposed Then Exit Sub
                frmxsbj_find.Show(Me)
                frmxsbj_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmxsbj_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmxsbj_find.chkzt_ZFDJ.Checked = False
                frmxsbj_find.DTPrq1.Value = DTPrq1.Value
                frmxsbj_find.DTPrq2.Value = DTPrq2.Value
                frmxsbj_find.Find_sp("sql", "")
            Case "销售合同"
                Dim frmxsht_find As New frmyw_xsht_find : If IsNothing(frmxsht_find) OrElse frmxsht_find.IsDisposed Then Exit Sub
                frmxsht_find.Show(Me)
                frmxsht_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmxsht_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmxsht_find.chkzt_ZFDJ.Checked = False
                frmxsht_find.DTPrq1.Value = DTPrq1.Value
                frmxsht_find.DTPrq2.Value = DTPrq2.Value
                frmxsht_find.Find_sp("sql", "")
            Case "销售订单"
                Dim frmxsdd_find As New frmyw_xsdd_find : If IsNothing(frmxsdd_find) OrElse frmxsdd_find.IsDisposed Then Exit Sub
                frmxsdd_find.Show(Me)
                frmxsdd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmxsdd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmxsdd_find.chkzt_ZFDJ.Checked = False
                frmxsdd_find.DTPrq1.Value = DTPrq1.Value
                frmxsdd_find.DTPrq2.Value = DTPrq2.Value
                frmxsdd_find.Find_sp("sql", "")
            Case "销售出库单"
                Dim frmxsckd_find As New frmyw_xsckd_find : If IsNothing(frmxsckd_find) OrElse frmxsckd_find.IsDisposed Then Exit Sub
                frmxsckd_find.Show(Me)
                frmxsckd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmxsckd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmxsckd_find.chkzt_ZFDJ.Checked = False
                frmxsckd_find.DTPrq1.Value = DTPrq1.Value
                frmxsckd_find.DTPrq2.Value = DTPrq2.Value
                frmxsckd_find.Find_sp("sql", "")
            Case "领料出库单"
                Dim frmllckd_find As New frmyw_llckd_find : If IsNothing(frmllckd_find) OrElse frmllckd_find.IsDisposed Then Exit Sub
                frmllckd_find.Show(Me)
                frmllckd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmllckd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmllckd_find.chkzt_ZFDJ.Checked = False
                frmllckd_find.DTPrq1.Value = DTPrq1.Value
                frmllckd_find.DTPrq2.Value = DTPrq2.Value
                frmllckd_find.Find_sp("sql", "")
            Case "形态转换单"
                Dim frmxtzhd_find As New frmyw_xtzhd_find : If IsNothing(frmxtzhd_find) OrElse frmxtzhd_find.IsDisposed Then Exit Sub
                frmxtzhd_find.Show(Me)
                frmxtzhd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmxtzhd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmxtzhd_find.chkzt_ZFDJ.Checked = False
                frmxtzhd_find.DTPrq1.Value = DTPrq1.Value
                frmxtzhd_find.DTPrq2.Value = DTPrq2.Value
                frmxtzhd_find.Find_sp("sql", "")
            Case "报损单"
                Dim frmbsd_find As New frmyw_bsd_find : If IsNothing(frmbsd_find) OrElse frmbsd_find.IsDisposed Then Exit Sub
                frmbsd_find.Show(Me)
                frmbsd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmbsd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmbsd_find.chkzt_ZFDJ.Checked = False
                frmbsd_find.DTPrq1.Value = DTPrq1.Value
                frmbsd_find.DTPrq2.Value = DTPrq2.Value
                frmbsd_find.Find_sp("sql", "")
            Case "报废单"
                Dim frmbfd_find As New frmyw_bfd_find : If IsNothing(frmbfd_find) OrElse frmbfd_find.IsDisposed Then Exit Sub
                frmbfd_find.Show(Me)
                frmbfd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmbfd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmbfd_find.chkzt_ZFDJ.Checked = False
                frmbfd_find.DTPrq1.Value = DTPrq1.Value
                frmbfd_find.DTPrq2.Value = DTPrq2.Value
                frmbfd_find.Find_sp("sql", "")
            Case "盘点单"
                Dim frmpdd_find As New frmyw_pdd_find : If IsNothing(frmpdd_find) OrElse frmpdd_find.IsDisposed Then Exit Sub
                frmpdd_find.Show(Me)
                frmpdd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmpdd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmpdd_find.chkzt_ZFDJ.Checked = False
                frmpdd_find.DTPrq1.Value = DTPrq1.Value
                frmpdd_find.DTPrq2.Value = DTPrq2.Value
                frmpdd_find.Find_sp("sql", "")
            Case "转仓单"
                Dim frmzcd_find As New frmyw_zcd_find : If IsNothing(frmzcd_find) OrElse frmzcd_find.IsDisposed Then Exit Sub
                frmzcd_find.Show(Me)
                frmzcd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmzcd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmzcd_find.chkzt_ZFDJ.Checked = False
                frmzcd_find.DTPrq1.Value = DTPrq1.Value
                frmzcd_find.DTPrq2.Value = DTPrq2.Value
                frmzcd_find.Find_sp("sql", "")
            ' Unlike the other cases, the price-adjustment case leaves chkzt_ZFDJ untouched and
            ' copies only the radios and dates.
            Case "调价单"
                Dim frmchtjd_find As New frmyw_chtjd_find : If IsNothing(frmchtjd_find) OrElse frmchtjd_find.IsDisposed Then Exit Sub
                frmchtjd_find.Show(Me)
                frmchtjd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmchtjd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmchtjd_find.DTPrq1.Value = DTPrq1.Value
                frmchtjd_find.DTPrq2.Value = DTPrq2.Value
                frmchtjd_find.Find_sp("sql", "")
            Case "外加工出库单"
                Dim frmwjgckd_find As New frmyw_wjgckd_find : If IsNothing(frmwjgckd_find) OrElse frmwjgckd_find.IsDisposed Then Exit Sub
                frmwjgckd_find.Show(Me)
                frmwjgckd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmwjgckd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmwjgckd_find.chkzt_ZFDJ.Checked = False
                frmwjgckd_find.DTPrq1.Value = DTPrq1.Value
                frmwjgckd_find.DTPrq2.Value = DTPrq2.Value
                frmwjgckd_find.Find_sp("sql", "")
            Case "外加工入库单"
                Dim frmwjgrkd_find As New frmyw_wjgrkd_find : If IsNothing(frmwjgrkd_find) OrElse frmwjgrkd_find.IsDisposed Then Exit Sub
                frmwjgrkd_find.Show(Me)
                frmwjgrkd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmwjgrkd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmwjgrkd_find.chkzt_ZFDJ.Checked = False
                frmwjgrkd_find.DTPrq1.Value = DTPrq1.Value
                frmwjgrkd_find.DTPrq2.Value = DTPrq2.Value
                frmwjgrkd_find.Find_sp("sql", "")
            Case "生产入库单"
                Dim frmscrkd_find As New frmyw_scrkd_find : If IsNothing(frmscrkd_find) OrElse frmscrkd_find.IsDisposed Then Exit Sub
                frmscrkd_find.Show(Me)
                frmscrkd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmscrkd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmscrkd_find.chkzt_ZFDJ.Checked = False
                frmscrkd_find.DTPrq1.Value = DTPrq1.Value
                frmscrkd_find.DTPrq2.Value = DTPrq2.Value
                frmscrkd_find.Find_sp("sql", "")
            Case "生产任务单"
                Dim frmscrwd_find As New frmyw_scrwd_find : If IsNothing(frmscrwd_find) OrElse frmscrwd_find.IsDisposed Then Exit Sub
                frmscrwd_find.Show(Me)
                frmscrwd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmscrwd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmscrwd_find.chkzt_ZFDJ.Checked = False
                frmscrwd_find.DTPrq1.Value = DTPrq1.Value
                frmscrwd_find.DTPrq2.Value = DTPrq2.Value
                frmscrwd_find.Find_sp("sql", "")
            ' The two income and expense rows come from the second query pass. They open their own
            ' find forms in the same way as the business types.
            Case "其它收入"
                Dim frm_qtsr_find As New frmyw_qtsr_find : If IsNothing(frm_qtsr_find) OrElse frm_qtsr_find.IsDisposed Then Exit Sub
                frm_qtsr_find.Show(Me)
                frm_qtsr_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frm_qtsr_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frm_qtsr_find.chkzt_ZFDJ.Checked = False
                frm_qtsr_find.DTPrq1.Value = DTPrq1.Value
                frm_qtsr_find.DTPrq2.Value = DTPrq2.Value
                frm_qtsr_find.Find_sp("sql", "")
            Case "费用支出"
                Dim frm_fyzc_find As New frmyw_fyzc_find : If IsNothing(frm_fyzc_find) OrElse frm_fyzc_find.IsDisposed Then Exit Sub
                frm_fyzc_find.Show(Me)
                frm_fyzc_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frm_fyzc_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frm_fyzc_find.chkzt_ZFDJ.Checked = False
                frm_fyzc_find.DTPrq1.Value = DTPrq1.Value
                frm_fyzc_find.DTPrq2.Value = DTPrq2.Value
                frm_fyzc_find.Find_sp("sql", "")
            ' Case order does not matter here, since every case is a distinct string constant.
            ' This case is simply listed after the others.
            Case "委托外加工单"
                Dim frmwtwjgd_find As New frmyw_wtwjgd_find : If IsNothing(frmwtwjgd_find) OrElse frmwtwjgd_find.IsDisposed Then Exit Sub
                frmwtwjgd_find.Show(Me)
                frmwtwjgd_find.optdjtype_ydd.Checked = optdjtype_ydd.Checked
                frmwtwjgd_find.optdjtype_zsd.Checked = optdjtype_zsd.Checked
                frmwtwjgd_find.chkzt_ZFDJ.Checked = False
                frmwtwjgd_find.DTPrq1.Value = DTPrq1.Value
                frmwtwjgd_find.DTPrq2.Value = DTPrq2.Value
                frmwtwjgd_find.Find_sp("sql", "")
        End Select
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Right clicks are forwarded to the shared grid menu handler with the screen cursor
        ' position from Control.MousePosition, not the grid-relative coordinates in e.
        If e.Button = Windows.Forms.MouseButtons.Right Then proc_dgv_mouse_right(sender, e, Control.MousePosition, "")
    End Sub
End Class
