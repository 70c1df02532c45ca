' Searches pay sheets by a year-month range and other filters, then shows them in DGV in one of
' four views picked by option buttons: one row per sheet, a per-employee detail grid, totals per
' employee, or totals per item. Find_sp is the entry point for the search button, the option
' changes, and the refresh after add and delete; it runs one Find_sp_* method per checked option.
' Each Find_sp_* builds an SQL string, runs it through CNmain.RunSql into an OleDb reader, and
' fills the shared Dt. It then hands Dt to CLass_Dgv, which adds a sum row and binds it to DGV,
' and Check_Qx applies the column rules. Delete, view and double-click work only in the per-sheet
' view, because they read the "年月" cell as the sheet key.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx

Public Class frmyw_yg_gzd_find
    ''' <summary>
    ''' Shared by every search, which sets its T_ properties and then calls its OC_ methods; a
    ''' property that a search does not set keeps the value left by the previous search.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String
    ''' <summary>
    ''' Each search assigns a new table, so rows from the previous view never carry over.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Ret_djbh first resets this to one empty entry, so a failed selection leaves it as {""}.
    ''' </summary>
    Public Select_djbh() As String
    Dim Select_rq() As DateTime
    Dim Work_State_str As String = ""

    ''' <summary>
    ''' An item's Procmode picks the colour: 0 gives GzInput_Color, 1 gives Add_Color and -1 gives
    ''' Dec_Color. They colour rows in the item totals view and column headers in the detail view.
    ''' </summary>
    Dim GzInput_Color As Color = Color.Red    '录入项目颜色
    Dim Add_Color As Color = Color.Violet    '加项颜色
    Dim Dec_Color As Color = Color.MediumSpringGreen    '减项

    ''' <summary>
    ''' If the "工资单_查看" permission check fails, the form closes inside its own constructor and
    ''' returns, so the caller still receives a form object.
    ''' </summary>
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        If Mdl_相关函数_员工.OC_Check_Ygqx("工资单_查看", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab stop, including nested controls, and wraps from the last
    ''' control to the first, so the filters can be filled in from the keyboard.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtgh.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_tjyg.KeyDown, Optdispmode_tjxm.KeyDown, cmbdjbz.KeyDown, DTPrq2.KeyDown, _
    DTPrq1.KeyDown, Optdispmode_djmx.KeyDown, cmbbm.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Queries use only the year-month part, as "yyyy年MM月", so by default both bounds fall in
        ' the current month.
        Me.DTPrq1.Value = Get_CurToday_DateAndTime000000()
        Me.DTPrq2.Value = Get_CurToday_DateAndTime235959()

        Fill_Ywdjbz(Me.cmbdjbz)
        Mdl_填充.Fill_Bm(Me.cmbbm, True)
        ' The employee-based queries treat "所有" the same as empty text and add no department
        ' filter.
        cmbbm.Text = "所有"

        ' Pan_yg is shown only for the detail and per-employee views, the only queries that read
        ' txtgh and cmbbm; Find_sp repeats this test so the panel follows later option changes.
        If Optdispmode_djmx.Checked Or Optdispmode_tjyg.Checked Then
            Pan_yg.Visible = True
        Else
            Pan_yg.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the current row has a non-empty "年月" value, and leaves that value in
    ''' Select_djbh(0). A DBNull cell turns into "" through ToString, so the second check catches
    ''' it.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        ReDim Select_djbh(0)
        Select_djbh(0) = ""

        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
            Return False
        End If

        ReDim Select_djbh(0)
        Select_djbh(0) = DGV.Rows.Item(DGV.CurrentRow.Index).Cells("年月").Value.ToString

        If Select_djbh(0) = "" Then
            MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
            Return False
        End If

        Return True
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The print dialog gets the grid and the layout name of the current view, so each view
        ' prints with its own column setup.
        Dim Dlg As New frmprndgv(Me.DGV, Get_Tab_Dgv_Name, "工资单", "")

        ' Skips showing a dialog that has already disposed itself during construction.
        If Dlg Is Nothing OrElse Dlg.IsDisposed Then
            GoTo err1
        End If

        Dlg.ShowDialog()
        Dlg.Dispose()

err1:
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub


    ''' <summary>
    ''' Sets Pan_yg visibility, then runs the query for each checked view option.
    ''' </summary>
    Public Sub Find_sp()
        If Optdispmode_djmx.Checked Or Optdispmode_tjyg.Checked Then
            Pan_yg.Visible = True
        Else
            Pan_yg.Visible = False
        End If

       
        ' Check_Start_Find_Condition returns True in every case, so the search always goes on past
        ' this point.
        If Not Check_Start_Find_Condition() Then
            Exit Sub
        End If
        If Optdispmode_dj.Checked Then
            Find_sp_hz()
        End If

        If Optdispmode_djmx.Checked Then
            Find_sp_mx()
        End If

        If Optdispmode_tjyg.Checked Then
            Find_sp_tjyg()
        End If
        If Optdispmode_tjxm.Checked Then
            Find_sp_tjxm()
        End If

    End Sub
    Private Function Check_Start_Find_Condition() As Boolean


        Return True
    End Function
    ''' <summary>
    ''' Sums 金额 per 工号 over detail rows in the range. Items listed as calculation-free in the 类别
    ''' table are left out. The employee's 姓名 and 学历 are joined on, with 学历 shown under the header
    ''' 部门.
    ''' </summary>
    Private Sub Find_sp_tjyg()
        Dim Total_Cols() As String = {"合计金额"}
        Dim Sumcol As String = "工号"
        Dim jdr_where As String = ""

        Dim SQLreader As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            Dim Gzjs_itemsql As String = ""
            ' Subquery giving the 类别 names whose 项目 is the fixed text; the main query uses it with
            ' NOT IN to drop those items before summing.
            Gzjs_itemsql = "select 类别 as 项目 from 类别 where 项目='只录入不计算的工资项目'"

            SqlStr = "select mx.工号,sum(金额) as 合计金额 from 工资单明细 as mx left join 工资单总表 as zb  on mx.年月=zb.年月   "


            ' Year-month values are compared as text. The zero-padded MM keeps text order the same
            ' as month order: "09月" sorts before "10月", while an unpadded "9月" would sort after
            ' "10月".
            SqlStr &= " where mx.[年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & _
                    "' and mx.[年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"

            SqlStr &= " and 项目 not in (" & Gzjs_itemsql & ")"

            If txtgh.Text <> "" Then
                ' Doubling each single quote keeps the typed text inside the SQL string literal.
                SqlStr &= " and mx.工号='" & Replace(txtgh.Text, "'", "''") & "'"
            End If

            If Me.cmbdjbz.Text <> "" Then
                ' Substring match: any sheet whose 单据备注 contains the text passes.
                SqlStr &= " and  zb.[单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
            End If

            If Me.chkHide0.Checked Then
                ' Here rows with a zero 金额 are dropped before grouping; in Find_sp_hz the same
                ' checkbox filters on the sheet's 合计金额 instead.
                SqlStr &= " and 金额<>0"
            End If

            SqlStr &= " group by mx.工号"

            ' Wraps the grouped query so the employee join and the department filter act on
            ' per-employee totals. The left join keeps a 工号 with no 员工信息 row, and its name comes
            ' back null.
            SqlStr = "select mx.工号,yg.姓名,yg.学历 as 部门,合计金额 from (" & SqlStr & ") as mx left join 员工信息 as yg on mx.工号=yg.工号 "

            If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then
                SqlStr &= " where  yg.学历='" & Replace(cmbbm.Text, "'", "''") & "'"
            End If

            SqlStr &= " order by  mx.[工号] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            ' RunSql fills SQLreader through the argument; the Finally block closes it whether or
            ' not the steps below succeed.
            CNmain.RunSql(SqlStr.ToString, SQLreader)


            Dt = New DataTable
            ' The grid is unbound before CLass_Dgv refills the new table.
            Me.DGV.DataSource = Nothing
            Me.CLass_Dgv.T_Dt = Dt
            Me.CLass_Dgv.T_SQLreader = SQLreader
            Me.CLass_Dgv.T_Dgv = DGV

            Me.CLass_Dgv.T_Sumcol_Text = Sumcol
            Me.CLass_Dgv.T_Sumcol_hjcols = Total_Cols

            Me.CLass_Dgv.T_Add_NO = True
            Me.CLass_Dgv.T_RowHeadersVisible = True
            Me.CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' Reads the reader into T_Dt; this must come before OC_DT_Add_SumRow and OC_Dt_To_Dgv,
            ' which work on that table using the sum settings set above.
            Me.CLass_Dgv.OC_SQLreader_fill_DT()

            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")


            Me.CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

            ' The format is set after binding, because the 合计金额 column exists in DGV only after
            ' OC_Dt_To_Dgv.
            DGV.Columns("合计金额").DefaultCellStyle.Format = "0.00"
        Catch ex As Exception
            ' After the error message, the Finally block still closes the reader, restores the
            ' cursor and closes the progress prompt.
            MsgBox("查找【工资单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(SQLreader) Then
                SQLreader.Close()
            End If

            Me.Cursor = Cursors.Default

            Prompt_Proc_Close()

        End Try
    End Sub

    ''' <summary>
    ''' Sums 金额 per 项目 from 工资单明细 alone, so the 单据备注 filter here applies to the detail table's own
    ''' column. It loads Dt directly, drops items whose Procmode is 0, and orders the rest by their
    ''' position in SysVal_GzjsItem.
    ''' </summary>
    Private Sub Find_sp_tjxm()
        Dim Total_Cols() As String = {"合计金额"}
        Dim Sumcol As String = "项目"
        Dim jdr_where As String = ""

        Dim SQLreader As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = "select 项目,sum(金额) as 合计金额 from 工资单明细 "

            SqlStr &= " where [年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & _
                      "' and [年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"

            If Me.cmbdjbz.Text <> "" Then
                SqlStr &= " and  [单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
            End If

            If Me.chkHide0.Checked Then
                SqlStr &= " and 金额<>0"
            End If

            SqlStr &= " group by 项目"

            SqlStr &= " order by  [项目] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            CNmain.RunSql(SqlStr.ToString, SQLreader)
            Dt = New DataTable
            Dt.Load(SQLreader)

            ' Walks backwards so RemoveAt does not skip rows: going forwards, removing row 2 would
            ' shift row 3 into index 2 and the loop would step past it. Items not found in
            ' SysVal_GzjsItem are kept.
            For i As Integer = Dt.Rows.Count - 1 To 0 Step -1
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If Dt.Rows(i).Item("项目") = SysVal_GzjsItem(j).Name And _
                       SysVal_GzjsItem(j).Procmode = 0 Then
                        Dt.Rows.RemoveAt(i)
                        Exit For
                    End If
                Next
            Next i

            ' 序号 holds each item's index in SysVal_GzjsItem; a row that matches no configured item
            ' keeps DBNull here.
            Dt.Columns.Add("序号", GetType(System.Int32))

            For i As Integer = 0 To Dt.Rows.Count - 1
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If Dt.Rows(i).Item("项目") = SysVal_GzjsItem(j).Name Then
                        Dt.Rows(i).Item("序号") = j
                        Exit For
                    End If
                Next
            Next

            ' Sorts the table's DefaultView by configured position; the order of Dt.Rows itself is
            ' unchanged.
            Dt.DefaultView.Sort = "序号 asc"


            Me.DGV.DataSource = Nothing

            Me.CLass_Dgv.T_Dt = Dt
            Me.CLass_Dgv.T_Dgv = DGV

            Me.CLass_Dgv.T_Sumcol_Text = Sumcol
            Me.CLass_Dgv.T_Sumcol_hjcols = Total_Cols

            Me.CLass_Dgv.T_RowHeadersVisible = True
            Me.CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()


            ' Dt is already loaded, so no reader is given to CLass_Dgv and OC_SQLreader_fill_DT is
            ' not called; T_Add_NO is not set and keeps its value from the last search.
            Call CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Me.CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
            DGV.Columns("合计金额").DefaultCellStyle.Format = "0.00"

            ' Colours each grid row by matching its 项目 cell to a configured item; rows with no
            ' match, such as the sum row, keep the default colour.
            For i As Integer = 0 To DGV.Rows.Count - 1
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If DGV.Rows(i).Cells("项目").Value = SysVal_GzjsItem(j).Name Then
                        Select Case SysVal_GzjsItem(j).Procmode
                            Case 1
                                DGV.Rows(i).DefaultCellStyle.BackColor = Add_Color
                            Case -1
                                DGV.Rows(i).DefaultCellStyle.BackColor = Dec_Color
                            Case 0
                                DGV.Rows(i).DefaultCellStyle.BackColor = GzInput_Color
                        End Select
                        Exit For
                    End If
                Next
            Next i
            ' 序号 is needed only for ordering, so it is taken off the grid after sorting and
            ' colouring.
            DGV.Columns.Remove("序号")

        Catch ex As Exception
            MsgBox("查找【工资单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(SQLreader) Then
                SQLreader.Close()
            End If

            Me.Cursor = Cursors.Default

            Prompt_Proc_Close()

        End Try

    End Sub

    ''' <summary>
    ''' Applies the column permission and hiding rules to DGV. It runs after each binding and after
    ''' the settings dialog, so every layout goes through the same rules.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {}, New String() {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "")

    End Sub
    ''' <summary>
    ''' Lists one row per sheet from 工资单总表 within the range. Its "年月" column is the key that the
    ''' delete and view actions read.
    ''' </summary>
    Private Sub Find_sp_hz()
        Dim Total_Cols() As String = {"合计金额"}
        Dim Sumcol As String = "年月"
        Dim jdr_where As String = ""


        Dim SQLreader As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try

            SqlStr = "select  年月, 合计金额,单据备注,制单人"

            SqlStr &= " from 工资单总表   "
            SqlStr &= " where [年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & _
                    "' and [年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"


            If Me.cmbdjbz.Text <> "" Then
                SqlStr &= " and  [单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
            End If

            If Me.chkHide0.Checked Then
                SqlStr &= " and 合计金额<>0"
            End If


            SqlStr &= " order by [年月]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            CNmain.RunSql(SqlStr.ToString, SQLreader)


            Dt = New DataTable

            Me.DGV.DataSource = Nothing

            Me.CLass_Dgv.T_Dt = Dt
            Me.CLass_Dgv.T_SQLreader = SQLreader
            Me.CLass_Dgv.T_Dgv = DGV

            Me.CLass_Dgv.T_Sumcol_Text = Sumcol
            Me.CLass_Dgv.T_Sumcol_hjcols = Total_Cols

            Me.CLass_Dgv.T_Add_NO = True
            Me.CLass_Dgv.T_RowHeadersVisible = True
            Me.CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            Me.CLass_Dgv.OC_SQLreader_fill_DT()

            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            Me.CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

            DGV.Columns("合计金额").DefaultCellStyle.Format = "0.00"
        Catch ex As Exception
            MsgBox("查找【工资单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(SQLreader) Then
                SQLreader.Close()
            End If

            Me.Cursor = Cursors.Default

            Prompt_Proc_Close()

        End Try


    End Sub
    ''' <summary>
    ''' Builds a grid with one row per employee and month and one decimal column per configured
    ''' item. Total_Cols holds every item name plus "小计"; with 3 items, indexes 0–2 hold the names
    ''' and index 3 holds "小计".
    ''' </summary>
    Private Sub Find_sp_mx()
        Dim Total_Cols(SysVal_GzjsItem.GetUpperBound(0) + 1) As String
        Dim Sumcol As String = "年月"

        For i As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
            Total_Cols(i) = SysVal_GzjsItem(i).Name
        Next

        Total_Cols(SysVal_GzjsItem.GetUpperBound(0) + 1) = "小计"


        Dim SQLreader As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            Dt = New DataTable
            Dt.Columns.Add("序号", GetType(System.Int32))
            Dt.Columns.Add("年月", GetType(System.String))
            Dt.Columns.Add("工号", GetType(System.String))
            Dt.Columns.Add("姓名", GetType(System.String))
            Dt.Columns.Add("用户组", GetType(System.String))

            For i As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                Dt.Columns.Add(SysVal_GzjsItem(i).Name, GetType(System.Decimal))
            Next

            Dt.Columns.Add("小计", GetType(System.Decimal))
            Dt.Columns.Add("备注", GetType(System.String))


            ' The inner query returns one row per stored item amount; the loop below merges them
            ' into one Dt row per 工号 and 年月.
            SqlStr = "select  mx.年月,工号,项目,金额,备注"
            SqlStr &= " from 工资单明细 as mx left join 工资单总表 as zb on mx.年月=zb.年月 "


            SqlStr &= " where mx.[年月] >= '" & DTPrq1.Value.ToString("yyyy年MM月") & _
                     "' and mx.[年月] <= '" & DTPrq2.Value.ToString("yyyy年MM月") & "'"


            If txtgh.Text <> "" Then
                SqlStr &= " and mx.工号='" & Replace(txtgh.Text, "'", "''") & "'"
            End If

            If Me.cmbdjbz.Text <> "" Then
                SqlStr &= " and  zb.[单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
            End If

            If Me.chkHide0.Checked Then
                SqlStr &= " and 金额<>0 "
            End If


            ' Joins employee name and 用户组 after the range, employee and remark filters; the
            ' department filter tests the employee's 学历.
            SqlStr = "select 年月,gzd.工号,yg.姓名,yg.用户组,项目,金额,备注 from (" & SqlStr & ")  as gzd left join 员工信息 as yg on gzd.工号=yg.工号"


            If cmbbm.Text <> "" And cmbbm.Text <> "所有" Then
                SqlStr &= " where yg.学历='" & Replace(cmbbm.Text, "'", "''") & "'"
            End If

            SqlStr &= " order by [年月]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")


            CNmain.RunSql(SqlStr.ToString, SQLreader)

            ' For each reader row, looks for a Dt row with the same 工号 and 年月. If none exists, it
            ' adds one and jumps back to Find_Row, and the rescan then finds the new row and
            ' writes the amount. For example, rows (M, A, X, 100) and (M, A, Y, 20) give a single
            ' Dt row for A in M with X = 100 and Y = 20.
            While SQLreader.Read
Find_Row:
                Dim Flag As Boolean = False
                For Each dr As DataRow In Dt.Rows
                    If dr("工号").ToString = SQLreader("工号") And dr("年月").ToString = SQLreader("年月") Then
                        ' Items with no configured column are skipped, so their amounts do not
                        ' appear.
                        If Check_Dt_ColName_Exist_Flag(Dt, SQLreader("项目")) Then
                            dr.Item(SQLreader("项目")) = OC_DbFiledVal_Ret_DecimalVal(SQLreader("金额"))
                        End If

                        Flag = True
                    End If
                Next

                ' ''新月份新工号
                If Not Flag Then
                    Dim dr As DataRow = Dt.NewRow()

                    ' 序号 is taken before the row is added, so numbering starts at 1.
                    dr("序号") = Dt.Rows.Count + 1
                    dr("年月") = SQLreader("年月")
                    dr("工号") = SQLreader("工号")
                    dr("姓名") = SQLreader("姓名")
                    ' 小计 starts at 0 so the grid pass below can add onto it.
                    dr("小计") = 0.0
                    dr("用户组") = SQLreader("用户组")
                    ' 备注 comes from the first reader row seen for this employee and month.
                    dr("备注") = SQLreader("备注")
                    Dt.Rows.Add(dr)
                    GoTo Find_Row
                End If
            End While

            Me.DGV.DataSource = Nothing


            Me.CLass_Dgv.T_Dt = Dt
            Me.CLass_Dgv.T_Dgv = DGV


            Me.CLass_Dgv.T_Sumcol_Text = Sumcol
            Me.CLass_Dgv.T_Sumcol_hjcols = Total_Cols


            Me.CLass_Dgv.T_Add_NO = True
            Me.CLass_Dgv.T_RowHeadersVisible = True
            Me.CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            Call CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            Me.CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()


            ' Turned off so the header BackColor values set below are actually drawn.
            DGV.EnableHeadersVisualStyles = False


            ' 小计 is the sum of the item cells whose Procmode is not 0, taken from grid values
            ' after binding, so the sum row added by CLass_Dgv gets one too. With X = 100
            ' (Procmode 1) and Z = 5 (Procmode 0), 小计 is 100.
            For Each dr As DataGridViewRow In DGV.Rows
                For i As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If SysVal_GzjsItem(i).Procmode <> 0 Then dr.Cells("小计").Value += OC_DbFiledVal_Ret_DecimalVal(dr.Cells(SysVal_GzjsItem(i).Name).Value)
                Next
            Next

            ' Each configured item column gets centred text, the 0.00 format, a width of 100 and a
            ' header colour by Procmode.
            For i As Integer = 0 To DGV.ColumnCount - 1
                For j As Integer = 0 To SysVal_GzjsItem.GetUpperBound(0)
                    If DGV.Columns(i).Name = SysVal_GzjsItem(j).Name Then
                        DGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DGV.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        DGV.Columns(i).DefaultCellStyle.Format = "0.00"
                        DGV.Columns(i).Width = 100
                        Select Case SysVal_GzjsItem(j).Procmode
                            Case 1
                                DGV.Columns(i).HeaderCell.Style.BackColor = Add_Color
                            Case -1
                                DGV.Columns(i).HeaderCell.Style.BackColor = Dec_Color
                                For Each dr As DataGridViewRow In DGV.Rows
                                    ' For Procmode -1 items, every grid cell in the column is
                                    ' shown negated after 小计 was computed, so a stored 20 displays
                                    ' as -20.
                                    dr.Cells(DGV.Columns(i).Name).Value = OC_DbFiledVal_Ret_DecimalVal(dr.Cells(DGV.Columns(i).Name).Value) * -1
                                Next

                            Case 0
                                DGV.Columns(i).HeaderCell.Style.BackColor = GzInput_Color
                        End Select
                        Exit For
                    End If
                Next
            Next
            ' 小计 is not a configured item, so it gets the same formatting separately.
            DGV.Columns("小计").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("小计").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGV.Columns("小计").DefaultCellStyle.Format = "0.00"
            DGV.Columns("小计").Width = 100

        Catch ex As Exception
            MsgBox("查找【工资单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(SQLreader) Then
                SQLreader.Close()
            End If

            Me.Cursor = Cursors.Default

            Prompt_Proc_Close()

        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are handed to CLass_Dgv by column index.
        Me.CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' Opens the grid settings dialog at the mouse position with the current view's layout
        ' name, then reapplies the column rules.
        Dim dlg As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)

        dlg.Left = MousePosition.X
        dlg.Top = MousePosition.Y

        dlg.ShowDialog()
        dlg.Dispose()
        Check_Qx()

    End Sub

 
    ''' <summary>
    ''' CheckedChanged fires both for the option turning off and for the one turning on; the Checked
    ''' test runs the search once, and Me.Visible stops a search before the form is shown.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then
            Find_sp()
        End If
    End Sub

    Private Sub Optdispmode_djmx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_djmx.CheckedChanged
        If Me.Visible And Optdispmode_djmx.Checked Then
            Find_sp()
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tjyg.CheckedChanged
        If Me.Visible And Optdispmode_tjyg.Checked Then
            Find_sp()
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tjxm.CheckedChanged
        If Me.Visible And Optdispmode_tjxm.Checked Then
            Find_sp()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the sheets whose "年月" values come from the selected rows, renumbers the grid, then
    ''' searches again to show what remains.
    ''' </summary>
    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim sel_djbh() As String = {}
        If Select_Dgv_Rows(Me.DGV, "年月", sel_djbh, False, False, True, False) = True Then
            Ywdj_Del(sel_djbh, "工资单", False, True, True)

            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)

            Call Find_sp()
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Gives each view its own layout key, such as "&lt;form name&gt;.&lt;grid name&gt;.统计项目"; it
    ''' returns "" when no option is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked Then

            Return Me.Name & "." & DGV.Name & ".单据"

        ElseIf Optdispmode_tjyg.Checked Then

            Return Me.Name & "." & DGV.Name & ".统计员工"

        ElseIf Optdispmode_tjxm.Checked Then

            Return Me.Name & "." & DGV.Name & ".统计项目"

        ElseIf Optdispmode_djmx.Checked Then

            Return Me.Name & "." & DGV.Name & ".明细"
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Allows an action only in the per-sheet view, where each row is one sheet; the other views
    ''' show totals or merged rows.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_dj.Checked = False Then
            MessageBox.Show("当前是在汇总方式，不可以做此项操作！")
            Return False
        End If

        Return True
    End Function

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click

        If Check_Btn_Allow() = False Then Exit Sub

        Dim djbh As String = ""
        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        ' The "年月" value is the sheet number passed to Ywdj_Look_DJ.
        djbh = Me.DGV.CurrentRow.Cells("年月").Value.ToString

        Ywdj_Look_DJ(djbh, "工资单", False, "", False)
    End Sub

    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click

        ' Opens the sheet editor in "新增" state, disposes it without showing it if that state
        ' cannot be set, and after a shown editor closes, searches again to refresh the list.
        Dim Dlg As New frmyw_yg_gzd(True)
        If Dlg Is Nothing OrElse Dlg.IsDisposed Then
            Exit Sub
        End If

        If Dlg.Set_Window_Work_State("新增") = False Then
            Dlg.Dispose()
            Exit Sub
        End If

        Dlg.ShowDialog()
        Dlg.Dispose()

      
        Call Find_sp()

    End Sub

    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        ' Goes through the same per-sheet check as the view button, which checks again itself.
        If Check_Btn_Allow() = False Then Exit Sub
        btnlook_Click(DGV, e)
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' A right click passes the screen mouse position and the "工资单" sheet type to the
            ' shared grid context handler.
            proc_dgv_mouse_right(sender, e, Control.MousePosition, "工资单")

        End If
    End Sub


End Class
