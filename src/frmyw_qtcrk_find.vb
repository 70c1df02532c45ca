' Searches stored documents of the single business type passed to the constructor (DjYwlx, such as
' "其它入库" or "其它出库") and shows them in DGV in one of three layouts: one row per document, one row
' per detail line, or totals per product. Find_sp is the single entry point: it checks the status
' boxes, then dispatches to Find_sp_hz, Find_sp_mx or Find_sp_tj according to the checked layout
' radio button. Each of these builds SQL text from the filter controls, runs it through
' CNmain.RunSql, hands the resulting DataTable to the shared CLass_Dgv helper, and then calls
' Check_Qx. The action buttons read the selected rows through Ret_djbh or Select_Dgv_Rows, act
' through a frmyw_qtcrk instance created for the call and then disposed, and re-run Find_sp. As a
' picker, the caller must call Set_Window_Work_State("单选"); the chosen numbers are left in
' Select_djbh and DialogResult becomes OK.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ

Public Class frmyw_qtcrk_find
    ''' <summary>
    ''' Shared by every search mode: each Find_* method reassigns its table, grid and summing
    ''' columns before binding. Header clicks are forwarded to it, so it only holds meaningful state
    ''' after a search has run.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV '绑定DATAGRIDVIEW的CLASS变量
    ''' <summary>
    ''' Holds the last query text built. In Find_sp_tj it holds only the inner grouping query, not
    ''' the statement that is actually executed.
    ''' </summary>
    Private SqlStr As String '存放当前参照输出窗体的sql语句
    ''' <summary>
    ''' Replaced by a new DataTable on every search, so rows from a previous search are never mixed
    ''' in.
    ''' </summary>
    Private Dt As New DataTable     '窗体数据

    ''' <summary>
    ''' Filled only by Ret_djbh and resized to exactly the number of usable rows; index i pairs with
    ''' Select_rq(i). Rows whose 日期 cell is not a date are skipped, so the summary row never reaches
    ''' the caller.
    ''' </summary>
    Public Select_djbh() As String
    Private Select_rq() As Date '当前选择的单据编号、日期 '如果从其他窗体调用，返回的是一张单据编号,可能不只一个，从键盘敲单号可以多选，用“，”分隔（如果Select_all为真)
    '如果从该窗体调用，返回的是多张单据编号和日期（可能多选） 
    Private _Cur_Find_DJ_TYPE As String '当前查询的单据分类（正式单，待审核，已回收 
    ''' <summary>
    ''' Read by the Cur_Find_DJ_TYPE setter. It must be set before that setter runs, which is why
    ''' Set_Window_Work_State stores it first and only then re-applies the document type.
    ''' </summary>
    Private Work_State_str As String = "" '=单选时，只能选择并退出，没有其它处理 '否则有其它处理
    ''' <summary>
    ''' Besides driving the panel layout, this flag decides whether any search reads
    ''' UC_find_windows_sp1.Get_SQLstr(); while the panel is hidden, its product conditions are
    ''' ignored.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False  '产品筛选框后面带的查询窗口状态
    Private DjYwlx As String = ""
    ''' <summary>
    ''' Stored by Find_sp_hz. The remark and state change handlers use it to repeat a
    ''' caller-supplied search instead of the form's own filters.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = "" '为参照调用时候，以字符串的形式传递查询的产品 仓库  时间等条件，其他窗体调用的时候这里为空
    ''' <summary>
    ''' The permission check on DjYwlx &amp; "_查看单据" runs before anything else. When it fails, the
    ''' form is closed and the constructor exits, leaving the title unset. Only the two type values
    ''' listed below get a title; any other value keeps the designer text of LBmain.
    ''' </summary>
    Public Sub New(ByVal _DjYwlx As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DjYwlx = _DjYwlx
        '检查查看单据权限
        If Not OC_Check_Ygqx(DjYwlx & "_查看单据", True, "") Then Me.Close() : Exit Sub
        Select Case DjYwlx
            Case "其它入库"
                LBmain.Text = "查询其它入库单"
            Case "其它出库"
                LBmain.Text = "查询其它出库单"
        End Select
        ' The window title always follows the label, whichever branch ran.
        Me.Text = LBmain.Text
    End Sub
    ''' <summary>
    ''' Assigning the field through the property, rather than directly, forces Find_SP_Windows_Disp
    ''' to redo the panel layout each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Toggles the product filter panel; the property setter relays out the panel.
        Me.Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter refreshes the layout on every assignment, even when the value does not change;
    ''' Activated relies on this.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property

    ''' <summary>
    ''' Keeps the search panel tall enough to enclose the product filter control whenever that
    ''' control changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' Collapsed, the search panel is as tall as Pandj; expanded, it reaches the bottom edge of
    ''' UC_find_windows_sp1. The button caption shows which action the next click will perform.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()

        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = Find_SP_Window_FLag
            Pan_find.Height = Pandj.Height
        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = Find_SP_Window_FLag
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If


    End Sub
    '当前查询的单据分类（正式单，待审核，已回收 
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            ' The value is compared with the Name of optdjtype_zsd, not with a caption; any other
            ' value is treated as the pending (unaudited) set. Formal documents can be voided,
            ' unvoided or unaudited but not deleted or audited; pending documents get the reverse
            ' set of buttons.
            _Cur_Find_DJ_TYPE = value

            If _Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name Then
                '如果选中正式单
                btndelydd.Visible = False
                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = True
                btndj_zf.Enabled = True
                BtnCxsh.Visible = True

            Else
                btndelydd.Visible = True
                btndelydd.Enabled = True
                BtnDjsh.Visible = True
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False

            End If
            ' Runs after the type-specific branch so that single-select mode always wins: a picker
            ' shows no action buttons at all, whichever type is selected.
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
    ''' Always returns True. FullRowSelect is needed in picker mode so that DGV.SelectedRows is
    ''' populated and Ret_djbh can return several rows.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select

        ' Re-applying the type here makes the button visibility reflect the work state just
        ' stored.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    ''' <summary>
    ''' Enter (key code 13) in any filter control moves focus to the next control in tab order,
    ''' wrapping at the end.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, cmbck.KeyDown, cmbdjbz.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, CmbDjState.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_tj.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown
        If e.KeyCode = 13 Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Only fills the filter defaults and lists; no search runs until the user searches or changes
    ''' a radio button. The in/out type list is chosen by DjYwlx and stays empty for any other
    ''' value.
    ''' </summary>
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Fill_Ck(cmbck, "", True, True)
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_DjState(CmbDjState, True)
        Fill_Ywdjbz(cmbdjbz)
        Select Case DjYwlx
            Case "其它入库"
                Fill_qtrktype(cmbcrktype, True)
            Case "其它出库"
                Fill_qtcktype(cmbcrktype, True)
        End Select
        cmbjsr.Fill_Val(SysVal_Yginfo, False)
    End Sub
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The current 工号 is passed to the picker, and the returned value is written back into the
        ' combo.
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub

    ''' <summary>
    ''' Double-click shares this handler with the select button. In picker mode it returns the
    ''' selection and sets DialogResult to OK, which ends a dialog opened with ShowDialog; otherwise
    ''' it opens the current document. Both are blocked in totals mode, where rows are products
    ''' rather than documents.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Me.Check_Btn_Allow Then Exit Sub
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e) '查找单据
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Enter only acts in picker mode; outside it, the grid keeps its default Enter behaviour.
    ''' </summary>
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = 13 Then
            If BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Two paths. With no whole rows selected, it falls back to the current cell's row and returns
    ''' False silently when that row's 日期 is not a date, such as the summary row. With rows
    ''' selected, non-date rows are skipped. For example, selecting document A, the sum row and
    ''' document B gives Sel_no = 1 and two-element arrays {A, B}.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim Sel_no As Integer
        If DGV.SelectedRows.Count = 0 Then
            ' Clearing first means a failed single-row call leaves one empty entry, not stale
            ' numbers from an earlier call.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
            Return True
        End If
        ' Sel_no starts at -1 so that the first kept row lands at index 0; if it is still -1 after
        ' the loop, every selected row was skipped.
        Sel_no = -1
        For i = 0 To DGV.SelectedRows.Count - 1
            If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then Continue For
            Sel_no = Sel_no + 1
            ReDim Preserve Select_djbh(Sel_no)
            Select_djbh(Sel_no) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
            ReDim Preserve Select_rq(Sel_no)
            Select_rq(Sel_no) = DGV.SelectedRows(i).Cells("日期").Value
        Next
        If Sel_no = -1 Then
            MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function
    '打印、导出
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The layout key passed here matches the one used when binding, so printing uses the
        ' layout of the current mode.
        Dim frm_prn As New frmprndgv(DGV, Get_Tab_Dgv_Name, DjYwlx, "")
        If frm_prn Is Nothing OrElse frm_prn.IsDisposed Then Exit Sub
        frm_prn.ShowDialog()
        frm_prn.Dispose()
    End Sub
    '查询按钮
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        ' The search button always uses the form's own filters, never a caller-supplied string.
        Find_sp("Sql", "")
    End Sub
    ''' <summary>
    ''' Find_Type "Sql" reads the form controls, while "outform_in_sqlstr" (compared
    ''' case-insensitively) uses the supplied string instead. Each layout button is tested on its
    ''' own; because they are radio buttons, normally exactly one search runs.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        If Not Check_Start_Find_Condition() Then Exit Sub
        If Optdispmode_dj.Checked Then
            Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_mx.Checked Then
            Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_tj.Checked Then
            Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If

    End Sub
    ''' <summary>
    ''' Both boxes unchecked would leave no valid void condition, so the search is refused; from
    ''' here on, every search can assume at least one box is checked.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        Else
            Return True
        End If
    End Function
    '商品明细
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '查找函数


        ' Detail mode builds a two-level query. The inner Str selects detail lines joined to 产品信息
        ' and filters them by audit flag, extra product condition, number and type. The outer
        ' query joins the document header and filters by date, handler, remark, warehouse, in/out
        ' type, void flag and state. The extra condition sits in the inner query, so it may refer
        ' to product columns.
        Dim DrReader As OleDb.OleDbDataReader


        Dim Sumcol_Text As String = "产品名称"
        ' These columns are totalled into the summary row; Sumcol_Text names the column that
        ' carries its label.
        Dim Sumcols() As String = {"数量", "数量2", "金额", "成本金额", "重量小计"}  '需要汇总的列'


        Dim Sql_where As String = "" ''
        Dim Str As String

        DrReader = Nothing

        Me.Cursor = Cursors.WaitCursor  '设置鼠标状态为等待

        Try
            ' Any Find_Type other than these two values leaves Sql_where empty, so no extra
            ' product condition is applied.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then Sql_where = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    Sql_where = Outform_in_Sqlstr
            End Select


            Str = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' The Boolean is concatenated as text. With the formal option checked, this produces "
            ' where  已审核=True".
            Str = Str & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

            If Sql_where <> "" Then Str = Str & " and (" & Sql_where & ")" '查询除单据额外条件
            If Txtdjbh.Text <> "" Then Str = Str & " and [单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'" '单据编号
            Str = Str & " and  业务类型 = '" & DjYwlx & "'"  '增加业务类型
            ' The column alias follows the type: 入库类型 for "其它入库", and 出库类型 for anything else. 数量
            ' is selected a second time as 数量2 so that the column exists and can be overwritten
            ' after loading.
            SqlStr = "select djmx.单据编号,单位类型 as " & IIf(DjYwlx = "其它入库", "入库类型", "出库类型") & ", dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单价,折扣,折后单价,税率,税后单价,金额,单品重量,重量小计,成本单价,成本金额,批次  "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Str & ") as djmx  "
            SqlStr = SqlStr & " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            ' The range is inclusive at both ends and uses the dates formatted with
            ' OC_format_DateTime.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbjsr.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.经手人 ='" & Replace(cmbjsr.GetGh, "'", "''") & "'"
            End If
            If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
            ' "所有仓库" and an empty text both mean no warehouse filter; "所有" plays the same role for
            ' the in/out type.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Replace(cmbck.Text, "'", "''") & "'"
            End If
            If cmbcrktype.Text <> "" And cmbcrktype.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.单位类型='" & Replace(cmbcrktype.Text, "'", "''") & "'"
            End If

            ' With both boxes checked, no void filter is added, so valid and voided documents are
            ' both returned.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then  '两个都选择
            ElseIf chkzt_YXDJ.Checked Then  '单据不是作废
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then  '单据是作废
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" matches every state except "已完成"; any other text must match the
                    ' state exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                End Select
            End If

            ' Sorting by document number, then detail id, keeps each document's lines together and
            ' in entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, DrReader)
            Dt = New DataTable
            Dt.Load(DrReader)
            ' The reader is closed as soon as it has been loaded; the Finally block closes it
            ' again whenever it is not Nothing.
            DrReader.Close()
            ' 数量2 is recomputed row by row by Cmp_DwSL_To_Dw2SL from the product, the quantity and
            ' the second-unit fields, replacing the copy of 数量 put there by the query.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next


            ' The grid is unbound before the helper rebinds it to the new table.
            DGV.DataSource = Nothing  '清空原有数据
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcols

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The summary row is added with the 作废 column and "true" as arguments. Document mode
            ' passes the same pair, while totals mode passes empty strings.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Column permissions are applied after binding because they act on the grid's current
            ' columns.
            Check_Qx()
        Catch ex As Exception
            ' Any failure while building, running or binding the query ends up here; the Finally
            ' block still restores the cursor and the prompt.
            MsgBox("查找失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally

            If Not IsNothing(DrReader) Then DrReader.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

     
    '商品汇总
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '查找函数'


        ' Totals mode. The inner query groups detail lines by 产品编号 over the same document filters;
        ' the outer Str then joins 产品信息 for names and units. The extra product condition goes in
        ' the outer WHERE, because the grouped subquery exposes only 产品编号 and the sums. SqlStr
        ' ends up holding the inner query only.
        Dim DrReader As OleDb.OleDbDataReader


        Dim Sumcol_Text As String = "产品名称"
        Dim Sumcols() As String = {"数量", "数量2", "金额", "成本金额", "重量小计"}  '需要汇总的列'


        Dim Sql_where As String = "" ''
        Dim Str As String

        DrReader = Nothing

        Me.Cursor = Cursors.WaitCursor  '设置鼠标状态为等待

        Try


            Me.SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.金额) AS 金额,SUM(djmx.成本金额) AS 成本金额,SUM(djmx.重量小计) AS 重量小计"
            Me.SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            Me.SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbjsr.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.经手人 ='" & Replace(cmbjsr.GetGh, "'", "''") & "'"
            End If
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Replace(cmbck.Text, "'", "''") & "'"
            End If

            SqlStr = SqlStr & " and djmx.业务类型='" & DjYwlx & "'"
            If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'"
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

            If cmbcrktype.Text <> "" And cmbcrktype.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.单位类型='" & Replace(cmbcrktype.Text, "'", "''") & "'"
            End If
            ' Unlike detail mode, the void and state columns are unqualified here.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
            ElseIf chkzt_YXDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                End Select
            End If
            If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  [单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"


            ' The outer query aliases 单位2_换算 as 数量2 only as a placeholder; the loop after loading
            ' overwrites it with the converted quantity.
            Me.SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
            '先取分组数据 再加上列表显示
            Str = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.金额,mx.成本金额,mx.重量小计  from (" _
              & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then Sql_where = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    Sql_where = Outform_in_Sqlstr
            End Select

            ' The product condition is the first WHERE of the outer query, so the condition is
            ' introduced with where rather than and.
            If Sql_where <> "" Then Str = Str & " where (" & Sql_where & ")" '查询除单据额外条件

            Str = Str & " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' Here the reader stays open while the loop runs and is closed only in the Finally
            ' block.
            CNmain.RunSql(Str.ToString, DrReader)
            Dt = New DataTable
            Dt.Load(DrReader)
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            DGV.DataSource = Nothing  '清空原有数据

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcols

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments: product totals have no 作废 column to pass.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally

            If Not IsNothing(DrReader) Then DrReader.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try


    End Sub
    ''' <summary>
    ''' The cost and amount columns are passed to Set_DGV_YgQx together with an empty second list,
    ''' and the second-unit columns go through Set_DGV_Hide_Dw2_XLH_PC. It is called after every
    ''' binding and after the grid setup dialog, so these column rules are reapplied whenever the
    ''' columns may have changed.
    ''' </summary>
    Private Sub Check_Qx()
        '检查成本金额的查看权限
        Dim Col_name() As String = {"成本单价", "成本金额", "合计成本金额", "合计金额"}
        Dim Col_Name_budp() As String = {}

        Set_DGV_YgQx(DGV, Col_name, Col_Name_budp)
        '检查数量2列是否隐藏
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "")

    End Sub
    ''' <summary>
    ''' Hides the search panel and every button in Pan_btn except btnlook, BtnPrn, Btnclose and
    ''' BtnChg, which are made visible. The empty BtnChg case falls through to the Visible = True
    ''' line. Controls that are not buttons are left unchanged.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False

        For Each ct As Object In Pan_btn.Controls
            If TypeOf (ct) Is Button Then
                Dim ctb As Button
                ctb = ct
                Select Case ctb.Name
                    Case btnlook.Name, BtnPrn.Name, Btnclose.Name
                    Case BtnChg.Name
                    Case Else
                        ctb.Visible = False : Continue For
                End Select
                ctb.Visible = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Document mode. The outside string is stored first so that later refreshes can repeat it. In
    ''' the "Sql" path, every form filter applies. In any other path, the supplied string is
    ''' appended directly after FROM, so it has to carry its own where keyword, and none of the form
    ''' filters apply.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '查找函数 '单据方式
        Me._Outform_in_Sqlstr = Outform_in_Sqlstr

        Dim DrReader As OleDb.OleDbDataReader


        Dim Sumcol_Text As String = "单据编号"
        Dim Sumcols() As String = {"合计数量", "合计重量", "合计金额", "合计成本金额"}  '需要汇总的列'

        Dim Sqlwhere_sp As String = ""
        Dim Sqlwhere_dj As String = ""

        DrReader = Nothing

        Me.Cursor = Cursors.WaitCursor  '设置鼠标状态为等待

        Try
            ' Aliases depend on the type: for "其它入库", 单位编号 becomes 出库人 and 单位类型 becomes 入库类型;
            ' otherwise they become 接收人 and 出库类型.
            SqlStr = "select  单据编号,单位编号 as " & IIf(DjYwlx = "其它入库", "出库人", "接收人") & ",单位类型 as " & IIf(DjYwlx = "其它入库", "入库类型", "出库类型") & ", 日期,已审核,作废,单据状态,仓库"
            SqlStr = SqlStr & " ,合计数量,合计金额,合计重量,合计成本金额,单据备注,经手人,制单人 "
            SqlStr = SqlStr & " from 业务单据   "


            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If cmbjsr.GetGh <> "" Then
                    SqlStr = SqlStr & " and 经手人 ='" & Replace(cmbjsr.GetGh, "'", "''") & "'"
                End If
                If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [仓库]='" & Replace(cmbck.Text, "'", "''") & "'"
                End If
                If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and [单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'"
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

                If cmbcrktype.Text <> "" And cmbcrktype.Text <> "所有" Then
                    SqlStr = SqlStr & " and 单位类型='" & Replace(cmbcrktype.Text, "'", "''") & "'"
                End If

                SqlStr = SqlStr & " and 业务类型='" & DjYwlx & "'"
                If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                ElseIf chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If

                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                    End Select
                End If

                If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  [单据备注] like '%" & Replace(cmbdjbz.Text, "'", "''") & "%'"
                If Find_SP_Window_FLag Then Sqlwhere_sp = UC_find_windows_sp1.Get_SQLstr()
                If Sqlwhere_sp <> "" Then
                    ' The product condition becomes nested IN subqueries: products matching the
                    ' filter, then document numbers that have a detail line for one of those
                    ' products and the same type, so a document qualifies if any of its lines
                    ' matches.
                    Dim sql_product = "select [产品编号] from [产品信息] where " & Sqlwhere_sp
                    Sqlwhere_dj = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sql_product & ") and 业务类型 in ('" & DjYwlx & "')"
                    SqlStr = SqlStr & " and [单据编号] in (" & Sqlwhere_dj & ")"
                End If

            Else

                SqlStr = SqlStr & Outform_in_Sqlstr


            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, DrReader)

            ' Unlike the other modes, the helper reads the reader itself. T_SQLreader must
            ' therefore be assigned before OC_SQLreader_fill_DT runs, and the summary row and
            ' binding follow that fill.
            Dt = New DataTable
            DGV.DataSource = Nothing  '清空原有数据
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = DrReader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcols

            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally

            If Not IsNothing(DrReader) Then DrReader.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try


    End Sub
  
    
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks go to the shared helper, which holds the table of the last search.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frm_menu As frmDgvMenu
        'click表格设置
        frm_menu = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        frm_menu.Left = MousePosition.X
        frm_menu.Top = MousePosition.Y
        frm_menu.ShowDialog()
        frm_menu.Dispose()
        Check_Qx()
    End Sub


    ''' <summary>
    ''' Also called from the double-click handler with DGV as the sender. It opens the document of
    ''' the current row, not of every selected row.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click

        Dim djbh As String
        If Not Me.Check_Btn_Allow Then Exit Sub

        djbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            Ywdj_Look_DJ(djbh, DjYwlx, False, "", False)
            Exit Sub
        End If
    End Sub
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Both radio handlers compute the same type. Only the handler of the newly checked button
        ' searches, so a switch triggers one search, and the Visible test stops searches while the
        ' form is still being set up.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_zsd.Checked = True Then Find_sp("Sql")
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_ydd.Checked = True Then Find_sp("Sql")
    End Sub

    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' The three layout handlers follow the same rule: only the newly checked mode searches,
        ' and only once the form is visible.
        If Me.Visible = True And Optdispmode_dj.Checked = True Then Find_sp("Sql")
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked = True Then Find_sp("Sql")
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked = True Then Find_sp("Sql")
    End Sub
    '删除待审核单据
    Private Sub btndelydd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelydd.Click
        If Not Me.Check_Btn_Allow Then Exit Sub

        ' Deletion asks for confirmation before the selection is read.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        ' Documents are deleted one at a time, each passed as a single-element array. The row
        ' numbers are rewritten, then Find_sp re-queries the grid.
        Dim djbh(), temp_djbh(0) As String
        ReDim djbh(-1)
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) Then  '检查是否选中
            For i = 0 To djbh.GetUpperBound(0)
                ReDim temp_djbh(0) : temp_djbh(0) = djbh(i)
                Ywdj_Del(temp_djbh, DjYwlx, False, True, True)  '删除
            Next
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("Sql")

        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub
    '撤消作废
    Private Sub btndj_cxzf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_cxzf.Click
        ' Only the first selected document is handled (Select_djbh(0)), and only its date goes
        ' through Check_JZ_Date. The grid is refreshed only when Dj_CXZF reports success.
        If Not Check_Btn_Allow() Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        If OC_Check_Ygqx(DjYwlx & "_正式单_作废", True, "") = False Then Exit Sub
        Dim frm As New frmyw_qtcrk(DjYwlx, True)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        If frm.Dj_CXZF(Select_djbh(0)) Then Find_sp("Sql")
        frm.Dispose()


    End Sub

    ''' <summary>
    ''' Mirrors the unvoid handler and requires the same "_正式单_作废" permission; again only the first
    ''' selected document is voided.
    ''' </summary>
    Private Sub btndj_zf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_zf.Click
        If Not Me.Check_Btn_Allow Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub
        If Not OC_Check_Ygqx(DjYwlx & "_正式单_作废", True, "") Then Exit Sub
        Dim frm As New frmyw_qtcrk(DjYwlx, True)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        If frm.Dj_ZF(Select_djbh(0)) Then Find_sp("Sql")
        frm.Dispose()

    End Sub


    ''' <summary>
    ''' Builds a layout key per mode and type. For example, detail mode with "其它出库" gives "&lt;form
    ''' name&gt;.&lt;grid name&gt;.明细_其它出库". It returns "" when no mode is checked. Print, grid
    ''' setup and binding all use it.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String  '以窗体为单位，返回DGV名称
        If Optdispmode_dj.Checked Then
            Return Me.Name & "." & DGV.Name & ".单据_" & DjYwlx
        ElseIf Optdispmode_mx.Checked Then
            Return Me.Name & "." & DGV.Name & ".明细_" & DjYwlx
        ElseIf Optdispmode_tj.Checked Then
            Return Me.Name & "." & DGV.Name & ".汇总_" & DjYwlx
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Totals rows are per product and carry no document number, so document actions are refused in
    ''' that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            System.Windows.Forms.MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        Else
            Return True
        End If
    End Function
    '待单据审核
    Private Sub BtnDjsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDjsh.Click
        ' The same permission is checked once per selected document, and any denial aborts before
        ' anything is audited. Auditing stops at the first document whose DJ_SH call fails; the
        ' grid is refreshed in either case.
        If Not Me.Check_Btn_Allow Then Exit Sub

        Dim djbh() As String
        Dim Frm_DJ As frmyw_qtcrk
        ReDim djbh(-1)
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) Then  '检查是否选中
            For i = 0 To djbh.GetUpperBound(0)
                If OC_Check_Ygqx(DjYwlx & "_存为正式单", True, "") = False Then Exit Sub
            Next
            For i = 0 To djbh.GetUpperBound(0)
                Frm_DJ = New frmyw_qtcrk(DjYwlx, True)

                If Not Frm_DJ.DJ_SH(djbh(i), True, True, True) Then Frm_DJ.Dispose() : Exit For '是否弹出警告
                Frm_DJ.Dispose()
            Next
            Find_sp("Sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    '单据撤消审核
    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        ' Mirrors the audit handler with the "_存为待审核单" permission and DJ_CxSH; the first failure
        ' stops the remaining documents.
        If Not Me.Check_Btn_Allow Then Exit Sub
        Dim djbh() As String
        Dim Frm_DJ As frmyw_qtcrk
        ReDim djbh(-1)
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) Then  '检查是否选中

            For i = 0 To djbh.GetUpperBound(0)
                If OC_Check_Ygqx(DjYwlx & "_存为待审核单", True, "") = False Then Exit Sub
            Next
            For i = 0 To djbh.GetUpperBound(0)
                Frm_DJ = New frmyw_qtcrk(DjYwlx, True)
                If Not Frm_DJ.DJ_CxSH(djbh(i), False) Then Frm_DJ.Dispose() : Exit For '是否弹出警告
                Frm_DJ.Dispose()
            Next
            Find_sp("Sql")

        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub

    '更改菜单
    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        ' The change menu opens at the mouse position; its items are the two handlers below.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub
    '更改单据备注
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Every selected document's date must pass Check_JZ_Date, and one failure aborts the whole
        ' change. After a successful change, the caller-supplied search is repeated only in
        ' document mode; otherwise the form's own filters are used.
        Dim i As Integer
        If Not Me.Check_Btn_Allow Then Exit Sub

        If Ret_djbh() = False Then Exit Sub

        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub

        Next

        If Chg_Djbz_Window(Select_djbh, DjYwlx) Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("Sql", "")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If

    End Sub

    '变更单据状态
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        ' Same date checks and refresh rule as the remark change, applied to document states.
        Dim i As Integer
        If Not Me.Check_Btn_Allow Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub

        Next

        If Chg_DjZT_Window(Select_djbh, DjYwlx) Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("Sql", "")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If

    End Sub



    ''' <summary>
    ''' Right-button releases are passed on with the cursor position and the document type.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, DjYwlx)
        End If

    End Sub

    ''' <summary>
    ''' Opens a new entry for the matching type through the main window menu; any other type does
    ''' nothing.
    ''' </summary>
    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        Select Case DjYwlx
            Case "其它入库"
                MainWindow_Menu.Menu_其它入库()
            Case "其它出库"
                MainWindow_Menu.Menu_其它出库()
        End Select

    End Sub
End Class
