''' <summary>
''' Lists production flow documents that are not voided, are audited and are not finished, and
''' spreads each document's per-process progress across a wide grid that can be viewed, printed and
''' opened. Find_sp_scgx builds the header query from the filter controls and loads it into Dt. It
''' then adds nine columns for every name in SysVal_scgx_name, fills them from one flow query per
''' document, binds the table through CLass_Dgv and groups each process's nine columns under a
''' spanned header. After that it removes rows with no used process, Dispitem applies the column
''' choices of ContextMenuStrip_dispitem, and Disp_Dgv_Style numbers the rows and colors each
''' process block by its state. disp_colname_save stores the unchecked menu items in
''' LOC_str_scjhb_hide_colname and passes them to write_gsxx_simp_para, and disp_colname_load reads
''' them back into the menu when the form loads. The constructor checks the 生产流程表_查看单据 permission
''' and closes the form when the check fails.
''' </summary>
Public Class frmyw_scjhb
    ''' <summary>
    ''' Reused on every search: its T_ properties are reassigned each time before OC_Dt_To_Dgv binds
    ''' the new table.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Shared by the header query and the per-document flow queries, so it is overwritten inside
    ''' the row loop once the header query has run.
    ''' </summary>
    Private SqlStr As String
    ''' <summary>
    ''' Replaced by a new table on every search, so nothing from a previous result carries over.
    ''' </summary>
    Private Dt As New DataTable

    ''' <summary>
    ''' When the view permission check fails, the form asks to close and the rest of the constructor
    ''' is skipped.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        '检查权限
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产流程表_查看单据", True, "") Then
            Me.Close()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Builds a comma list of the texts of the unchecked menu items and stores it. For example, if
    ''' 类别 and 工艺1 are unchecked, "类别,工艺1," becomes "类别,工艺1" after the trailing comma is trimmed. If
    ''' every item is checked, the stored value is empty.
    ''' </summary>
    Private Sub disp_colname_save()
        Dim str_return As String
        str_return = ""
        Dim tsmi As ToolStripMenuItem

        For Each tsmi In ContextMenuStrip_dispitem.Items
            If Not tsmi.Checked Then
                str_return = str_return & tsmi.Text & ","
            End If
        Next
        str_return = str_return.TrimEnd(","c)
        LOC_str_scjhb_hide_colname = str_return
        write_gsxx_simp_para("LOC_str_scjhb_hide_colname", LOC_str_scjhb_hide_colname)
    End Sub

    ''' <summary>
    ''' Inverse of disp_colname_save: an item is unchecked only if its text matches an entry in the
    ''' saved list, and every other item is checked. A saved value with no commas gives a single
    ''' entry, so at most one item is unchecked.
    ''' </summary>
    Private Sub disp_colname_load()
        Dim tempstrarr() As String
        Dim i As Integer
        Dim tsmi As ToolStripMenuItem
        Dim Flag_found As Boolean
        tempstrarr = LOC_str_scjhb_hide_colname.Split(","c)
        For Each tsmi In ContextMenuStrip_dispitem.Items
            Flag_found = False
            For i = 0 To tempstrarr.GetUpperBound(0)
                If tsmi.Text = tempstrarr(i) Then
                    tsmi.Checked = False
                    Flag_found = True
                End If
            Next
            If Not Flag_found Then
                tsmi.Checked = True
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sets both date ranges to the report default, fills the process and status combos, and
    ''' restores the menu check states before any search. Dispitem can then apply those states to
    ''' the first result.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        dtpjhrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        dtpjhrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        Call Fill_scgx(cmbscgx, False)
        Call Fill_Sczt(cmbgxzt, True, False)
        txtcpbh.Text = ""
        Txtscrwd_djbh.Text = ""

        '绑定生产工序流程
        Call Fill_scgx(CmbCur_scgx, False)

        Call disp_colname_load()

    End Sub
    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        '设置表格名称
        If DGV.DataSource Is Nothing Then
            MessageBox.Show("请先列出生产流程表！")
            Return
        End If

        Dim strcolhead() As String
        Dim i As Integer
        ' Headers from column 13 onward are saved and replaced by their column Names while the
        ' print dialog is open. The per-process columns all share short labels such as 使用, but
        ' their Names, like "<process>_生产状态", tell them apart in print. Entries of strcolhead
        ' below index 13 stay unused.
        Dim start_index As Integer = 13
        Dim end_index As Integer = DGV.Columns.Count - 1
        ReDim strcolhead(end_index)
        For i = start_index To end_index
            strcolhead(i) = DGV.Columns(i).HeaderText
            DGV.Columns(i).HeaderText = DGV.Columns(i).Name

        Next


        Dim frmx As New frmprndgv(DGV, Get_Tab_Dgv_Name, LBmain.Text, "")
        ' Skips the dialog when the print form has already been disposed during its construction.
        If frmx Is Nothing OrElse frmx.IsDisposed Then
            Exit Sub
        End If
        frmx.ShowDialog()
        frmx.Dispose()

        ' Puts back the header texts saved above, once the dialog has closed.
        For i = start_index To end_index
            DGV.Columns(i).HeaderText = strcolhead(i)
        Next


    End Sub
    ''' <summary>
    ''' When Set_Flag is True, gives the eight data columns of each process (not _使用) plain Chinese
    ''' labels. When False, resets them to their column Names. Each column looked up by name must
    ''' exist in DGV.
    ''' </summary>
    Private Sub Dgv_Col_HeaderText(ByVal Set_Flag As Boolean)
        Dim i As Integer

        If Set_Flag Then
            '设置HEADERTEXT中文，便于打印
            For i = 0 To SysVal_scgx_name.GetUpperBound(0)
                DGV.Columns(SysVal_scgx_name(i) & "_生产状态").HeaderText = "生产状态"
                DGV.Columns(SysVal_scgx_name(i) & "_到达合格数量").HeaderText = "到达合格数量"
                DGV.Columns(SysVal_scgx_name(i) & "_到达不合格数量").HeaderText = "到达不合格数量"
                DGV.Columns(SysVal_scgx_name(i) & "_到达时间").HeaderText = "到达时间"
                DGV.Columns(SysVal_scgx_name(i) & "_完成合格数量").HeaderText = "完成合格数量"
                DGV.Columns(SysVal_scgx_name(i) & "_完成不合格数量").HeaderText = "完成不合格数量"
                DGV.Columns(SysVal_scgx_name(i) & "_完成时间").HeaderText = "完成时间"
                DGV.Columns(SysVal_scgx_name(i) & "_备注").HeaderText = "备注"
            Next
        Else
            '把各工序列的表头文字设置为原来的字段
            For i = 0 To SysVal_scgx_name.GetUpperBound(0)
                DGV.Columns(SysVal_scgx_name(i) & "_生产状态").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_生产状态").Name
                DGV.Columns(SysVal_scgx_name(i) & "_到达合格数量").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_到达合格数量").Name
                DGV.Columns(SysVal_scgx_name(i) & "_到达不合格数量").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_到达不合格数量").Name
                DGV.Columns(SysVal_scgx_name(i) & "_到达时间").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_到达时间").Name
                DGV.Columns(SysVal_scgx_name(i) & "_完成合格数量").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_完成合格数量").Name
                DGV.Columns(SysVal_scgx_name(i) & "_完成不合格数量").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_完成不合格数量").Name
                DGV.Columns(SysVal_scgx_name(i) & "_完成时间").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_完成时间").Name
                DGV.Columns(SysVal_scgx_name(i) & "_备注").HeaderText = DGV.Columns(SysVal_scgx_name(i) & "_备注").Name
            Next

        End If
    End Sub

    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles Btnfind.Click
        Call Find_sp()
    End Sub
    ''' <summary>
    ''' Public entry point for a search. Check_Start_Find_Condition always returns True, so the
    ''' search always runs.
    ''' </summary>
    Public Sub Find_sp()
        If Not Check_Start_Find_Condition() Then
            Return
        End If
        Call Find_sp_scgx()
    End Sub
    Private Function Check_Start_Find_Condition() As Boolean
        Check_Start_Find_Condition = True

    End Function

    Private Sub Find_sp_scgx()
        Dim Total_Sumcol_Text As String
        ' These two settings are handed to CLass_Dgv below as its sum-column text and its totals
        ' columns.
        Total_Sumcol_Text = "产品名称"
        Dim Total_hj_Cols() As String = {"数量"}
        Dim str_shuzi As String
        Dim dr_sp As OleDb.OleDbDataReader
        Dim i, j As Integer
        Dim Dr As DataRow
        Dim cpbh As String
        Dim danju_bh As String
        str_shuzi = ""
        dr_sp = Nothing
        ' The wait cursor and the progress prompt are both reset in Finally, whether the search
        ' succeeds or fails.
        Me.Cursor = Cursors.WaitCursor
        Try
            '取生产流程表的主要指标：生产数量、交货日期、当前工序等.

            SqlStr = "select dj.单据编号, dj.日期 ,dj.交货日期"
            ' Aliases 合计数量 as 生产数量 and 生产状态 as 当前工序. These names become the grid's column names
            ' for those values.
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr = SqlStr & ",dj.合计数量 as 生产数量, dj.生产状态 as 当前工序"
            SqlStr = SqlStr & ",单据备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性,工艺1,工艺2,工艺3,工艺4,工艺5"
            SqlStr = SqlStr & " from [业务单据] as dj   "
            ' The document's 单位编号 holds the product code here. The same field is matched against
            ' the product filters below.
            SqlStr = SqlStr & " left join 产品信息 on dj.[单位编号]=产品信息.产品编号 "
            ' Base filter: not voided, audited, and 单据状态 not '已完成'. Every optional condition is
            ' appended after it with AND.
            SqlStr = SqlStr & " where dj.[作废]= False and 已审核=true and 单据状态 <>'已完成'"

            If chkzdrq.Checked Then
                ' Both date bounds are inclusive because the condition uses BETWEEN, and each
                ' bound is formatted with OC_format_DateTime.
                SqlStr = SqlStr & " and dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            If chkjhrq.Checked Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            If CmbCur_scgx.Text <> "" Then
                ' Single quotes are doubled before the text is embedded, so the literal stays
                ' intact. For example, O'K becomes 'O''K'.
                SqlStr = SqlStr & " and dj.生产状态='" & Replace(CmbCur_scgx.Text, "'", "''") & "'"
            End If

            '业务类型='生产流程表'
            SqlStr = SqlStr & " and  业务类型='生产流程表'"

            '产品编号
            If txtcpbh.Text <> "" Then
                ' Substring match: entering A1 also matches product codes such as XA12.
                SqlStr = SqlStr & " and dj.[单位编号] like '%" & Replace(txtcpbh.Text, "'", "''") & "%'"
            End If

            '单据编号
            If txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and dj.[单据编号] like '%" & Replace(txtdjbh.Text, "'", "''") & "%'"
            End If


            '生产任务单_单据编号
            If Txtscrwd_djbh.Text <> "" Then
                ' Exact match, unlike the partial matches on the product code and document number.
                SqlStr = SqlStr & " and dj.[生产任务单_单据编号] = '" & Replace(Txtscrwd_djbh.Text, "'", "''") & "'"
            End If

            '产品名称
            If txtcpmc.Text <> "" Then
                Dim str_sql_cpbh As String
                '产品编号
                str_sql_cpbh = "select 产品编号 from 产品信息 where 产品名称 like '%" & Replace(txtcpmc.Text, "'", "''") & "%'"
                ' Name filter through a subquery: it keeps documents whose product code belongs to
                ' any product whose name contains the text.
                SqlStr = SqlStr & " and dj.[单位编号] in (" & str_sql_cpbh & ")"
            End If

            If cmbscgx.Text <> "" Then
                Dim str_sql_scgx As String
                '注意单据编号，按照条件查询，会出现重复的情况。用子查询，先查询出一个不重复的种类表
                str_sql_scgx = "select 单据编号  from 业务单据生产工序流程 where 生产工序='" & Replace(cmbscgx.Text, "'", "''") & "'"
                ' The status filter cmbgxzt takes effect only when a process is chosen in cmbscgx.
                ' On its own it is ignored.
                If cmbgxzt.Text <> "" Then
                    str_sql_scgx = str_sql_scgx & " and 生产状态='" & Replace(cmbgxzt.Text, "'", "''") & "'"
                End If
                SqlStr = SqlStr & " and  dj.单据编号 in (" & str_sql_scgx & ")"
            End If


            SqlStr = SqlStr & " order by dj.[单据编号] "

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' RunSql fills dr_sp by reference, since dr_sp is still Nothing when the call is made
            ' and is read right afterwards.
            CNmain.RunSql(SqlStr.ToString(), dr_sp)

            Dt = New DataTable
            Dt.Load(dr_sp)
            '建Dt的全部工序的各自列
            For i = 0 To SysVal_scgx_name.GetUpperBound(0)
                Dt.Columns.Add(SysVal_scgx_name(i) & "_使用", GetType(Boolean))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_生产状态", GetType(String))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_到达合格数量", GetType(Decimal))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_到达不合格数量", GetType(Decimal))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_到达时间", GetType(String))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_完成合格数量", GetType(Decimal))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_完成不合格数量", GetType(Decimal))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_完成时间", GetType(String))
                Dt.Columns.Add(SysVal_scgx_name(i) & "_备注", GetType(String))
            Next
            '设置缺省值
            For Each Dr In Dt.Rows
                For j = 0 To SysVal_scgx_name.GetUpperBound(0)
                    Dr(SysVal_scgx_name(j) & "_使用") = False
                Next
            Next

            For i = 0 To Dt.Rows.Count - 1
                '取每张单据的工序完成情况
                danju_bh = Dt.Rows(i)("单据编号").ToString
                cpbh = Dt.Rows(i)("产品编号").ToString
                ' One extra query runs for each document row. The reader is closed before each
                ' reuse because the same variable is rebound.
                SqlStr = "select * from 业务单据生产工序流程 where 单据编号='" & Replace(danju_bh, "'", "''") & "'"
                If Not IsNothing(dr_sp) Then dr_sp.Close()
                CNmain.RunSql(SqlStr, dr_sp)

                Do While dr_sp.Read
                    ' Flow rows whose 生产工序 is not in SysVal_scgx_name have no columns in Dt and
                    ' are skipped.
                    If Not MyProg.Mdl_公共子程序.Check_Dt_ColName_Exist_Flag(Dt, dr_sp("生产工序") & "_使用") Then
                        Continue Do
                    End If
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_使用") = True
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_生产状态") = dr_sp("生产状态").ToString
                    ' Quantities are copied as they are, so a database null stays DBNull. Status,
                    ' times and remarks are turned into strings.
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_到达合格数量") = dr_sp("到达合格数量")
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_到达不合格数量") = dr_sp("到达不合格数量")
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_到达时间") = dr_sp("到达时间").ToString
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_完成合格数量") = dr_sp("完成合格数量")
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_完成不合格数量") = dr_sp("完成不合格数量")
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_完成时间") = dr_sp("完成时间").ToString
                    Dt.Rows(i).Item(dr_sp("生产工序") & "_备注") = dr_sp("备注").ToString
                Loop
            Next
            '生成序号列
            Dt.Columns.Add("序号", GetType(Integer))
            ' Moved to the front and left empty here; Disp_Dgv_Style fills it after rows have been
            ' removed.
            Dt.Columns("序号").SetOrdinal(0)

            ' The old binding is dropped before CLass_Dgv binds the new table.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Total_Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Total_hj_Cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            '用于判断是否启用自动控制
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            Call CLass_Dgv.OC_Dt_To_Dgv()

            Call Check_Qx()

            ' A fixed header height leaves room for the spanned process title above each column
            ' label. Spans from the previous search are cleared first.
            DGV.ColumnHeadersHeight = 70
            DGV.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DGV.ClearSpanInfo()

            Dim cur_scgx_name As String
            ' Each block's first column still has its default header, such as "<process>_使用", when
            ' this loop runs. The part before the first underscore becomes the span title. With
            ' two processes, i takes the values 23 and 32 and covers columns 23 to 40. A process
            ' name that contains an underscore shows only its first part in the title.
            For i = 23 To DGV.Columns.Count - 1 Step 9
                cur_scgx_name = DGV.Columns(i).HeaderText
                Call DGV.AddSpanHeader(i, 9, "【" & cur_scgx_name.Split("_"c)(0) & "】")
                DGV.Columns(i).HeaderText = "使用"
                DGV.Columns(i + 1).HeaderText = "生产状态"
                DGV.Columns(i + 2).HeaderText = "到达合格"
                DGV.Columns(i + 3).HeaderText = "到达不合格"
                DGV.Columns(i + 4).HeaderText = "到达时间"
                DGV.Columns(i + 5).HeaderText = "完成合格"
                DGV.Columns(i + 6).HeaderText = "完成不合格"
                DGV.Columns(i + 7).HeaderText = "完成时间"
                DGV.Columns(i + 8).HeaderText = "备注"
            Next

            '隐藏不需要的列
            DGV.Columns("日期").Visible = False
            DGV.Columns("单据备注").Visible = False
            DGV.Columns("货架号").Visible = False
            DGV.Columns("材质").Visible = False
            DGV.Columns("品牌").Visible = False
            DGV.Columns("产地").Visible = False
            DGV.Columns("产品状态").Visible = False
            DGV.Columns("其它属性").Visible = False

            '对于A中工序全部不使用的，删除相关行
            Dim Flag_exist_used As Boolean
            ' Walks backward so that RemoveAt never shifts a row that has not been checked yet. A
            ' row stays at the first process whose _使用 is True. If SysVal_scgx_name is empty,
            ' every row is removed.
            For i = DGV.Rows.Count - 1 To 0 Step -1
                Flag_exist_used = False
                For j = 0 To SysVal_scgx_name.GetUpperBound(0)
                    Flag_exist_used = CType(DGV.Rows(i).Cells(SysVal_scgx_name(j) & "_使用").Value, Boolean)
                    If Flag_exist_used Then
                        '说明有一个字段使用
                        Exit For
                    End If
                Next
                If Not Flag_exist_used Then
                    DGV.Rows.RemoveAt(i)
                End If
            Next
            ' Rows are removed before Disp_Dgv_Style runs, so the 序号 numbering has no gaps.
            Call Dispitem()
            '安照数据库值设置cell的值的背景色
            Call Disp_Dgv_Style()

        Catch ex As Exception
            ' Any failure in the query, the flow loop or the binding ends up here, and the grid
            ' may be left partly set up.
            MsgBox("查找【生产流程表】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(dr_sp) Then
                dr_sp.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Numbers the rows 1 to n in their current display order, then colors the nine cells of each
    ''' process block. Colors come from the legend labels lbnouse, lbend and lbscing, so the cells
    ''' always match the legend.
    ''' </summary>
    Private Sub Disp_Dgv_Style()
        Dim i As Integer
        '设置序号,从1开始
        For i = 0 To DGV.Rows.Count - 1
            DGV.Rows(i).Cells("序号").Value = i + 1
        Next

        For Each dr As DataGridViewRow In DGV.Rows

            '设置表格里面当前工序的颜色
            For i = 0 To SysVal_scgx_name.GetUpperBound(0)
                Dim cur_cor As Color = Color.White
                ' An unused process gets the lbnouse color. A used one gets lbend for 已完成, lbscing
                ' for 生产中, and otherwise stays White.
                If dr.Cells(SysVal_scgx_name(i) & "_使用").Value = False Then
                    '产品的该工序没有使用
                    cur_cor = lbnouse.BackColor
                Else
                    If dr.Cells(SysVal_scgx_name(i) & "_生产状态").Value = "已完成" Then
                        cur_cor = lbend.BackColor
                    End If
                    If dr.Cells(SysVal_scgx_name(i) & "_生产状态").Value = "生产中" Then
                        cur_cor = lbscing.BackColor
                    End If
                End If

                ' White means no rule matched, so those cells keep whatever style they already
                ' had.
                If cur_cor <> Color.White Then
                    dr.Cells(SysVal_scgx_name(i) & "_使用").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_生产状态").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_到达合格数量").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_到达不合格数量").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_到达时间").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_完成合格数量").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_完成不合格数量").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_完成时间").Style.BackColor = cur_cor
                    dr.Cells(SysVal_scgx_name(i) & "_备注").Style.BackColor = cur_cor
                End If
            Next
        Next
        ' Freezing column 5 freezes every column to its left as well. That covers 序号 through 产品名称
        ' (indices 0 to 5); the other option freezes through 当前工序 at index 10. The two checkboxes
        ' are kept mutually exclusive by their handlers.
        If chkfixcol_cp.Checked Then
            '固定前6列左边的产品列
            If DGV.Columns.Count > 6 Then
                DGV.Columns(5).Frozen = True
            End If
        End If
        If chkfixcol_gx.Checked Then
            If DGV.Columns.Count > 11 Then
                DGV.Columns(10).Frozen = True
            End If
        End If


    End Sub

    Private Sub Check_Qx()
        '控制各员工能看的客户
        Call MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {}, New String() {})
        Call MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "")
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick

    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the selected document in view mode. Check_Btn_Allow always returns True.
    ''' </summary>
    Private Sub btnlook_Click(sender As System.Object, e As System.EventArgs) Handles btnlook.Click
        '查看单据
        Dim djbh As String
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        djbh = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        '取得单据编号
        djbh = DGV.CurrentRow.Cells("单据编号").Value

        ' An empty 单据编号 is treated as no usable row having been selected from a search.
        If djbh = "" Then
            MessageBox.Show("请先点击按钮【查找】进行筛选，再做此操作！")
            Exit Sub
        End If
        '查看单据
        Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "生产流程表", False, "查看", False)
    End Sub
    ''' <summary>
    ''' Gives "&lt;form name&gt;.&lt;grid name&gt;.生产工序". CLass_Dgv and the print form both receive
    ''' this same key.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        Return Me.Name & "." & DGV.Name & ".生产工序"
    End Function
    Private Function Check_Btn_Allow() As Boolean
        Check_Btn_Allow = True
    End Function

    ''' <summary>
    ''' While the picture checkbox is on, every cell click creates a new Class_SP and passes the
    ''' grid to lookdocpic.
    ''' </summary>
    Private Sub DGV_CellMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        If chkdisp_pic.Checked Then
            Dim Cls_x As Class_SP = New Class_SP
            Cls_x.lookdocpic(DGV, False)
        End If
    End Sub

    ''' <summary>
    ''' Also handles a double click on the grid, and passes the current row's 单据编号 to the
    ''' progress-management menu routine.
    ''' </summary>
    Private Sub Btnchgscgx_Click(sender As System.Object, e As System.EventArgs) Handles Btnchgscgx.Click, DGV.DoubleClick
        '更改生产进度
        Dim str_scdm As String
        str_scdm = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        '取得单据代码
        str_scdm = DGV.CurrentRow.Cells("单据编号").Value

        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_产品生产流程表_进度管理(str_scdm)

    End Sub

    ''' <summary>
    ''' Pressing Enter in either combo moves focus to the next control in tab order.
    ''' </summary>
    Private Sub cmbgxzt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbscgx.KeyDown, cmbgxzt.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_cpbh.Click
        Dim strarr() As String
        ' Only the first returned code is used, and the text stays unchanged when Nothing comes
        ' back.
        strarr = MyProg.Mdl_公共子程序.Select_cpbh("单选", txtcpbh.Text)
        If Not IsNothing(strarr) Then
            txtcpbh.Text = strarr(0)
        End If
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' The text box is overwritten with whatever the selector returns.
        Txtscrwd_djbh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnSelect_djbh_Click_1(sender As System.Object, e As System.EventArgs) Handles BtnSelect_djbh.Click
        txtdjbh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产流程表")
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so numbering and coloring run again to follow the new order.
    ''' </summary>
    Private Sub DGV_Sorted(sender As Object, e As System.EventArgs) Handles DGV.Sorted
        Disp_Dgv_Style()
    End Sub

    ''' <summary>
    ''' Each of these items' Text equals a grid column name. Its check state is flipped and saved
    ''' even before any search, and Dispitem applies it to the next result.
    ''' </summary>
    Private Sub 单据编号ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 类别ToolStripMenuItem.Click, 单据编号ToolStripMenuItem.Click, 交货日期ToolStripMenuItem.Click, 工艺1ToolStripMenuItem.Click, 工艺2ToolStripMenuItem.Click, 工艺3ToolStripMenuItem.Click, 工艺4ToolStripMenuItem.Click, 工艺5ToolStripMenuItem.Click, 规格型号ToolStripMenuItem.Click

        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        Call disp_colname_save()


        '设置或不设置显示项目
        If DGV.DataSource Is Nothing Then
            Exit Sub
        End If
        Dim src_str As String = ""
        src_str = CType(sender, ToolStripMenuItem).Text

        DGV.Columns(src_str).Visible = CType(sender, ToolStripMenuItem).Checked

    End Sub

    ''' <summary>
    ''' Each of these items' Text is a per-process field suffix. For example, 生产状态 toggles the
    ''' "&lt;process&gt;_生产状态" column of every process at once.
    ''' </summary>
    Private Sub 生产状态ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 完成时间ToolStripMenuItem.Click, 完成不合格数量ToolStripMenuItem.Click, 完成合格数量ToolStripMenuItem.Click, 生产状态ToolStripMenuItem.Click, 到达不合格数量ToolStripMenuItem.Click, 到达合格数量ToolStripMenuItem.Click, 到达时间ToolStripMenuItem.Click, 备注ToolStripMenuItem.Click
        '设置或不设置显示项目
        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        Call disp_colname_save()
        '设置或不设置显示项目
        If IsNothing(DGV.DataSource) Then
            Exit Sub
        End If

        Dim src_str As String = ""
        src_str = CType(sender, ToolStripMenuItem).Text

        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & src_str).Visible = CType(sender, ToolStripMenuItem).Checked
        Next

    End Sub
    ''' <summary>
    ''' Reapplies every menu item's check state to the grid, which puts back visibility on the
    ''' columns it covers. It then may hide whole process blocks. Header-field items name a column
    ''' directly; process-field items name a suffix applied to every process.
    ''' </summary>
    Private Sub Dispitem()
        Dim tsi As ToolStripMenuItem
        '设置或不设置显示项目
        If DGV.DataSource Is Nothing Then
            Exit Sub
        End If

        tsi = 类别ToolStripMenuItem
        Dim i As Integer
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 工艺1ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 工艺2ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 工艺3ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 工艺4ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 工艺5ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 单据编号ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 规格型号ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 交货日期ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(tsi.Text).Visible = tsi.Checked
        Next


        tsi = 生产状态ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 到达合格数量ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 到达不合格数量ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next

        tsi = 到达时间ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 完成合格数量ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 完成不合格数量ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 完成时间ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        tsi = 备注ToolStripMenuItem
        For i = 0 To SysVal_scgx_name.GetUpperBound(0)
            DGV.Columns(SysVal_scgx_name(i) & "_" & tsi.Text).Visible = tsi.Checked
        Next


        '隐藏所有工序，都是不使用或者是已完成的工序列
        If chkhide_nouse_or_wc.Checked Then
            For i = 0 To SysVal_scgx_name.GetUpperBound(0)
                Dim B_all_hide As Boolean = True
                '控制全面不出现不使用或者是已完成的情况
                For j = 0 To DGV.Rows.Count - 1
                    Dim B_tj1 As Boolean = True
                    Dim B_tj2 As Boolean = True
                    ' The _使用 cells were all filled with a Boolean earlier, so Not always has a
                    ' value to work on.
                    B_tj1 = Not DGV.Rows(j).Cells(SysVal_scgx_name(i) & "_使用").Value
                    If DGV.Rows(j).Cells(SysVal_scgx_name(i) & "_生产状态").Value.ToString = "已完成" Then
                        B_tj2 = True
                    Else
                        B_tj2 = False
                    End If
                    If B_tj1 Then
                        '说明没使用
                        Continue For
                    End If
                    If B_tj2 Then
                        '说明已完成
                        Continue For
                    End If
                    '同时没有控制意味着不能隐藏
                    B_all_hide = False
                    Exit For
                Next

                If B_all_hide Then
                    DGV.Columns(SysVal_scgx_name(i) & "_使用").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_生产状态").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_到达合格数量").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_到达不合格数量").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_到达时间").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_完成合格数量").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_完成不合格数量").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_完成时间").Visible = False
                    DGV.Columns(SysVal_scgx_name(i) & "_备注").Visible = False
                End If

            Next

        End If


    End Sub

    Private Sub bntdispitem_Click(sender As System.Object, e As System.EventArgs) Handles bntdispitem.Click
        ' Pops up the column-choice menu at the current cursor position.
        ContextMenuStrip_dispitem.Show(MousePosition)
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only the right button is handled, and the work is delegated to the shared grid
            ' routine.
            Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub

    Private Sub chkfixcol_cp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkfixcol_cp.CheckedChanged
        ' Setting the other box raises its handler, which writes back the value this box already
        ' holds. CheckedChanged fires only on an actual change, so the chain stops there.
        chkfixcol_gx.Checked = Not chkfixcol_cp.Checked
    End Sub

    Private Sub chkfixcol_gx_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkfixcol_gx.CheckedChanged
        ' Mirror of the handler above: only one of the two freeze options can be on at a time.
        chkfixcol_cp.Checked = Not chkfixcol_gx.Checked
    End Sub

End Class
