' Searches the database for outsourced-processing receipt documents (业务类型 '外加工验收单') and shows them
' in DGV in one of three modes: one row per document (Find_sp_hz), one row per detail line
' (Find_sp_mx), or one row per product with summed quantities (Find_sp_tj). Each search builds its
' SQL text from the filter controls, loads the result into a DataTable and hands it to CLass_Dgv,
' which adds a totals row and binds the grid. When Set_Window_Work_State gets "单选", the form works
' as a picker: the action buttons are hidden and Ret_djbh fills Select_djbh for the caller.
' Approve, unapprove, void, cancel-void and delete act on the selected rows through frmyw_wjgys or
' shared helpers, and then run the search again with Find_sp("sql").
Imports System.Data.OleDb
Public Class frmyw_wjgys_find

    ''' <summary>
    ''' Shared grid helper. Each search mode sets its table, grid, totals columns and layout name
    ''' again, and header sorting and row renumbering go through the same instance.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the most recently built query text. Each search mode overwrites it, and "Me.SqlStr"
    ''' and "SqlStr" are the same field.
    ''' </summary>
    Private SqlStr As String
    Private Dt As New DataTable
    ''' <summary>
    ''' Document numbers the caller reads after DialogResult OK. Ret_djbh fills them, and the array
    ''' stays parallel by index with Select_rq.
    ''' </summary>
    Public Select_djbh() As String
    '选择出来的单据日期
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of either optdjtype_zsd or optdjtype_ydd, and is assigned through the
    ''' Cur_Find_DJ_TYPE property so the button visibility follows it.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    '进入界面时候的工作状态，单选或者浏览
    Private Work_State_str As String = ""
    '查找商品的窗体是否打开了
    Private Find_SP_Window_FLag As Boolean = False
    '从外部传入的sql查询字符串
    Private _Outform_in_Sqlstr As String = ""

    Public Sub New()

        Call InitializeComponent()

        ' If the view permission check fails, the constructor closes the form and returns before
        ' anything else runs.
        If Not OC_Check_Ygqx("外加工验收单_查看单据", True, "") Then Me.Close() : Exit Sub
    End Sub

    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Passing the current flag back through the property setter redraws the button text and
        ' panel height each time the form becomes active.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub



    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the product-filter panel between shown and hidden. The setter then
        ' redraws the layout.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Setting the flag stores it and redraws the panel. The search methods read the field directly
    ''' to decide whether UC_find_windows_sp1.Get_SQLstr() is added to the query.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Set(ByVal value As Boolean)


            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
        Get


            Return Find_SP_Window_FLag
        End Get
    End Property


    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the search panel tall enough to show the product filter control whenever that
        ' control changes size.
        Me.Pan_find.Height = Me.UC_find_windows_sp1.Height + Me.UC_find_windows_sp1.Top

    End Sub

    Private Sub Find_SP_Windows_Disp()

        ' When collapsed, the search panel shrinks to the height of the document filter area
        ' Pandj, which hides the product filter.
        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            Me.Pan_find.Height = Me.Pandj.Height

        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = Me.UC_find_windows_sp1.Top + Me.UC_find_windows_sp1.Height
        End If
    End Sub
    '窗体目前显示的查询出来的单据类型
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            ' The approved-document branch. Void and cancel-void are both enabled by the same
            ' permission key, and the delete and approve buttons are hidden.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                '正式单的功能按键，存为待审核单，作废，撤销作废
                btndelydd.Visible = False
                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                btndj_cxzf.Enabled = OC_Check_Ygqx("外加工验收单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("外加工验收单_正式单_作废", False, "")

                BtnCxsh.Visible = OC_Check_Ygqx("外加工验收单_存为待审核单", False, "")
            Else
                '待审核单的功能按键，存为正式单，删除
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("外加工验收单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("外加工验收单_待审核单_删除", False, "")

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False

            End If

            '如果是单选模式，把功能关闭
            If Work_State_str = "单选" Then
                btnlook.Visible = False
                btndelydd.Visible = False
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnChg.Visible = False
                BtnDjsh.Visible = False
                BtnCxsh.Visible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' 设置窗体的工作状态，一般用于选择单据的时候
    ''' </summary>
    ''' <param name="_Work_State_str">工作状态，单选时为【单选】，浏览时参数为空</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        ' The state must be stored before Cur_Find_DJ_TYPE is assigned below, because the property
        ' setter reads Work_State_str to hide the buttons.
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                Me.BtnSelect_djbh.Visible = True
                ' Full-row selection makes clicked rows appear in DGV.SelectedRows, which is the
                ' first thing Ret_djbh reads.
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select

        ' The assignment runs the property setter, so the button visibility is worked out again
        ' for the new work state.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        Return True
    End Function

    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles DTPrq1.KeyDown, DTPrq2.KeyDown, Txtdjbh.KeyDown, CmbDjState.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, chkyxrq.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown
        ' Enter moves focus to the next control in tab order, so the filters can be filled in from
        ' the keyboard.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Starts on approved documents and runs the setter's button logic. Both date ranges come
        ' from the report default range helpers.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Call Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        dtpjhrq1.Value = Get_ReportFind_Start_Date()
        dtpjhrq2.Value = Get_ReportFind_End_Date()

        Call Fill_DjState(CmbDjState, True)
        Call Uc_Gys1.Fill_Val()

        Me.cmbjsr.Fill_Val(SysVal_Yginfo, False)


    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' Opens the employee picker at the current handler and writes the chosen employee number
        ' back into cmbjsr.
        Me.cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub

    ''' <summary>
    ''' Handles both a grid double-click and the select button. In picker mode it closes the dialog
    ''' with OK once rows are returned. In browse mode it opens the current document instead.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles DGV.DoubleClick, BtnSelect_djbh.Click
        If Not Me.Check_Btn_Allow Then Exit Sub
        If Me.BtnSelect_djbh.Visible Then
            If Ret_djbh() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Call btnlook_Click(DGV, e)
        End If
    End Sub

    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        ' Enter in the grid only returns a selection in picker mode. In browse mode the key is
        ' ignored here.
        If e.KeyCode = Keys.Enter Then
            If Me.BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 返回选择的djbh,通过select_djbh属性
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Ret_djbh() As Boolean
        ' Ret_djbh prefers the selected rows and falls back to the current row when none are
        ' selected. It fills Select_djbh and Select_rq with the same length, and returns False
        ' with a message when no usable row exists.
        Dim id As Integer
        If DGV.SelectedRows.Count = 0 Then
            ' Clears the result to a single empty entry first, so a caller that ignores the False
            ' return sees "".
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

            '非合计行才可以返回
            If Not IsDate(Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False

            ReDim Select_djbh(0)
            Select_djbh(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = CDate(Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)
        Else

            ' id counts the accepted rows minus one. For example, three selected rows including
            ' the totals row make id go -1, 0, 1, which gives two-element arrays.
            id = -1
            For n = 0 To DGV.SelectedRows.Count - 1
                '非合计行才可以返回
                If Not IsDate(Me.DGV.SelectedRows(n).Cells("日期").Value) Then
                    Continue For
                End If
                id = id + 1
                ' Both arrays grow together with ReDim Preserve, so index n in Select_djbh always
                ' matches index n in Select_rq.
                ReDim Preserve Select_djbh(0 To id)
                Select_djbh(id) = Me.DGV.SelectedRows(n).Cells("单据编号").Value.ToString

                ReDim Preserve Select_rq(0 To id)
                Select_rq(id) = CDate(Me.DGV.SelectedRows(n).Cells("日期").Value)
            Next n
            ' Every selected row was rejected, for example when only the totals row was selected.
            If id = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click



        ' Prints the grid as currently shown, using the layout name of the active display mode.
        Dim frmprn As New frmprndgv(DGV, Get_Tab_Dgv_Name, "外加工验收单", "")
        If frmprn Is Nothing OrElse frmprn.IsDisposed Then Exit Sub
        frmprn.ShowDialog()
        frmprn.Dispose()
    End Sub


    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Call Find_sp("sql")
    End Sub
    ''' <summary>
    ''' 查找符合条件的外加工验收单
    ''' </summary>
    ''' <param name="Find_Type">sql表示是界面查询的</param>
    ''' <param name="Outform_in_Sqlstr">如果find_type不是sql,这个字符串需要单据的查询字段，如where一段的查询条件</param>
    ''' <remarks></remarks>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' The status check runs before any search. Each checked display-mode option then runs its
        ' own search with the same arguments.
        If Not Check_Start_Find_Condition() Then Exit Sub
        If Optdispmode_dj.Checked Then Call Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_mx.Checked Then Call Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_tj.Checked Then Call Find_sp_tj(Find_Type, Outform_in_Sqlstr)
    End Sub
    ''' <summary>
    ''' 检查查询的条件是否合理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Check_Start_Find_Condition() As Boolean

        ' With both the valid and the void box cleared, no document could match, so the search
        ' stops before any SQL is built.
        If Not Me.chkzt_YXDJ.Checked And Not Me.chkzt_ZFDJ.Checked Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' 检索商品明细方式
    ''' </summary>
    ''' <param name="Find_Type">如果是sql，表示由本身窗体发起的查询，outform_in_sqlstr表示外部使用的查询，
    '''   这时outform_in_sqlstr参数需要是产品信息表的查询部分，以过滤语句开始</param>
    ''' <param name="Outform_in_Sqlstr">示外部使用的查询，
    '''   这时outform_in_sqlstr参数需要是产品信息表的查询部分，以过滤语句开始</param>
    ''' <remarks></remarks>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        '合计字段名称
        Const Sumcol_Text As String = "产品名称"
        ' Columns summed into the totals row. The names ending in 2 hold the same quantities in
        ' the second unit.
        Dim Sumcol_hjcols() As String = New String() {"总数量", "总数量2", "不合格数量", "不合格数量2", "合格数量", "合格数量2", "金额"}
        Dim additional_where_str As String = ""
        Dim rd As OleDbDataReader = Nothing
        Dim mx_sql_str As String
        Dim dj_sql_str As String
        Me.Cursor = Cursors.WaitCursor
        Try
            ' In "sql" mode the product filter applies only while its panel is open.
            ' "outform_in_sqlstr" uses the caller's fragment, and any other value adds no product
            ' filter.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then additional_where_str = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    additional_where_str = Outform_in_Sqlstr
            End Select
            '单据主表
            dj_sql_str = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"
            '单据明细表
            mx_sql_str = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' IIf returns a Boolean that concatenation turns into the text True or False, which
            ' selects approved or pending documents.
            mx_sql_str &= " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)


            ' The fragment is wrapped in parentheses so an OR inside it cannot escape the
            ' surrounding AND conditions. It may use product columns because the detail subquery
            ' joins 产品信息.
            If additional_where_str <> "" Then mx_sql_str &= " and (" & additional_where_str & ")"
            If Me.Txtdjbh.Text <> "" Then
                ' Single quotes are doubled so the typed text stays inside the literal. The
                ' surrounding % signs make it a substring match on the document number.
                mx_sql_str &= " and [单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'"
            End If
            mx_sql_str = mx_sql_str & " and  业务类型='外加工验收单'"

            ' 盘点前数量 is shown as 不合格数量 and 盈亏数量 as 合格数量. The columns ending in 2 start as copies
            ' and are overwritten by the conversion loop below.
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.有效日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr = SqlStr & ",数量 as 总数量,单位2,单位2_换算,数量 as 总数量2 "
            SqlStr = SqlStr & ",盘点前数量 as 不合格数量,盘点前数量 as 不合格数量2 "
            SqlStr = SqlStr & ",盈亏数量 as 合格数量,盈亏数量 as 合格数量2,单价,折扣,折后单价,税率,税后单价,金额 "
            SqlStr = SqlStr & ",djmx.订单单据编号 as 采购订单单号,备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            ' The filtered detail subquery is left-joined to the header subquery, so the header
            ' filters below (date, handler, supplier, void, status) can reach each line through
            ' the dj alias.
            SqlStr = SqlStr & " from (" & mx_sql_str & ") as djmx  "
            SqlStr = SqlStr & " left join (" + dj_sql_str + ") as dj on djmx.[单据编号]=dj.单据编号 "

            Me.SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"


            ' Handler filter, matched exactly on the employee number from cmbjsr.
            If cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"
            If chkyxrq.Checked Then
                Me.SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            ' In this mode the supplier is matched by name on the joined 供应商 column. The document
            ' and product-total modes match 单位编号 by supplier number instead.
            If Uc_Gys1.Getmc <> "" Then SqlStr = SqlStr & " and dj.[供应商]='" & Uc_Gys1.Getmc.Replace("'", "''") & "'"

            '单据有效，作废状态，如果都选中，则都显示
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
            Else
                ' Exactly one of the two boxes is checked here, because both-checked skips this
                ' block and neither-checked was rejected in Check_Start_Find_Condition.
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & CStr(False)
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & CStr(True)
                End If
            End If

            If Me.CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" keeps every state except '已完成'. Any other entry is matched exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            If Me.txtcgdd_djbh.Text <> "" Then
                ' In detail mode the purchase order number is matched per line, so only the lines
                ' of that order are listed.
                SqlStr = SqlStr & " and djmx.[订单单据编号] ='" & Me.txtcgdd_djbh.Text.Replace("'", "''") & "'"
            End If

            ' Sorting by document number and then by detail id keeps each document's lines
            ' together, in entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, rd)

            ' Each search replaces the table, so the grid never shows rows left over from an
            ' earlier mode.
            Dt = New DataTable
            Dt.Load(rd)
            rd.Close()
            ' Each quantity is converted to the second unit with Cmp_DwSL_To_Dw2SL, using the
            ' row's product number, 单位2 and 单位2_换算.
            For n = 0 To Dt.Rows.Count - 1
                Dt.Rows(n).Item("总数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("总数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
                Dt.Rows(n).Item("不合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("不合格数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
                Dt.Rows(n).Item("合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("合格数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
            Next n
            ' The grid is unbound before CLass_Dgv receives the new table and binds it again.
            Me.DGV.DataSource = Nothing

            ' The settings must all be in place before OC_DT_Add_SumRow and OC_Dt_To_Dgv run,
            ' because those two calls build and bind from them.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The detail and document modes pass "作废","true" here, while the product-total mode
            ' passes empty strings because its result has no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()


            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            ' Check_Qx runs after every rebinding, because binding creates fresh columns that its
            ' rules must apply to again.
            Call Check_Qx()
        Catch ex As Exception
            MsgBox("查找【外加工验收单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Finally restores the cursor and closes the progress prompt even when the query
            ' fails.
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()

        End Try
    End Sub


    ''' <summary>
    ''' 检索商品汇总方式
    ''' </summary>
    ''' <param name="Find_Type">sql表示是界面查询的</param>
    ''' <param name="Outform_in_Sqlstr">如果find_type不是sql,这个字符串需要产品的查询字段，如where一段的查询条件</param>
    ''' <remarks></remarks>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        '合计字段名称
        Const Sumcol_Text As String = "产品名称"
        Dim Sumcol_hjcols() As String = New String() {"总数量", "总数量2", "不合格数量", "不合格数量2", "合格数量", "合格数量2", "金额"}
        Dim additional_where_str As String = ""
        Dim rd As OleDbDataReader = Nothing
        Dim dj_sql_str As String
        Me.Cursor = Cursors.WaitCursor

        Try

            ' The inner query sums quantities and amounts per product. All the document filters
            ' are applied before GROUP BY, so they decide which lines are counted.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 总数量,SUM(djmx.盘点前数量) AS 不合格数量,SUM(djmx.盈亏数量) AS 合格数量 ,SUM(djmx.金额) AS 金额 "
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            Me.SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"
            If chkyxrq.Checked Then
                Me.SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"

            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='外加工验收单'"
            ' Supplier filter by supplier number on the header's 单位编号.
            If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh.Replace("'", "''") & "'"

            '单据有效，作废状态，如果都选中，则都显示
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
            Else
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(False)
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(True)
                End If
            End If

            If Me.CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            If Me.txtcgdd_djbh.Text <> "" Then
                ' The purchase order filter keeps whole documents that contain any line of that
                ' order. All lines of those documents count toward the totals, not only the lines
                ' of that order.
                dj_sql_str = "select [单据编号] from 业务单据明细 where  业务类型='外加工验收单' and [订单单据编号]='" & Me.txtcgdd_djbh.Text.Replace("'", "''") & "'"
                SqlStr = SqlStr & " and dj.[单据编号] in (" & dj_sql_str & ")"
            End If

            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "


            ' The outer query adds product details to each total. The columns ending in 2 take
            ' 单位2_换算 only so the columns exist, and the loop below overwrites them with converted
            ' quantities.
            Dim mx_tj_sql As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.总数量,单位2,单位2_换算,单位2_换算 as 总数量2,mx.不合格数量,单位2_换算 as 不合格数量2 ,mx.合格数量,单位2_换算 as 合格数量2,mx.金额   from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower
                Case "sql"
                    ' The product filter goes in the outer WHERE, after grouping. It removes whole
                    ' product rows and never changes another product's sums.
                    If Find_SP_Window_FLag Then additional_where_str = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    additional_where_str = Outform_in_Sqlstr
            End Select
            If additional_where_str <> "" Then mx_tj_sql = mx_tj_sql & " where (" & additional_where_str & ")"
            mx_tj_sql = mx_tj_sql & " order by mx.[产品编号]"


            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(mx_tj_sql, rd)

            Dt = New DataTable
            Dt.Load(rd)
            For n = 0 To Dt.Rows.Count - 1
                Dt.Rows(n).Item("总数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("总数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
                Dt.Rows(n).Item("不合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("不合格数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
                Dt.Rows(n).Item("合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("合格数量"), Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
            Next n

            Me.DGV.DataSource = Nothing


            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments because the grouped result has no 作废 column to pass on.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Call Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reapplies the permission rules for the cost and amount columns and the second-unit column
    ''' rules for this document type to the currently bound grid.
    ''' </summary>
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(Me.DGV, {"成本单价", "金额", "合计金额"}, New String() {})
        Call Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "外加工验收单")
    End Sub
    ''' <summary>
    ''' Hides the search panel and every button in Pan_btn except view, print, multi-print, close
    ''' and change, leaving a view-only result window.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Me.Pan_find.Visible = False
        Dim Obj As Object

        For Each Obj In Me.Pan_btn.Controls
            If TypeOf Obj Is Button Then
                Dim BtnObj As Button = Obj
                Select Case BtnObj.Name
                    Case Me.btnlook.Name, Me.BtnPrn.Name, Me.btnprn_mult.Name, Me.Btnclose.Name, Me.BtnChg.Name
                        BtnObj.Visible = True
                    Case Else
                        BtnObj.Visible = False
                End Select
            End If
        Next Obj

    End Sub
    ''' <summary>
    ''' 检索单据方式
    ''' </summary>
    ''' <param name="Find_Type">如果是sql，表示由本身窗体发起的查询，outform_in_sqlstr表示外部使用的查询，
    '''   这时outform_in_sqlstr参数需要是业务单据表的查询部分，以过滤语句开始</param>
    ''' <param name="Outform_in_Sqlstr">示外部使用的查询，
    '''   这时outform_in_sqlstr参数需要是业务单据表的查询部分，以过滤语句开始</param>
    ''' <remarks></remarks>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Saved on every call, so a search started from the form clears it and later refreshes
        ' then use the form's filters again.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        '合计字段名称
        Const Sumcol_Text As String = "单据编号"
        ' Totals in this mode are the sums of the header total columns. Detail lines are not read.
        Dim Sumcol_hjcols() As String = New String() {"合计总数量", "合计不合格数量", "合计合格数量", "合计金额"}
        Dim additional_where_str As String = ""
        Dim rd As OleDbDataReader = Nothing
        '产品查询的子句
        Dim sp_sqlcmd As String
        '单据查询子句
        Dim dj_sql_str As String
        '采购订单查询子句
        Dim cgdd_sql_str As String
        Me.Cursor = Cursors.WaitCursor
        Try

            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,有效日期"
            SqlStr = SqlStr & " ,合计数量 as 合计总数量,合计盘点前数量 as 合计不合格数量,合计盈亏数量 as 合计合格数量, 合计金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "

            ' Only "sql" builds filters from the controls. Any other Find_Type appends
            ' Outform_in_Sqlstr unchanged, so that string must bring its own WHERE clause.
            If Find_Type.ToLower = "sql" Then
                Me.SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and  [经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"

                If chkyxrq.Checked Then
                    Me.SqlStr = SqlStr & " and  [有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
                End If


                If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='外加工验收单'"
                If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh.Replace("'", "''") & "'"

                '单据有效，作废状态，如果都选中，则都显示
                If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
                Else
                    If Me.chkzt_YXDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & CStr(False)
                    End If
                    If Me.chkzt_ZFDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & CStr(True)
                    End If
                End If

                If Me.CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If

                '如果要按照商品信息去确定单据，要先建立商品信息子查询，再建立单据信息子查询，将单据信息子查询加到主查询中
                If Find_SP_Window_FLag Then additional_where_str = UC_find_windows_sp1.Get_SQLstr()
                ' Nested IN subqueries select documents that contain at least one matching
                ' product. Those documents are then listed with their full header totals.
                If additional_where_str <> "" Then
                    sp_sqlcmd = "select [产品编号] from [产品信息] where " & additional_where_str
                    dj_sql_str = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sp_sqlcmd & ") and 业务类型='外加工验收单'"

                    SqlStr = SqlStr & " and [单据编号] in (" & dj_sql_str & ")"
                End If

                If Me.txtcgdd_djbh.Text <> "" Then
                    cgdd_sql_str = "select [单据编号] from 业务单据明细 where  业务类型='外加工验收单' and [订单单据编号]='" & Me.txtcgdd_djbh.Text.Replace("'", "''") & "'"
                    ' A document is kept when any of its lines comes from the given purchase
                    ' order.
                    SqlStr = SqlStr & " and [单据编号] in (" & cgdd_sql_str & ")"
                End If

            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, rd)

            ' Unlike the other two modes, the reader goes to CLass_Dgv, which fills Dt itself. No
            ' second-unit conversion runs in this mode.
            Dt = New DataTable
            Me.DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = rd
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")


            Call Check_Qx()
        Catch ex As Exception
            MsgBox("查找【外加工验收单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()

        End Try
    End Sub


    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting on a header click is handled by the grid helper.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim frmD As frmDgvMenu
        ' The column layout dialog opens at the mouse position. Check_Qx runs afterwards so the
        ' permission rules are applied again over whatever the dialog changed.
        frmD = New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        frmD.Left = MousePosition.X
        frmD.Top = MousePosition.Y
        frmD.ShowDialog()
        frmD.Dispose()
        Call Check_Qx()
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        ' Opening uses DGV.CurrentRow rather than the selection, so exactly one document is
        ' opened.
        If Not Me.Check_Btn_Allow Then Exit Sub
        Dim djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub
        djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Ywdj_Look_DJ(djbh, "外加工验收单", False, "", False)

    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Switching the type fires both handlers. Each sets the same type, but only the newly
        ' checked one searches, so one search runs per switch, and none runs before the form is
        ' visible.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked Then Call Find_sp("sql")
    End Sub
    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked Then Call Find_sp("sql")
    End Sub

    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Me.Visible stops the display-mode handlers from searching while the form is still
        ' loading.
        If Me.Visible And Optdispmode_dj.Checked Then Call Find_sp("sql")
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then Call Find_sp("sql")
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then Call Find_sp("sql")
    End Sub
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click

        If Not Me.Check_Btn_Allow Then Exit Sub
        ' Confirmation is asked first. The selected document numbers are then collected into
        ' Djbhs, and deletion is skipped when none are found.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim Djbhs() As String = New String() {}
        If Select_Dgv_Rows(DGV, "单据编号", Djbhs, False, False, True, False) Then
            Call Ywdj_Del(Djbhs, "外加工验收单", False, True, True)
            ' Row numbers are rewritten before the success message. The search below then reloads
            ' the grid.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click

        If Not Me.Check_Btn_Allow Then Exit Sub
        ' Only the first selected document is handled, and only after its date passes the cut-off
        ' check.
        If Not Me.Ret_djbh() Then Exit Sub
        If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub '检查选择单据的截帐日期

        ' A frmyw_wjgys instance constructed with True carries out the cancel-void and is disposed
        ' afterwards.
        Dim frmDJ As New frmyw_wjgys(True)
        If frmDJ Is Nothing OrElse frmDJ.IsDisposed Then Exit Sub
        If frmDJ.Dj_CXZF(Select_djbh(0)) Then
            Call Find_sp("sql")
        End If
        '当窗体非模式状态的时候，可以关闭，否则会导致无法创建其它窗体
        frmDJ.Dispose()
    End Sub
    ''' <summary>
    ''' 作废单据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click

        ' Same flow as cancel-void: first selected document, cut-off date check, then a
        ' frmyw_wjgys instance performs the void.
        If Not Me.Check_Btn_Allow Then Exit Sub
        If Not Me.Ret_djbh() Then Exit Sub

        If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub '检查选择单据的截帐日期

        Dim frmDJ As New frmyw_wjgys(True)
        If frmDJ Is Nothing OrElse frmDJ.IsDisposed Then Exit Sub
        If frmDJ.Dj_ZF(Select_djbh(0)) Then
            Call Find_sp("sql")
        End If
        '当窗体非模式状态的时候，可以关闭，否则会导致无法创建其它窗体
        frmDJ.Dispose()
    End Sub
    ''' <summary>
    ''' 获得表格dgv的名称，该名称用于保存表格的宽度等设置时使用
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Tab_Dgv_Name() As String
        ' Builds a separate layout key for each mode. For example, a form named F with grid DGV in
        ' detail mode gives "F.DGV.明细".
        If Optdispmode_dj.Checked Then
            Return Me.Name & "." & Me.DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked Then
            Return Me.Name & "." & Me.DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked Then
            Return Me.Name & "." & Me.DGV.Name & ".汇总"
        Else
            Return ""
        End If
    End Function

    Private Function Check_Btn_Allow() As Boolean
        ' Blocks document actions in product-total mode, where rows have no 单据编号 or 日期 to act on.
        If Me.Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click

        ' Opens the multi-document print dialog for this document type. It does not depend on the
        ' grid selection.
        Dim frmD As New Frmprndj_mult("外加工验收单")
        frmD.ShowDialog()
        frmD.Dispose()

    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click

        If Not Me.Check_Btn_Allow Then Exit Sub

        Dim Djbhs() As String = New String() {}
        If Select_Dgv_Rows(DGV, "单据编号", Djbhs, False, False, True, False) Then
            ' Each document is approved through its own frmyw_wjgys instance. The loop stops at
            ' the first failure, documents handled before it stay approved, and the grid is
            ' refreshed either way.
            For n = 0 To Djbhs.GetUpperBound(0)
                Dim frmDJ As New frmyw_wjgys(True)
                If Not frmDJ.DJ_SH(Djbhs(n), True, True, True) Then frmDJ.Dispose() : Exit For
                frmDJ.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub


#Region "批量撤消审核"
    '撤消审核按钮动作
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click

        If Not Me.Check_Btn_Allow Then Exit Sub

        Dim Djbhs() As String = New String() {}
        If Select_Dgv_Rows(DGV, "单据编号", Djbhs, False, False, True, False) Then
            ' Same pattern for unapproving: one frmyw_wjgys instance per document, stop at the
            ' first failure, then refresh.
            For n = 0 To Djbhs.GetUpperBound(0)
                Dim frmDJ As New frmyw_wjgys(True)
                If Not frmDJ.DJ_CxSH(Djbhs(n), False) Then frmDJ.Dispose() : Exit For
                frmDJ.Dispose()

            Next

            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub
#End Region

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' The change button only opens a menu at the mouse. The two menu handlers below do the
        ' work.
        Me.ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim n As Integer

        If Not Me.Check_Btn_Allow Then Exit Sub
        If Not Me.Ret_djbh() Then Exit Sub
        ' Every selected document must pass the cut-off date check. A single failure cancels the
        ' whole change.
        For n = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(n)) Then Exit Sub '检查选择单据的截帐日期
        Next n

        If Chg_Djbz_Window(Select_djbh, "外加工验收单") Then
            ' The refresh repeats the saved external search only when Find_sp_hz last ran with one
            ' and document mode is still selected. Otherwise the form's own filters are used.
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql", "")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim n As Integer

        If Not Me.Check_Btn_Allow Then Exit Sub
        If Not Me.Ret_djbh() Then Exit Sub
        ' Same all-or-nothing cut-off date check as the remark change, applied before the status
        ' editor opens.
        For n = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(n)) Then Exit Sub  '检查选择单据的截帐日期
        Next n

        If Chg_DjZT_Window(Select_djbh, "外加工验收单") Then
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql", "")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub btnselect_cgdd_djbh_Click(sender As Object, e As EventArgs) Handles btnselect_cgdd_djbh.Click
        ' Fills the purchase order filter from the document picker for 采购订单.
        Me.txtcgdd_djbh.Text = Select_Djbh("采购订单")
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right-click on the grid passes the event to the shared grid menu routine for this
            ' document type.
            Call proc_dgv_mouse_right(sender, e, MousePosition, "外加工验收单")
        End If


    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' Calls the main-window menu routine Menu_采购验收.
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收()
    End Sub
End Class
