''' <summary>
''' Searches saved '销售报价' business documents and shows them in DGV, either one row per document, one
''' row per detail line, or one row per product with summed quantities and amounts. Find_sp
''' validates the filters and dispatches to Find_sp_hz, Find_sp_mx or Find_sp_tj according to the
''' checked display-mode option. Each of these builds SQL from the filter controls, runs it through
''' CNmain.RunSql, fills the shared DataTable Dt and hands it to CLass_Dgv, which adds the total row
''' and binds the grid. Ret_djbh turns the grid selection into the parallel arrays Select_djbh and
''' Select_rq, which the action buttons and any caller of this form read afterwards. Each action
''' that changes documents then re-runs a search so the grid reflects the new state.
''' </summary>
Public Class frmyw_xsbj_find

    ''' <summary>
    ''' One helper serves all three display modes. Every search overwrites its T_ settings before
    ''' calling its OC_ methods, so those settings never carry over from one mode to another.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh and read by outside callers once DialogResult is OK. Entry i always pairs
    ''' with Select_rq(i) after a successful Ret_djbh.
    ''' </summary>
    Public Select_djbh() As String '返回选择的单据编号
    ''' <summary>
    ''' Has the same upper bound as Select_djbh after a successful Ret_djbh. Each action's
    ''' closing-date check (Check_JZ_Date) reads the dates from here.
    ''' </summary>
    Dim Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd rather than a flag, so the setter compares
    ''' control names.
    ''' </summary>
    Dim _Cur_Find_DJ_TYPE As String '当前要查找的是待审核单还是已审核单据
    ''' <summary>
    ''' Only the value "单选" changes behaviour: it turns on the pick button, and the Cur_Find_DJ_TYPE
    ''' setter then hides every action button.
    ''' </summary>
    Dim Work_State_str As String = ""       '窗体被当作小窗口所处的状态（选择窗体、查询窗体）
    ''' <summary>
    ''' Besides tracking whether the product filter panel is shown, this decides whether
    ''' UC_find_windows_sp1.Get_SQLstr is applied in "sql" searches. Conditions left in a hidden
    ''' panel are therefore ignored.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Find_sp_hz stores its last Outform_in_Sqlstr here, including "" for ordinary searches. The
    ''' two change-menu handlers use it to repeat a search that an outside caller supplied.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' The view permission is checked after InitializeComponent, so the controls already exist when
    ''' Close is requested on failure.
    ''' </summary>
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_查看单据", True, "") = False Then
            Me.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Pushing the current flag back through the property reapplies the button caption, panel
    ''' visibility and Pan_find height whenever the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag. The property setter then redraws the filter area.
        Me.Find_SP_Window_FLag_SetAndRet = Not Me.Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' The setter always calls Find_SP_Windows_Disp, even when the value has not changed. Assigning
    ''' the same value is therefore a way to refresh the layout.
    ''' </summary>
    Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Me.Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Me.Find_SP_Window_FLag = value
            Me.Find_SP_Windows_Disp()
        End Set
    End Property
    ''' <summary>
    ''' Keeps Pan_find tall enough to reach the bottom edge of the product filter control. This runs
    ''' whether or not that control is currently visible.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Me.Pan_find.Height = Me.UC_find_windows_sp1.Height + Me.UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' When collapsed, Pan_find shrinks to the height of Pandj. When expanded, it grows to the
    ''' bottom of UC_find_windows_sp1, so the grid below moves accordingly.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Me.Find_SP_Window_FLag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            Me.Pan_find.Height = Me.Pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏产品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = Me.UC_find_windows_sp1.Top + Me.UC_find_windows_sp1.Height
        End If
    End Sub
    Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)      '设置 设置单据类型时，日期分类及按钮状态的显示
            ' The approved-document view (optdjtype_zsd) gets the void and cancel-void buttons,
            ' both enabled by the same '销售报价_正式单_作废' permission. Audit and delete are hidden there
            ' because they apply only to pending documents.
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then      '如果是选择已审核单 ，则隐藏审核、删除按钮
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_正式单_作废", False, "")
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为待审核单", False, "")
            Else
                ' In the pending view, audit visibility and delete enablement each follow their
                ' own permission, and the void-related buttons are hidden.
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If

            ' This runs after the type branch, so in picking mode the buttons stay hidden
            ' whichever type is selected. Work_State_str must already be set before this setter
            ' runs for the hiding to take effect.
            If Work_State_str = "单选" Then     '更改（撤消审核、作废...）按钮
                Me.btnlook.Visible = False
                Me.btndelydd.Visible = False
                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnChg.Visible = False
                Me.BtnDjsh.Visible = False
                Me.BtnCxsh.Visible = False
            End If

        End Set
    End Property
    ''' <summary>
    ''' Always returns True. For example, passing "单选" makes BtnSelect_djbh visible and switches the
    ''' grid to full-row selection. Because BtnSelect_djbh_Click and DGV_KeyDown test that button's
    ''' visibility, this call decides whether double-click or Enter returns a selection or opens the
    ''' document.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "单选"     '比如在金额、收款、付款等单据中选择日期时（查找单据）
                Me.BtnSelect_djbh.Visible = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select
        ' Work_State_str is assigned before this line so the setter sees the picking state. The
        ' option buttons' Checked values are not touched here; only button visibility changes.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name   '缺省设置
        Return True
    End Function

    Private Sub frmyw_xsbj_find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, CmbDjState.KeyDown, Txtdjbh.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, chkyxrq.KeyDown, dtpyxrq1.KeyDown, dtpyxrq2.KeyDown, cmbxs_type.KeyDown
        ' Enter moves focus forward to the next tab stop, searching nested controls and wrapping
        ' at the end. This lets the user fill in the filters with the Enter key alone.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Reapplies the approved-document button layout on load. Because Work_State_str is kept, a
        ' "单选" state set before showing still hides the action buttons.
        Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name   '设置显示查询的单据类型以及控件状态
        ' All three date ranges (document date, delivery date, valid-until date) start from the
        ' same stored report period.
        Me.DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date      '不存在此Key的注册表,返回当月1号
        Me.DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date    '不存在此Key的注册表返回当天
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Me.dtpjhrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date   '不存在此Key的注册表,返回当月1号
        Me.dtpjhrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date    '不存在此Key的注册表返回当天
        Me.dtpyxrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date      '不存在此Key的注册表,返回当月1号
        Me.dtpyxrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date    '不存在此Key的注册表返回当天
        ' The True argument is passed to both fill calls. The query code treats an empty
        ' CmbDjState text, and an empty or "所有" cmbxs_type text, as "no filter".
        Mdl_填充.Fill_DjState(Me.CmbDjState, True)
        Mdl_填充.Fill_xstype(Me.cmbxs_type, True)
        Me.Uc_kh1.Fill_Val()

    End Sub


    ''' <summary>
    ''' Handles both the pick button and a double-click on the grid. Check_Btn_Allow blocks
    ''' product-summary mode first, because that grid has no 单据编号 or 日期 column for Ret_djbh or
    ''' btnlook_Click to read.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub
        Dim given As Boolean = Me.BtnSelect_djbh.Visible     '按钮可见 表明功能是选择单据
        If given = True Then      '选择要打印的单据
            If Ret_djbh() = True Then
                ' Setting DialogResult closes a modal dialog and hands control back to the caller,
                ' which then reads Select_djbh.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Call btnlook_Click(DGV, e)         '查看单据
        End If
    End Sub
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        ' Enter in the grid acts only in picking mode; otherwise the key does nothing here.
        If e.KeyCode = Keys.Enter Then
            If Me.BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' With full-row selection, all selected rows are used. Otherwise SelectedRows is empty and
    ''' only CurrentRow is used. A total row is recognised by a 日期 cell that is not a date. For
    ''' example, selecting document A, the total row and document B leaves djbh_upbound at 1,
    ''' Select_djbh = {A, B} and Select_rq = {date A, date B}.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        If Me.DGV.SelectedRows.Count = 0 Then           '只有一行被选中，里面包含合计行
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            Else
                ' A current row that is the total row returns False without a message, unlike the
                ' multi-row path.
                If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then
                    Return False        '有合计行选中
                End If
                ReDim Select_djbh(0)
                Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
                ReDim Select_rq(0)
                Select_rq(0) = CDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)
            End If
        Else
            Dim djbh_upbound As Integer = -1
            For i = 0 To Me.DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then   '过滤掉合计行
                Else
                    djbh_upbound = djbh_upbound + 1
                    ' ReDim Preserve grows the array one slot per kept row. It also trims it to
                    ' exactly the kept rows, even if the array was longer from an earlier call.
                    ReDim Preserve Select_djbh(0 To djbh_upbound)
                    Select_djbh(djbh_upbound) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                    ReDim Preserve Select_rq(0 To djbh_upbound)
                    Select_rq(djbh_upbound) = CDate(DGV.SelectedRows(i).Cells("日期").Value)
                End If
            Next
            ' If every selected row was a total row, nothing was kept, so the user is asked to
            ' select again.
            If djbh_upbound = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print form receives the grid itself plus the per-mode settings key, so it prints
        ' whichever layout is currently shown.
        Dim Frmprn As New frmprndgv(Me.DGV, Me.Get_Tab_Dgv_Name, "销售报价", "")
        If Frmprn Is Nothing OrElse Frmprn.IsDisposed Then

        Else
            Call Frmprn.ShowDialog()
            Call Frmprn.Dispose()
        End If
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Call Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" reads the on-screen filters. "outform_in_sqlstr" uses the caller's string
    ''' instead. The comparison ignores case. If no display option is checked, nothing is searched.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Check_Start_Find_Condition() = False Then Exit Sub
        If Me.Optdispmode_dj.Checked = True Then    '按单据方式显示
            Call Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_mx.Checked = True Then    '按产品明细显示
            Call Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_tj.Checked = True Then    '按产品汇总显示
            Call Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If
    End Sub
    Private Function Check_Start_Find_Condition() As Boolean
        ' If both boxes are checked, the searches add no 作废 condition at all. If neither is
        ' checked, no search could match, so it is refused here.
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Detail-line search. An inner query takes lines of this business type with their product
    ''' columns. Approval state, product filter and document-number text are applied there. The
    ''' result is then joined to the document headers with customer names, and the header-level
    ''' filters are applied outside.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Str_sum_col_Text As String = "产品名称"
        Dim Str_Sum_col_Count() As String = {"数量", "数量2", "含税金额", "不含税金额"}
        Dim T_Parameter_SqlStr As String = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' Any other Find_Type value leaves the product filter empty, so only the on-screen
            ' conditions apply.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        T_Parameter_SqlStr = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    T_Parameter_SqlStr = Outform_in_Sqlstr
            End Select

            Dim Xsht_SqlStr As String = "select [zb].*,[kh].[客户] from 业务单据 zb left join [客户信息] kh on zb.单位编号=kh.客户编号"
            Dim Xshtmx_SqlStr As String = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' The Boolean from IIf is concatenated as the text True or False into the SQL.
            Xshtmx_SqlStr &= " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            ' The product filter goes inside the line query, where the 产品信息 columns are joined, so
            ' its conditions can refer to product fields.
            If T_Parameter_SqlStr <> "" Then Xshtmx_SqlStr &= " and (" & T_Parameter_SqlStr & ")"

            If Me.Txtdjbh.Text <> "" Then Xshtmx_SqlStr &= " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            Xshtmx_SqlStr = Xshtmx_SqlStr & " and  业务类型='销售报价'"

            SqlStr = "select djmx.单据编号,dj.客户, dj.日期 ,dj.有效日期,dj.交货日期, dj.已审核,dj.作废,dj.单据状态,dj.签订地点"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量2 starts as a copy of 数量 only to reserve the column. The loop after loading
            ' replaces every value.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2" & " "
            ' The stored columns 盈亏金额, 金额, 单价 and 盘点前金额 are shown under price and amount names.
            ' The total columns listed above rely on these aliases.
            SqlStr = SqlStr & ",盈亏金额 as 含税单价,金额 as 含税金额,税率,折扣,单价 as 不含税单价,盘点前金额 as 不含税金额 "
            SqlStr = SqlStr & ",备注,要求到货日期"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Xshtmx_SqlStr & ") as djmx  "

            SqlStr = SqlStr & " left join (" & Xsht_SqlStr & ") as dj on djmx.[单据编号]=dj.单据编号 "

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                             "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            If chkyxrq.Checked Then         '检查有效日期是否选择筛选
                '即使不用子查询，此处也会出现字段不明确的错误（与单据行数有关），故限定子查询中是dj.[日期]
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                 "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            If chkjhrq.Checked Then         '检查发货日期是否选择筛选
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                 "### and ###" & dtpjhrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If

            ' This mode filters on the joined customer name (Getmc). Find_sp_hz and Find_sp_tj
            ' filter on 单位编号 via GetBh instead.
            If Me.Uc_kh1.Getmc <> "" Then SqlStr = SqlStr & " and dj.[客户]='" & Uc_kh1.Getmc.Replace("'", "''") & "'"
            ' The 作废 condition is added only when exactly one of the two status boxes is checked.
            ' CStr gives the text True or False.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & CStr(False)
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & CStr(True)
            End If
            ' "所有未完成" becomes "not 已完成". Any other non-empty text must match 单据状态 exactly.
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            ' The sale-type combo filters the 转入仓库 column, which document mode displays as 销售类型.
            If cmbxs_type.Text <> "" And cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & cmbxs_type.Text.Replace("'", "''") & "'"
            End If

            ' Ordering by document number and then line id keeps each document's lines together,
            ' in entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' RunSql hands back the open reader through its second argument. Dt is then loaded
            ' from it.
            CNmain.RunSql(SqlStr.ToString, Reader)
            Dt = New DataTable
            Dt.Load(Reader)

            Reader.Close()
            ' Unit-2 quantity is computed per row from the product code, 数量, 单位2 and 单位2_换算. A
            ' Null 数量 makes CDec throw, which lands in the Catch block and shows the error box.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("数量")), _
                 Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next


            ' Clearing DataSource first detaches the old table. The T_ settings must all be in
            ' place before OC_DT_Add_SumRow and OC_Dt_To_Dgv consume them.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Str_sum_col_Text
            CLass_Dgv.T_Sumcol_hjcols = Str_Sum_col_Count
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Column hiding is done after binding, because binding recreates the grid's columns.
            Me.Check_Qx()
        Catch ex As Exception
            MsgBox("查找【销售报价】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing here also covers the error path. The reader may already have been closed
            ' above.
            If Not IsNothing(Reader) Then Reader.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub

    '查找已审核、有效等单据
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")    '查找产品汇总
        ' Product-summary search. Line amounts are summed per 产品编号 over documents that pass every
        ' header filter. The grouped result is then joined to 产品信息 for names, and the product
        ' filter is applied to that outer query.
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Str_sum_col_Text As String = "产品名称"
        Dim Str_Sum_col_Count() As String = {"数量", "数量2", "含税金额", "不含税金额"}
        Dim T_Parameter_SqlStr As String = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try

            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量,SUM(djmx.金额) AS 含税金额,SUM(djmx.盘点前金额) AS 不含税金额"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
               "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            If chkyxrq.Checked Then         '检查有效日期是否选择筛选
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                 "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            If chkjhrq.Checked Then         '检查发货日期是否选择筛选
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                 "### and ###" & dtpjhrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            If Me.Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            ' Unqualified columns such as [单位编号], [作废], [单据状态] and [转入仓库] in this query come from
            ' the header table. The detail table shares only the names that are qualified here.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='销售报价'"

            If Uc_kh1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_kh1.GetBh.Replace("'", "''") & "'"
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and [作废]= " & CStr(False)
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & CStr(True)
            End If
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            If cmbxs_type.Text <> "" And cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and [转入仓库]= '" & cmbxs_type.Text.Replace("'", "''") & "'"
            End If

            ' Grouping is by product code alone. For example, two matching lines of one product
            ' with 数量 3 and 5 become a single row with 数量 8, and its 数量2 is then computed from 8.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 数量2 is first filled from 单位2_换算 only to create the column. The loop below overwrites
            ' it.
            Dim Tj_SqlStr As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2" & _
            ",mx.含税金额,mx.不含税金额  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        T_Parameter_SqlStr = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    T_Parameter_SqlStr = Outform_in_Sqlstr
            End Select

            ' Because this WHERE sits outside the grouped subquery, the product filter removes
            ' whole product rows rather than individual lines.
            If T_Parameter_SqlStr <> "" Then Tj_SqlStr &= " where (" & T_Parameter_SqlStr & ")"
            Tj_SqlStr &= " order by mx.[产品编号]"

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Tj_SqlStr, Reader)
            Dt = New DataTable
            Dt.Load(Reader)

            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("数量")), _
                 Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Str_sum_col_Text
            CLass_Dgv.T_Sumcol_hjcols = Str_Sum_col_Count
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            '让客户不分类
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Me.Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Reader) Then Reader.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Hides the price and amount columns the employee may not see, and the unit-2 related columns
    ''' via Set_DGV_Hide_Dw2_XLH_PC. It is repeated after every rebind and after the grid settings
    ''' dialog, since both can bring columns back.
    ''' </summary>
    Private Sub Check_Qx()      '检查权限，屏蔽单价、金额列
        Call MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, {"成本单价", "金额", "合计金额"}, New String() {})
        Call MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "销售报价")
    End Sub
    ''' <summary>
    ''' For callers that embed this form as a viewer. It hides the filter panel and every Button in
    ''' Pan_btn except view, print, multi-print, close and change. Non-button controls in Pan_btn
    ''' are left as they are.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Me.Pan_find.Visible = False
        For Each Obj In Me.Pan_btn.Controls
            If TypeOf Obj Is Button Then
                Dim Thisbutton = CType(Obj, Button)
                Select Case Thisbutton.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        Thisbutton.Visible = True
                    Case Else
                        Thisbutton.Visible = False
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Document-level search. In "sql" mode, the WHERE clause is built from the controls. In any
    ''' other mode, Outform_in_Sqlstr is appended straight after the FROM clause, so it has to
    ''' supply its own WHERE. It then replaces every on-screen filter, including the business type
    ''' and approval state.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")    '显示在Dgv上表示正常显示，实现与产品明细显示方式的切换
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Reader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Str_sum_col_Text As String = "单据编号"  '设置汇总列（文字列）
        Dim Str_Sum_col_Count() As String = {"合计数量", "合计含税金额", "合计不含税金额"} '设置此列合计，形成合计列
        Dim T_Find_sp_SqlStr As String = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try
            SqlStr = "select  单据编号, 客户信息.客户, 日期,有效日期,交货日期, 已审核,作废,单据状态,签订地点"
            SqlStr &= " ,合计数量,合计金额 as 合计含税金额,合计盘点前金额 as 合计不含税金额,单据备注,经手人,制单人,转入仓库 as 销售类型"
            SqlStr = SqlStr & " from 业务单据 left join [客户信息]    on 业务单据.单位编号=客户信息.客户编号 "

            If Find_Type.ToLower = "sql" Then
                '因为允许关联其它表的字段作为筛选条件，所以在筛选条件中加入要关联其它表的字段
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                     "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

                If chkyxrq.Checked Then         '检查有效日期是否选择筛选
                    SqlStr = SqlStr & " and [有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                     "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                End If
                If chkjhrq.Checked Then         '检查发货日期是否选择筛选
                    SqlStr = SqlStr & " and [交货日期] between ###" & dtpjhrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) & _
                     "### and ###" & dtpjhrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                End If
                If Me.Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"

                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='销售报价'"
                If Uc_kh1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_kh1.GetBh.Replace("'", "''") & "'"

                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                ElseIf chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(False)
                ElseIf chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(True)
                End If
                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If


                If cmbxs_type.Text <> "" And cmbxs_type.Text <> "所有" Then
                    SqlStr = SqlStr & " and [转入仓库]= '" & cmbxs_type.Text.Replace("'", "''") & "'"
                End If

                If Find_SP_Window_FLag Then  '查找符合产品名称或案件名称的单据
                    T_Find_sp_SqlStr = UC_find_windows_sp1.Get_SQLstr
                End If

                ' The product filter is applied through nested IN lists: matching product codes,
                ' then the document numbers of this type's lines using them. A document is listed
                ' if any one of its lines matches.
                If T_Find_sp_SqlStr <> "" Then       '存在与产品筛选相关的过滤条件
                    Dim sp_chx_sql As String = "select [产品编号] from [产品信息] where " & T_Find_sp_SqlStr
                    Dim dj_chx_sql As String = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sp_chx_sql & ")" & " and 业务类型='销售报价'"
                    SqlStr = SqlStr & " and [单据编号] in (" & dj_chx_sql & ")"  '此处和明细、汇总SQL语句组成不一样
                End If
            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, Reader)

            ' Unlike the other two modes, the reader is passed to CLass_Dgv, and
            ' OC_SQLreader_fill_DT loads it into Dt. The reader is closed in Finally.
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = Reader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Str_sum_col_Text
            CLass_Dgv.T_Sumcol_hjcols = Str_Sum_col_Count
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            Me.Check_Qx()
        Catch ex As Exception
            MsgBox("查找【销售报价】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Reader) Then Reader.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is left to CLass_Dgv, which holds the bound table and the total-row setup.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' The settings dialog opens at the mouse position and uses the current mode's settings
        ' key. Check_Qx runs afterwards because the dialog may have re-shown hidden columns.
        Dim frmDgvMenu As New frmDgvMenu(Me, Me.DGV, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        frmDgvMenu.Left = MousePosition.X
        frmDgvMenu.Top = MousePosition.Y
        Call frmDgvMenu.ShowDialog()
        Call frmDgvMenu.Dispose()
        Call Check_Qx()
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim djbh As String = ""
        ' Here the total row is recognised by "合计" inside the 单据编号 text, not by the date test
        ' Ret_djbh uses.
        If IsNothing(Me.DGV.CurrentRow) Then    '检查当前行是否是合计行
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            If djbh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
        End If

        Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "销售报价", False, "", False)
    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged         '按已审核等类型查找
        ' When the radio pair switches, both handlers fire. Each one searches only when its own
        ' option becomes checked, so a switch runs one query. The Visible test skips queries while
        ' the form is still loading.
        Me.Cur_Find_DJ_TYPE = IIf(Me.optdjtype_zsd.Checked = True, Me.optdjtype_zsd.Name, Me.optdjtype_ydd.Name)   '设置根菜单是已审核还是待审核单据
        If Me.Visible = True Then
            If Me.optdjtype_zsd.Checked = True Then
                Call Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Me.Cur_Find_DJ_TYPE = IIf(Me.optdjtype_zsd.Checked = True, Me.optdjtype_zsd.Name, Me.optdjtype_ydd.Name)   '设置根菜单是已审核还是待审核单据
        If Me.Visible = True Then

            If Me.optdjtype_ydd.Checked = True Then
                Call Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Same one-search-per-switch pattern for the three display modes. Get_Tab_Dgv_Name also
        ' changes, so each mode loads its own grid settings.
        If Me.Visible = True Then
            If Me.Optdispmode_dj.Checked = True Then
                Call Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True Then
            If Me.Optdispmode_mx.Checked = True Then
                Call Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True Then
            If Me.Optdispmode_tj.Checked = True Then
                Call Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub
        ' Answering anything other than No to the confirmation continues. Select_Dgv_Rows fills
        ' str_dh with the selected document numbers and returns False when none are selected.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim str_dh() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", str_dh, False, False, True, False) = True Then
            Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(str_dh, "销售报价", False, True, True)
            ' Rows are renumbered after the delete, and then the whole search is run again anyway.
            Call CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected document, Select_djbh(0), is handled, and only its date must pass
    ''' the closing-date check.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Me.Ret_djbh = False Then Exit Sub
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        ' A frmyw_xsbj instance is created with True just to run its Dj_CXZF routine. It is
        ' disposed afterwards, and the grid refreshes only on success.
        Dim Frm As New frmyw_xsbj(True)
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        If Frm.Dj_CXZF(Select_djbh(0)) = True Then Call Find_sp("sql")
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as cancel-void, but it runs Dj_ZF on the first selected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Me.Ret_djbh = False Then Exit Sub
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim Frm As New frmyw_xsbj(True)
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        If Frm.Dj_ZF(Select_djbh(0)) = True Then Call Find_sp("sql")
        Frm.Dispose()
    End Sub
    ''' <summary>
    ''' A separate key for each display mode, such as "frmyw_xsbj_find.DGV.明细", so each layout keeps
    ''' its own grid settings.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        Else
            ' With no display option checked, the key is empty.
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Product-summary rows carry no 单据编号 or 日期, so every document-level action calls this first.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Me.Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function
    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        ' Multi-print works from the business type alone and does not use the grid selection.
        Dim Frmn As New Frmprndj_mult("销售报价")
        Call Frmn.ShowDialog()
        Frmn.Dispose()
    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim str_sqlstr() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", str_sqlstr, False, False, True, False) = True Then
            ' Documents are audited one by one through throw-away frmyw_xsbj instances. The first
            ' failure stops the loop, while documents already done stay audited. The grid is
            ' refreshed either way.
            For i = 0 To str_sqlstr.GetUpperBound(0)
                Dim Frm As New frmyw_xsbj(True)
                If Frm.DJ_SH(str_sqlstr(i), True, True) = False Then Frm.Dispose() : Exit For
                Frm.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub

    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim str_sqlstr() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", str_sqlstr, False, False, True, False) = True Then
            ' Cancel-audit follows the same loop: stop at the first failure, then refresh.
            For i = 0 To str_sqlstr.GetUpperBound(0)
                Dim Frm As New frmyw_xsbj(True)
                If Frm.DJ_CxSH(str_sqlstr(i), False) = False Then Frm.Dispose() : Exit For
                Frm.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' The change menu opens at the cursor. Its items act on the rows selected in the grid.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Me.Ret_djbh() = False Then Exit Sub  '选择操作的业务类型
        ' Every selected document's date must pass the closing-date check. One failure aborts the
        ' whole change.
        For i = 0 To Select_rq.GetUpperBound(0)
            If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) = False Then Exit Sub '检查是否已结帐
        Next
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Select_djbh, "销售报价") = True Then
            ' If the last document-mode search came from an outside string and document mode is
            ' still shown, that search is repeated. Otherwise, the on-screen filters are used.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Me.Ret_djbh() = False Then Exit Sub  '选择操作的业务类型
        ' Same rule as the remarks change: all dates must pass, or nothing is changed.
        For i = 0 To Select_rq.GetUpperBound(0)
            If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) = False Then Exit Sub '检查是否已结帐
        Next
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Select_djbh, "销售报价") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only the right button opens the shared grid context menu, and the business type decides
        ' its entries.
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        Call MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, System.Windows.Forms.Control.MousePosition, "销售报价")
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' A new quotation is started through the main-window menu routine, not from this form.
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售报价()
    End Sub
End Class
