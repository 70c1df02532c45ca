' Shows a per-employee wage report for a chosen date range, optionally narrowed to one employee
' number and to one value of the employee 学历 field. Find_sp builds a DataTable with one column per
' configured wage item. It fills the table from summed wage detail rows and from piece-rate
' amounts summed across two sources, then adds names and departments from the cached employee
' list. The table and the hjcols column list are handed to CLass_Dgv, which binds them to DGV;
' only after binding are 小计 values computed and deduction columns negated, directly on the grid.
' Check_Qx reapplies column permissions whenever the grid is rebuilt or its settings change.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports System.Data.OleDb
Imports System.Math
Public Class frmyw_yg_report_yggz
    ''' <summary>
    ''' Grid helper used by Find_sp and the header-click handler; Find_sp gives it the current Dt
    ''' and DGV on every query.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String
    ''' <summary>
    ''' Replaced by a new table on each Find_sp run, so nothing carries over between queries.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Header colours keyed by an item's Procmode: 0 gets GzInput_Color, 1 gets Add_Color, -1 gets
    ''' Dec_Color; the 计件工资 header also uses Add_Color.
    ''' </summary>
    Private GzInput_Color As Color = Color.Red
    Private Add_Color As Color = Color.Violet
    Private Dec_Color As Color = Color.MediumSpringGreen
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        DTPrq2.KeyDown, DTPrq1.KeyDown, cmbbm.KeyDown, txtgh.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus forward through the tab order and wraps after the last control, so
            ' the filters can be filled in from the keyboard.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
        ' When the 工资单_查看 check fails, the form closes at once and no further setup runs.
        If Not OC_Check_Ygqx("工资单_查看", True, "") Then
            Me.Close() : Exit Sub
        Else
        End If
    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Fill_Bm(cmbbm, True)
        ' Find_sp treats 所有 the same as empty text, meaning no filter on 学历.
        cmbbm.Text = "所有"
    End Sub
    ''' <summary>
    ''' 打印
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim OC_Dgv As New frmprndgv(DGV, Me.Name & DGV.Name, "员工工资", "")
        ' Skips the dialog if it was already disposed during construction.
        If OC_Dgv Is Nothing OrElse OC_Dgv.IsDisposed Then : Exit Sub
        Else
            OC_Dgv.ShowDialog() : OC_Dgv.Dispose()
        End If
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
    Private Sub Check_Qx()
        ' Called after every rebind and after the settings dialog, so the permission-based column
        ' settings survive both.
        Call Set_DGV_YgQx(DGV, New String() {}, New String() {})
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "")
    End Sub
    Private Sub Find_sp()
        ' hjcols lists the columns to total: every wage item, then 小计 and 计件工资, so it has item
        ' count plus two entries; both it and SumCol_Text go to CLass_Dgv before OC_DT_Add_SumRow.
        Dim SumCol_Text As String = "工号", hjcols(SysVal_GzjsItem.GetUpperBound(0) + 2) As String, Rd As OleDbDataReader = Nothing
        For i As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
            hjcols(i) = SysVal_GzjsItem(i).Name
        Next
        hjcols(SysVal_GzjsItem.GetUpperBound(0) + 1) = "小计"
        hjcols(SysVal_GzjsItem.GetUpperBound(0) + 2) = "计件工资"
        Dim SqlSubstr As String = ""
        Prompt_Proc_Disp("软件正在处理，请稍等。。。") : Me.Cursor = Cursors.WaitCursor
        Try
            Dt = New DataTable
            Dt.Columns.Add("序号", Type.GetType("System.Int32"))
            Dt.Columns.Add("工号", Type.GetType("System.String"))
            Dt.Columns.Add("姓名", Type.GetType("System.String"))
            Dt.Columns.Add("部门", Type.GetType("System.String"))
            Dt.Columns.Add("计件工资", Type.GetType("System.Decimal"))
            For i As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                Dt.Columns.Add(SysVal_GzjsItem(i).Name, Type.GetType("System.Decimal"))
            Next
            ' Rows added here start 小计 at 0; the real value is computed later on the grid.
            Dt.Columns.Add("小计", Type.GetType("System.Decimal")) ''计算合计资金用
            '//基本工资及提成
            SqlStr = "select   mx.工号,项目,sum(金额) as 金额 "
            SqlStr &= " from 工资单明细 as mx left join 员工信息 as yg on mx.工号=yg.工号 "
            ' 年月 is compared as text. The yyyy年MM月 form pads months to two digits, so month 09
            ' still sorts before month 10.
            SqlStr &= " where mx.[年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & "' and mx.[年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"
            If txtgh.Text <> "" Then : SqlStr = SqlStr & " and mx.工号='" & txtgh.Text.Replace("'", "''") & "'" : End If
            If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then : SqlStr = SqlStr & " and yg.学历='" & cmbbm.Text.Replace("'", "''") & "'" : End If
            ' Zero-amount detail rows are dropped before grouping, not after summing, so a zero
            ' sum made of nonzero parts still appears.
            If chkHide0.Checked = True Then : SqlStr &= " and 金额<>0 " : End If
            SqlStr &= " group by mx.工号,项目"
            If Not IsNothing(Rd) Then Rd.Close()
            CNmain.RunSql(SqlStr.ToString, Rd)
            While Rd.Read
                ' Runs at most twice per reader row. The first pass fills the existing row for
                ' this 工号; if there is none, a blank row is added and the second pass fills it. A
                ' 项目 with no matching column in Dt is dropped.
                Do
                    Dim Fed_Flag As Boolean = False
                    For Each R As DataRow In Dt.Rows
                        If R("工号").ToString = Rd("工号") Then
                            If Check_Dt_ColName_Exist_Flag(Dt, Rd("项目")) Then : R(Rd("项目")) = OC_DbFiledVal_Ret_DecimalVal(Rd("金额"))
                            End If
                            Fed_Flag = True
                        End If
                    Next
                    If Fed_Flag = True Then Exit Do

                    Dim Rt As DataRow = Dt.NewRow
                    Rt("工号") = Rd("工号") : Rt("姓名") = ""
                    Rt("部门") = "" : Rt("小计") = 0R : Dt.Rows.Add(Rt)
                Loop
            End While
            '//计件工资
            Dim SqlStr1 As String = "", SqlStr2 As String = ""
            ' Piece-rate amounts come from two tables, joined by union all and then summed per 工号.
            SqlStr1 = "select   工号,mx.金额 "
            SqlStr1 &= " from 计件工资明细 as mx left join 计件工资总表 as zb on mx.单据编号=zb.单据编号 "
            SqlStr1 &= " where zb.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If txtgh.Text <> "" Then : SqlStr1 = SqlStr1 & " and mx.工号='" & txtgh.Text.Replace("'", "''") & "'" : End If
            If chkHide0.Checked = True Then : SqlStr1 &= " and mx.金额<>0 " : End If
            ' These queries do not join 员工信息, so the 学历 filter is applied through a subquery on
            ' 工号.
            If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then : SqlStr1 = SqlStr1 & " and mx.工号 in (select 工号 from 员工信息 where  学历='" & cmbbm.Text.Replace("'", "''") & "')" : End If

            SqlStr2 = "select   工号,mx.金额 "
            SqlStr2 &= " from 业务单据生产工序流程计件 as mx "
            SqlStr2 &= " where mx.[完成时间] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If txtgh.Text <> "" Then : SqlStr2 = SqlStr2 & " and mx.工号='" & txtgh.Text.Replace("'", "''") & "'" : End If
            If chkHide0.Checked = True Then : SqlStr2 &= " and mx.金额<>0 " : End If
            If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then : SqlStr2 = SqlStr2 & " and mx.工号 in (select 工号 from 员工信息 where  学历='" & cmbbm.Text.Replace("'", "''") & "')" : End If

            SqlStr1 = SqlStr1 & " union all " & SqlStr2
            SqlStr1 = "select   工号,sum(mx.金额) as 计件工资 from (" & SqlStr1 & ") as mx "
            SqlStr1 &= " group by mx.工号"
            ' Closes the first result set before Rd is reused for the piece-rate query.
            If Not IsNothing(Rd) Then Rd.Close()
            CNmain.RunSql(SqlStr1.ToString, Rd)
            While Rd.Read
                ' Uses the same find-or-add scheme as above. An employee who has only piece-rate
                ' pay gets a row whose wage-item cells stay empty.
                Do
                    Dim Fed_Flag As Boolean = False
                    For Each R As DataRow In Dt.Rows
                        If R("工号").ToString = Rd("工号") Then : R("计件工资") = OC_DbFiledVal_Ret_DecimalVal(Rd("计件工资")) : Fed_Flag = True
                        End If
                    Next
                    If Fed_Flag = True Then Exit Do

                    Dim Rt As DataRow = Dt.NewRow
                    Rt("工号") = Rd("工号") : Rt("姓名") = ""
                    Rt("部门") = "" : Rt("小计") = 0R
                    Dt.Rows.Add(Rt)
                Loop
            End While

            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("序号") = i + 1
                ' Linear scan of the cached employee list; if no 工号 matches, 姓名 and 部门 stay "".
                For j As Integer = 0 To SysVal_Yginfo.GetUpperBound(0)
                    If Dt.Rows(i).Item("工号") = SysVal_Yginfo(j).Gh Then
                        Dt.Rows(i).Item("姓名") = SysVal_Yginfo(j).Xm
                        Dt.Rows(i).Item("部门") = SysVal_Yginfo(j).Bm
                    End If
                Next
            Next
            CLass_Dgv.T_Dt = Dt : CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True : CLass_Dgv.T_table_Name = Me.Name & DGV.Name
            ' Totals and binding happen here, before the 小计 and negation steps below, so those
            ' steps work on the grid rows.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Check_Qx()
            DGV.EnableHeadersVisualStyles = False
            ' Example: a Procmode 1 item of 3000, a Procmode -1 item of 200, a Procmode 0 item of
            ' 5 and 计件工资 of 500 give 小计 3000+200+0+500 = 3700; the deduction column then shows
            ' -200.
            For Each R As DataGridViewRow In DGV.Rows
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    ' 小计 is summed here, before the Procmode -1 columns are negated further down,
                    ' so it adds those items as stored. Moving the negation above this loop would
                    ' change every subtotal. Record-only items (Procmode 0) add nothing.
                    R.Cells("小计").Value += Math.Abs(SysVal_GzjsItem(j).Procmode) * OC_DbFiledVal_Ret_DecimalVal(R.Cells(SysVal_GzjsItem(j).Name).Value)
                Next
                R.Cells("小计").Value += OC_DbFiledVal_Ret_DecimalVal(R.Cells("计件工资").Value)
            Next
            For i As Integer = 0 To DGV.ColumnCount - 1
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If DGV.Columns(i).Name = SysVal_GzjsItem(j).Name Then '查找工资项目
                        DGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DGV.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DGV.Columns(i).DefaultCellStyle.Format = "0.00"
                        DGV.Columns(i).Width = 100
                        ' A Procmode other than 1, -1 or 0 keeps the alignment and width but gets
                        ' no header colour.
                        Select Case SysVal_GzjsItem(j).Procmode
                            Case 1
                                DGV.Columns(i).HeaderCell.Style.BackColor = Add_Color
                            Case -1
                                DGV.Columns(i).HeaderCell.Style.BackColor = Dec_Color
                                For Each R As DataGridViewRow In DGV.Rows
                                    ' Every grid row in the column is flipped, so a stored 200 is
                                    ' displayed as -200.
                                    R.Cells(DGV.Columns(i).Name).Value = OC_DbFiledVal_Ret_DecimalVal(R.Cells(DGV.Columns(i).Name).Value) * -1
                                Next
                            Case 0
                                ' Record-only items replace the 0.00 format set above with
                                ' OC_format_Num.
                                DGV.Columns(i).DefaultCellStyle.Format = OC_format_Num
                                DGV.Columns(i).HeaderCell.Style.BackColor = GzInput_Color
                        End Select
                        ' Styling stops at the first item whose name matches this column.
                        Exit For
                    End If
                Next
            Next

            DGV.Columns("计件工资").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("计件工资").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("计件工资").DefaultCellStyle.Format = "0.00"
            DGV.Columns("计件工资").Width = 100
            DGV.Columns("计件工资").HeaderCell.Style.BackColor = Add_Color

            DGV.Columns("小计").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("小计").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("小计").DefaultCellStyle.Format = "0.00"
            DGV.Columns("小计").Width = 100
        Catch ex As Exception
            MsgBox("统计员工工资失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs whether or not the query failed, so the reader is closed and the cursor and
            ' progress prompt are restored.
            If Not IsNothing(Rd) Then Rd.Close()
            Me.Cursor = Cursors.Default : Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' 点击标题栏改变行选择模式
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Hands the clicked column index to the shared grid helper.
        Call CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    ''' <summary>
    ''' 关闭
    ''' </summary>
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 设置
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' Opens the grid settings dialog at the mouse position; Check_Qx runs afterwards so the
        ' user's column changes cannot undo the permission settings.
        Dim OC_FDgvSet As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        OC_FDgvSet.Left = MousePosition.X : OC_FDgvSet.Top = MousePosition.Y
        OC_FDgvSet.ShowDialog()
        OC_FDgvSet.Dispose()
        Call Check_Qx()
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right clicks pass the screen mouse position to the shared grid context handler.
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub
End Class
