' Searches 销售出库单 records, shows them in DGV and runs actions on the notes the user picks. Find_sp
' checks the filters and then calls the builder for the checked display radio: one row per note
' (Find_sp_hz), one row per detail line (Find_sp_mx) or one row per product (Find_sp_tj). Each
' builder adds the filter controls to the SQL text, loads the result into the shared Dt, and gives
' it to CLass_Dgv, which adds a totals row and binds the grid. Check_Qx then hides columns by
' permission. The row actions read note numbers through Ret_djbh or Select_Dgv_Rows, are refused
' in product-total mode, and re-run the query afterwards. In "单选" mode the form becomes a picker
' that fills Select_djbh and closes with DialogResult OK.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu
Partial Public Class frmyw_xsckd_find



#Region "定义[载入,窗体关闭,从外部获得订单编号 2015-1-20]事件"

    ''' <summary>
    ''' Creates the helper objects that every query reuses, then checks the 销售出库单_查看单据 permission.
    ''' If the logged-in employee lacks it, the form closes itself before it is ever shown.
    ''' </summary>
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Every Find_sp_* builder sets properties on CLass_Dgv and calls its methods, so it must
        ' exist before the first query runs.
        CLass_Dgv = New Class_SQLRD_DT_DGV
        Dt = New DataTable
        Work_State_str = ""
        ' While _Outform_in_Sqlstr is empty, the change handlers and Chg_After re-run the ordinary
        ' control-driven query instead of repeating an outside condition.
        _Outform_in_Sqlstr = ""
        ' 在 InitializeComponent() 调用之后添加任何初始化。

        '-----检查当前登录员工 对此窗体是否有 查看权限
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If

    End Sub


#End Region
#Region "定义【查询】按钮功能"
    ''' <summary>
    ''' Each time the form is activated, the stored flag goes through the property setter again, so
    ''' the product-filter panel layout always matches the flag.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag

    End Sub
    ''' <summary>
    ''' Flips the product-filter panel between shown and hidden. The setter redraws it, and the next
    ''' query reads the new flag.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As System.EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter stores Find_SP_Window_FLag and applies the layout at once, which keeps the two in
    ''' step. Find_sp_mx, Find_sp_tj and Find_sp_hz read this flag to decide whether to add the SQL
    ''' from UC_find_windows_sp1.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set

    End Property
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps Pan_find tall enough to reach the bottom edge of the product filter control (its
        ' Top plus Height) whenever that control resizes.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' When collapsed, hides the filter control and shrinks Pan_find to the height of Pandj. When
    ''' expanded, shows the control and stretches Pan_find to its bottom edge. The button caption
    ''' switches between the two texts so it always names the next action.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        Dim Flag As Boolean
        Flag = Find_SP_Window_FLag
        If Flag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Pan_find.Height = Pandj.Height
        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub
    ''' <summary>
    ''' Holds the Name of the note-type radio currently queried, and its setter decides which
    ''' row-action buttons show. For the 正式单 radio it shows void and undo-void (enabled only with
    ''' the 作废 permission) and shows undo-audit if that permission is held. For any other value it
    ''' shows delete and audit according to their own permissions.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name Then
                Me.btndelydd.Visible = False '删除待审核单
                Me.BtnDjsh.Visible = False '审核单据
                Me.btndj_cxzf.Visible = True
                Me.btndj_zf.Visible = True
                Me.btndj_cxzf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_正式单_作废", False, "") '如果没有 作废权限 则 使作废按钮失效
                Me.btndj_zf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_正式单_作废", False, "") '如果没有 作废权限 则 使作废按钮失效
                Me.BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为待审核单", False, "")
            Else
                Me.btndelydd.Visible = True
                Me.BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为正式单", False, "")
                Me.btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_待审核单_删除", False, "") '如果没有 删除权限 则 使删除按钮失效

                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnCxsh.Visible = False
            End If

            ' Runs after the type branch so that in picker mode it overrides whatever that branch
            ' made visible. A picker form never shows view, delete, void, change or audit buttons.
            If Me.Work_State_str = "单选" Then
                Me.btnlook.Visible = False
                Me.btndelydd.Visible = False '删除待审核单
                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnChg.Visible = False
                Me.BtnDjsh.Visible = False
                Me.BtnCxsh.Visible = False
            End If
        End Set

    End Property
    ''' <summary>
    ''' Stores the mode and, for "单选", shows the select button and turns on full-row selection so
    ''' clicks fill DGV.SelectedRows for Ret_djbh. Any other mode hides the select button. Always
    ''' returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Me.Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                '不需要控制执行右击菜单功能按钮
                Me.BtnSelect_djbh.Visible = True
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select
        ' Must come after Work_State_str is assigned, because the Cur_Find_DJ_TYPE setter reads it
        ' to hide the action buttons in picker mode.
        Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name
        Return True
    End Function

    ''' <summary>
    ''' Enter (key code 13) in any listed filter control moves focus to the next control in tab
    ''' order, wrapping around at the end, instead of triggering a search.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Txtdjbh.KeyDown, CmbDjState.KeyDown, cmbck.KeyDown, cmbjsr.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, txtscrwdh.KeyDown, txtxsdd_djbh.KeyDown, chkTH_False.KeyDown, chkTH_True.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, cmbdjbz.KeyDown, cmbxs_type.KeyDown
        If e.KeyCode = 13 Then '回车
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Setting the type before the lists are filled gives the button set for 正式单 from the
        ' start. The form is not yet visible, so the radio handlers do not query here.
        Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name '默认查询【正式单】
        ' The date range starts from the shared report start and end dates, so this form opens
        ' with the same period as the other report forms.
        Me.DTPrq1.Value = Mdl_公共子程序.Get_ReportFind_Start_Date() '读取报表查询起始日期
        Me.DTPrq2.Value = Mdl_公共子程序.Get_ReportFind_End_Date()

        Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1) '填充查询商品


        Call Mdl_填充.Fill_Ck(Me.cmbck, "销售出库单", True, True) '填充【销售出库单】的仓库

        Call Mdl_填充.Fill_DjState(Me.CmbDjState, True) '填充单据状态
        Call Mdl_填充.Fill_xstype(Me.cmbxs_type, True)
        Me.Uc_kh1.Fill_Val() '填充客户
        Call Mdl_填充.Fill_Ywdjbz(Me.cmbdjbz) '填充单据备注
        Me.txtscrwdh.Text = ""


        '根据全局参数  是否启用批次号 设置控件批次区域是否显示
        If LOA_Int_PC_Use_Flag = 1 Then
            Me.PanPC.Visible = True
        Else
            Me.PanPC.Visible = False
        End If

        '填充员工经手人
        cmbjsr.Fill_Val(SysVal_Yginfo, False)
        ' Payment, carrier and invoice filters of a sales slip start at 所有 (no condition).
        cmbdk_flag.Items.Clear()
        ' Xs_Cond treats "所有" and empty text alike as no condition on 到款 or 是否开票.
        cmbdk_flag.Items.AddRange(New Object() {"所有", "已到款", "未到款"})
        cmbdk_flag.Text = "所有"
        cmbsfkp.Items.Clear()
        cmbsfkp.Items.AddRange(New Object() {"所有", "开票", "不开票"})
        cmbsfkp.Text = "所有"
        ' The carrier and invoice-type boxes start empty, and Xs_Cond adds no condition for empty
        ' text.
        Mdl_填充.Fill_WLGS(cmbwl_gs)
        cmbwl_gs.Text = ""
        Mdl_填充.Fill_fplx(cmbfplx)
        cmbfplx.Text = ""
    End Sub


    Private Sub BtnSelect_yggh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' Opens the staff picker with the current code preselected and writes the chosen code back
        ' into cmbjsr.
        Me.cmbjsr.SetGh(Select_gh(Me.cmbjsr.GetGh))
    End Sub

#End Region
#Region "定义【双击表格】 实现选择订单操作 功能"

    ''' <summary>
    ''' Handles both the select button and a double-click on the grid. Neither works in
    ''' product-total mode. In picker mode it collects the chosen notes and closes the dialog with
    ''' OK. Otherwise the double-click opens the current note through btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If Me.BtnSelect_djbh.Visible Then '当设置了 选择单据窗体功能时  要接受选择单据编号
            If Ret_djbh() Then
                ' Setting DialogResult on a modally shown form closes it. The caller then reads
                ' Select_djbh and Select_rq.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If

    End Sub
    Private Sub DGV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        ' Enter in the grid acts as a selection only in picker mode. In the other modes this
        ' handler ignores the key.
        If e.KeyCode = 13 Then
            If Me.BtnSelect_djbh.Visible Then '当设置了 选择单据窗体功能时  要接受选择单据编号
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If


        End If
    End Sub
    ''' <summary>
    ''' Fills Select_djbh and Select_rq with pairs at the same index. With no selected rows it uses
    ''' the current row; otherwise it walks DGV.SelectedRows. A row whose 日期 cell is not a date,
    ''' such as the totals row, is skipped. For example, selecting two data rows plus the totals row
    ''' gives arrays of length 2.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim row As Integer
        If Me.DGV.SelectedRows.Count = 0 Then
            ' Clears the previous pick first so an earlier note number is not returned if the
            ' current row turns out to be unusable.
            ReDim Me.Select_djbh(0)
            Me.Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", vbInformation)
                Return False
            End If
            ' For a current row without a date, such as the totals row, the function leaves with
            ' Select_djbh(0) empty and returns the Boolean default, False.
            If Not IsDate(Me.DGV.Rows.Item(DGV.CurrentRow.Index).Cells("日期").Value) Then
                Exit Function
            End If
            ReDim Me.Select_djbh(0)
            Me.Select_djbh(0) = Me.DGV.Rows.Item(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Me.Select_rq(0)
            Me.Select_rq(0) = Me.DGV.Rows.Item(DGV.CurrentRow.Index).Cells("日期").Value  '返回日期
        Else
            ' count starts at -1 so the first accepted row lands at index 0. It is still -1 if
            ' only non-data rows were selected.
            Dim count As Integer = -1
            For row = 0 To Me.DGV.SelectedRows.Count - 1
                If Not IsDate(Me.DGV.SelectedRows(row).Cells("日期").Value) Then
                    '并不是数据行
                    Continue For
                End If
                count = count + 1
                ' ReDim Preserve grows each array by one slot and keeps earlier entries, so index
                ' k of both arrays always belongs to the same grid row.
                ReDim Preserve Me.Select_djbh(count) '重新定义订单编号的数比
                Me.Select_djbh(count) = Me.DGV.SelectedRows(row).Cells("单据编号").Value.ToString
                ReDim Preserve Me.Select_rq(count)
                Me.Select_rq(count) = Me.DGV.SelectedRows(row).Cells("日期").Value
            Next
            If count = -1 Then
                MsgBox("请先选择表格中的记录！", vbInformation)
                Return False
            End If

        End If
        Return True
    End Function

#End Region
#Region "定义[打印]按钮功能"
    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        ' The print form gets the grid name for the current display mode, so each mode is printed
        ' under its own name.
        Dim Frm_prn As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "销售出库单", "")

        ' If the print form disposed itself while being constructed, nothing is shown.
        If Frm_prn Is Nothing OrElse Frm_prn.IsDisposed Then
            Exit Sub
        End If
        Frm_prn.ShowDialog()
        Frm_prn.Dispose()

    End Sub

#End Region
#Region "实现查询功能"
    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        ' The Find button always builds conditions from the form's own controls.
        Find_sp("sql")

    End Sub
    ''' <summary>
    ''' Entry point for every refresh. Find_Type "sql" takes conditions from the controls;
    ''' "outform_in_sqlstr" takes caller text, in two different shapes. Find_sp_mx and Find_sp_tj
    ''' wrap that text in parentheses as a product condition next to the control filters. Find_sp_hz
    ''' appends it right after FROM in place of all control filters, so there it must bring its own
    ''' WHERE.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Not Check_Start_Find_Condition() Then
            Exit Sub
        End If

        ' Each checked radio runs its own builder, one after another. Since the three display
        ' radios normally exclude each other, one query runs.
        If Me.Optdispmode_dj.Checked Then
            Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_mx.Checked Then
            Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_tj.Checked Then
            Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If
    End Sub
    ''' <summary>
    ''' The builders read "both boxes ticked" as no condition and "one ticked" as a filter. With
    ''' neither ticked they would fall through to no condition as well, so that case is refused
    ''' here, for both the 作废 pair and the 退货 pair.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        '至少要选择一种单据状态
        If Not Me.chkzt_YXDJ.Checked And Not Me.chkzt_ZFDJ.Checked Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If Not Me.chkTH_False.Checked And Not Me.chkTH_True.Checked Then
            MessageBox.Show("至少需要选择一个退货状态（正常、退货)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    '把文本放入 SQL 字符串常量前 转义单引号
    Private Function SqlText(ByVal Value As String) As String
        ' Doubling each single quote lets user text sit inside a '...' SQL literal. For example,
        ' a'b becomes a''b. Every builder passes free text through this before quoting it.
        Return Replace(Value, "'", "''")
    End Function
    ''' <summary>
    ''' Per-line view. Sqlstr_mx filters detail rows (audit flag, product filter, note number, note
    ''' kind, order number, batch). Sqlstr_main joins headers to customer names. The outer query
    ''' joins the two and applies the header filters. After loading, 数量2 is recomputed for each row,
    ''' totals are taken over str_hj_col, and void and return rows are coloured.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sumcol_Text As String = "产品名称"
        ' These columns are summed into the totals row, and the totals label goes into the 产品名称
        ' column.
        Dim str_hj_col() As String = {"数量", "数量2", "含税金额", "不含税金额", "重量小计"}
        Dim Sub_sqlstr As String = ""
        Dim RD As OleDb.OleDbDataReader = Nothing
        Dim Sqlstr_main As String
        Dim Sqlstr_mx As String
        Dim countnum As Integer

        Me.Cursor = Cursors.WaitCursor
        Try

            ' With "sql", the product filter is used only while the filter panel is expanded. With
            ' "outform_in_sqlstr", the caller's condition replaces it. Any other value leaves
            ' Sub_sqlstr empty.
            Select Case Find_Type.ToLower
                Case "sql" '
                    If Me.Find_SP_Window_FLag Then
                        Sub_sqlstr = Me.UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sub_sqlstr = Outform_in_Sqlstr
            End Select

            Sqlstr_main = "select [zb].*,[kh].[客户] from 业务单据 zb left join [客户信息] kh on zb.单位编号=kh.客户编号"
            Sqlstr_mx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' IIf yields True or False, which turns into its text form when concatenated. A
            ' checked 正式单 radio selects audited lines; otherwise unaudited ones.
            Sqlstr_mx = Sqlstr_mx & " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            If Sub_sqlstr <> "" Then
                Sqlstr_mx = Sqlstr_mx & " and (" & Sub_sqlstr & ")"
            End If
            If Me.Txtdjbh.Text <> "" Then
                Sqlstr_mx = Sqlstr_mx & " and [单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
            End If
            ' Detail rows carry 业务类型 too, so lines of other note kinds are dropped before the join
            ' with the headers.
            Sqlstr_mx = Sqlstr_mx & " and  业务类型='销售出库单'"
            If Me.txtxsdd_djbh.Text <> "" Then
                Sqlstr_mx = Sqlstr_mx & " and mx.[订单单据编号]='" & SqlText(Me.txtxsdd_djbh.Text) & "'"
            End If
            If Me.PanPC.Visible And Me.txtPC.Text <> "" Then
                Sqlstr_mx = Sqlstr_mx & " and [批次]='" & SqlText(Me.txtPC.Text) & "'"
            End If

            ' SqlStr is not a local variable. Each builder restarts it with a plain assignment, so
            ' nothing from an earlier query carries over.
            SqlStr = "select djmx.单据编号,dj.客户, dj.日期 ,dj.仓库, dj.已审核,dj.作废,dj.退货,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' Aliasing 数量 as 数量2 only creates the column. Its value is replaced after loading by
            ' the Cmp_DwSL_To_Dw2SL result for each row.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            ' Stored columns are shown under display names: 盈亏金额 as 含税单价, 金额 as 含税金额, 单价 as 不含税单价,
            ' 盘点前金额 as 不含税金额. str_hj_col and Check_Qx refer to the aliases.
            SqlStr = SqlStr & ",盈亏金额 as 含税单价,金额 as 含税金额,税率,折扣,单价 as 不含税单价,盘点前金额 as 不含税金额,djmx.结款,单品重量,重量小计,批次 "
            SqlStr = SqlStr & ",djmx.订单单据编号 as 销售订单单号,备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性,dj.单据备注"
            SqlStr = SqlStr & " from (" & Sqlstr_mx & ") as djmx  "
            SqlStr = SqlStr & " left join (" & Sqlstr_main & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' Filters on the header 日期 between the two picker values. Both are formatted with
            ' OC_format_DateTime and enclosed in ### markers, the same form used in every display
            ' mode.
            SqlStr = SqlStr & " where dj.[日期] between " & "###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "###" & " and " & "###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' "所有仓库" is the all-warehouse entry and, like empty text, adds no condition.
            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & SqlText(cmbck.Text) & "'"
            End If
            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"
            End If
            If Me.txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
            End If
            ' Here the customer is matched by name against the joined 客户 column, whereas
            ' Find_sp_hz and Find_sp_tj match Uc_kh1.GetBh against 单位编号.
            If Me.Uc_kh1.Getmc <> "" Then
                SqlStr = SqlStr & " and dj.[客户]='" & SqlText(Me.Uc_kh1.Getmc) & "'"
            End If

            ' Both boxes ticked adds nothing; exactly one adds the matching 作废 value.
            ' Check_Start_Find_Condition has already refused the case with neither ticked.
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
            ElseIf Me.chkzt_YXDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf Me.chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If

            ' Same rule for the 退货 pair: both ticked means no condition, one ticked filters on it.
            If Me.chkTH_False.Checked And Me.chkTH_True.Checked Then
            ElseIf Me.chkTH_False.Checked Then
                SqlStr = SqlStr & " and dj.[退货]= " & False
            ElseIf Me.chkTH_True.Checked Then
                SqlStr = SqlStr & " and dj.[退货]= " & True
            End If

            If Me.cmbjsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and dj.[经手人]= '" & SqlText(Me.cmbjsr.GetGh()) & "'"
            End If
            If Me.CmbDjState.Text <> "" Then
                Select Case Me.CmbDjState.Text
                    ' "所有未完成" means every state except 已完成. Any other entry must equal 单据状态
                    ' exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                End Select
            End If
            ' The purchase type filter runs against column 转入仓库, which the note list shows under
            ' the alias 销售类型.
            If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & SqlText(Me.cmbxs_type.Text) & "'"
            End If
            ' The sales-only conditions are built with the "dj." alias, because in this query the
            ' header columns are reachable only through the joined subquery.
            SqlStr = SqlStr & Xs_Cond("dj.")

            ' Sorting by note number and then by detail id keeps each note's lines together in
            ' their stored order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString(), RD)

            ' A fresh DataTable for each run keeps rows of the previous query out of the grid.
            Dt = New DataTable
            Dt.Load(RD)
            RD.Close()

            ' Recomputes 数量2 for each row from product code, quantity, second unit and its
            ' conversion value. A non-numeric 数量 makes CDec throw, which the Catch below reports.
            For countnum = 0 To Dt.Rows.Count - 1
                Dt.Rows(countnum).Item("数量2") = Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(countnum).Item("产品编号").ToString, CDec(Dt.Rows(countnum).Item("数量")), Dt.Rows(countnum).Item("单位2").ToString, Dt.Rows(countnum).Item("单位2_换算").ToString)

            Next

            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = str_hj_col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The 作废/true and 退货/true pairs are the same column-value pairs that the colouring
            ' call below uses. Find_sp_tj passes empty pairs because its rows carry neither
            ' column.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")

            ' The table must be fully prepared (数量2 filled, totals row added) before it is bound.
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            ' Runs after binding so the permission and unit hiding act on the columns just bound.
            Check_Qx()

        Catch ex As Exception
            ' Any failure while building, running or loading shows this message. Finally still
            ' closes the reader, restores the cursor and closes the progress prompt.
            MsgBox("查找【销售出库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(RD) Then
                RD.Close()
            End If
            Me.Cursor = Cursors.Default
            '关闭 友好提示窗体
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Per-product totals. The shared FROM/WHERE fragment is built once. Up to three grouped
    ''' selects are derived from it: voided quantity, valid normal sales, and valid returns with
    ''' every amount negated. They are joined with union all, summed again per product, joined to
    ''' 产品信息, filtered by the product condition and sorted by product code.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sumcol_Text As String = "产品名称"
        ' 作废数量 appears only here; it carries voided quantities separately, while 数量 and the
        ' amounts hold net valid sales.
        Dim str_hj_col() As String = {"数量", "数量2", "含税金额", "不含税金额", "作废数量"}
        Dim Sub_sqlstr As String = ""
        Dim RD As OleDb.OleDbDataReader = Nothing
        Dim Sqlstr_dj As String = ""
        Dim Sqlstr_th As String = ""
        Dim Sqlstr_zf As String = ""
        Dim Sqlstr_main As String
        Dim Sqlstr_mx As String
        Dim countnum As Integer
        Dim T_Sqlstr As String
        Dim SqlstrIn As String = ""
        Me.Cursor = Cursors.WaitCursor
        Try
            Sqlstr_main = ""
            ' Conditions apply straight to the detail-to-header join. Unprefixed columns such as
            ' 单位编号, 经手人 and 单据状态 resolve against whichever of the two tables has them.
            SqlStr = " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between " & "###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "###" & " and " & "###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.仓库 =" & "'" & SqlText(cmbck.Text) & "'"
            End If
            If Me.Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
            End If
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='销售出库单'"
            If Me.Uc_kh1.GetBh() <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & SqlText(Me.Uc_kh1.GetBh) & "'"
            End If
            If Me.cmbjsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and [经手人]= '" & SqlText(Me.cmbjsr.GetGh()) & "'"
            End If
            If Me.CmbDjState.Text <> "" Then
                Select Case Me.CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                End Select
            End If
            If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and [转入仓库]= '" & SqlText(Me.cmbxs_type.Text) & "'"
            End If
            SqlStr = SqlStr & Xs_Cond("dj.")
            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"
            End If
            If Me.txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
            End If

            If Me.txtxsdd_djbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[订单单据编号]='" & SqlText(Me.txtxsdd_djbh.Text) & "'"
            End If
            If Me.PanPC.Visible And Me.txtPC.Text <> "" Then
                SqlStr = SqlStr & " and [批次]='" & SqlText(Me.txtPC.Text) & "'"
            End If


            ' Sqlstr_main holds only FROM and WHERE. Each branch below puts its own SELECT in
            ' front and appends further AND conditions.
            Sqlstr_main = SqlStr '主查询 完成


            ' The void branch counts quantity only in 作废数量, with zero money columns. It adds no 退货
            ' condition, so voided normal and voided return notes both count here.
            If Me.chkzt_ZFDJ.Checked Then
                SqlStr = "select djmx.产品编号,0 as 数量,0 as 含税金额,0 as 不含税金额,SUM(djmx.数量) AS 作废数量   "
                SqlStr = SqlStr & Sqlstr_main
                ' True or False is turned into text by the concatenation; this branch keeps only
                ' voided notes.
                SqlStr = SqlStr & " and [作废]= " & True
                SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
                Sqlstr_zf = SqlStr.ToString()
            End If

            ' All three branches output the same five columns in the same order, which union all
            ' requires.
            If Me.chkzt_YXDJ.Checked And Me.chkTH_False.Checked Then
                SqlStr = "select djmx.产品编号,SUM(djmx.数量) as 数量,SUM(djmx.金额) as 含税金额,SUM(djmx.盘点前金额) as 不含税金额 ,0 AS 作废数量   "
                SqlStr = SqlStr & Sqlstr_main
                SqlStr = SqlStr & " and [作废]= " & False
                SqlStr = SqlStr & " and [退货]= " & False
                SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
                Sqlstr_dj = SqlStr.ToString()
            End If


            If Me.chkzt_YXDJ.Checked And Me.chkTH_True.Checked Then
                ' Negated returns cancel sales in the outer sum. For example, a product sold 10
                ' and returned 3 totals 10 + (-3) = 7 in 数量.
                SqlStr = "select djmx.产品编号,SUM(djmx.数量 * -1) as 数量,SUM(djmx.金额 * -1) as 含税金额,SUM(djmx.盘点前金额 * -1) as 不含税金额,0 AS 作废数量   "
                SqlStr = SqlStr & Sqlstr_main
                SqlStr = SqlStr & " and [作废]= " & False
                SqlStr = SqlStr & " and [退货]= " & True
                SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
                Sqlstr_th = SqlStr.ToString()

            End If


            ' Each branch is added in parentheses followed by "union all", and the final keyword
            ' is cut off afterwards. For example, "(A) union all   (B) union all" becomes "(A)
            ' union all   (B) ".
            SqlstrIn = ""
            If Sqlstr_dj <> "" Then
                SqlstrIn = SqlstrIn & "   (" & Sqlstr_dj & ") union all"
            End If
            If Sqlstr_th <> "" Then
                SqlstrIn = SqlstrIn & "   (" & Sqlstr_th & ") union all"
            End If

            If Sqlstr_zf <> "" Then
                SqlstrIn = SqlstrIn & "   (" & Sqlstr_zf & ") union all"
            End If
            If SqlstrIn = "" Then
                MessageBox.Show("您还没有选择筛选条件!")
                Exit Sub
            Else
                SqlstrIn = SqlstrIn.Substring(0, SqlstrIn.Length - "union all".Length)
            End If
            ' When LOC_Str_DbType is not "access", the union goes into a derived table aliased
            ' ppp. For Access it follows FROM directly.
            If Not LOC_Str_DbType = "access" Then
                SqlstrIn = "select  *  from (" & SqlstrIn & ") ppp"
            Else
                SqlstrIn = "select  *  from " & SqlstrIn
            End If


            ' The outer grouping sums the branch rows per product, so each product code ends up in
            ' one row that holds net sales and voided quantity side by side.
            T_Sqlstr = "select 产品编号,sum(数量) as 数量,sum(含税金额) as 含税金额,sum(不含税金额) as 不含税金额,sum(作废数量) as 作废数量 "

            ' Likewise, the grouping subquery gets the alias hhh only when the database is not
            ' Access.
            If Not LOC_Str_DbType = "access" Then
                T_Sqlstr = T_Sqlstr & " from (" & SqlstrIn & ") hhh group by hhh.产品编号"
            Else
                T_Sqlstr = T_Sqlstr & " from (" & SqlstrIn & ") group by 产品编号"
            End If
            '**********  产生分组统计SQL   end**********************************************



            '*******************************************************

            Sqlstr_mx = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2 ,mx.含税金额,mx.不含税金额,作废数量 from (" & T_Sqlstr.ToString() & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' The product condition is applied after aggregation, against the joined 产品信息 columns.
            ' It removes whole product rows, not single detail lines.
            Select Case Find_Type.ToLower
                Case "sql" '
                    If Me.Find_SP_Window_FLag Then
                        Sub_sqlstr = Me.UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sub_sqlstr = Outform_in_Sqlstr
            End Select

            If Sub_sqlstr <> "" Then
                '找出满足产品信息要求的编号
                Sqlstr_mx = Sqlstr_mx & " where (" & Sub_sqlstr & ")"
            End If

            Sqlstr_mx = Sqlstr_mx & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(Sqlstr_mx, RD)

            Dt = New DataTable
            Dt.Load(RD)

            ' 数量2 starts as a copy of 单位2_换算 and is overwritten here from the summed quantity of
            ' each product.
            For countnum = 0 To Dt.Rows.Count - 1
                Dt.Rows(countnum).Item("数量2") = Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(countnum).Item("产品编号").ToString, CDec(Dt.Rows(countnum).Item("数量")), Dt.Rows(countnum).Item("单位2").ToString, Dt.Rows(countnum).Item("单位2_换算").ToString)

            Next

            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = str_hj_col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty pairs because product rows have no 作废 or 退货 column. For the same reason this
            ' mode skips the row colouring.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(RD) Then
                RD.Close()
            End If
            Me.Cursor = Cursors.Default
            '关闭 友好提示窗体
            Prompt_Proc_Close()
        End Try

    End Sub
    ''' <summary>
    ''' Hides the money columns listed in str_hj_col according to the employee's permissions, then
    ''' applies the 销售出库单 settings for the 单位2, 序列号 and 批次 columns. It is called after each binding
    ''' and after the grid settings dialog.
    ''' </summary>
    Private Sub Check_Qx()

        Dim str_hj_col() As String = {"进货价", "最后进货价", "成本单价", "成本金额", "含税单价", "含税金额", "税率", "折扣", "不含税单价", "不含税金额", "金额", "合计金额", "合计含税金额", "合计不含税金额"}
        Dim str_Not_Hide() As String = {}

        Call Mdl_公共子程序.Set_DGV_YgQx(DGV, str_hj_col, str_Not_Hide) '按照员工权限 设置 表格是否显示 成本
        Call Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "销售出库单") '再检查  表格是否显示  单位2  序列号  批次
    End Sub
    ''' <summary>
    ''' Hides the search panel and every Button directly inside Pan_btn except close, view, print,
    ''' batch print and change. Controls in Pan_btn that are not buttons keep their visibility.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Dim ctrl
        Dim objBtn As Button
        Dim btntext As String
        Me.Pan_find.Visible = False
        For Each ctrl In Me.Pan_btn.Controls
            If TypeOf (ctrl) Is Button Then
                objBtn = CType(ctrl, Button)
                btntext = objBtn.Name
                Select Case btntext
                    Case Btnclose.Name, Me.btnlook.Name, BtnPrn.Name, Me.btnprn_mult.Name, BtnChg.Name
                        objBtn.Visible = True
                    Case Else
                        objBtn.Visible = False
                End Select

            End If
        Next
    End Sub
    ''' <summary>
    ''' One row per note. In "sql" mode the WHERE is built from the controls. For any other
    ''' Find_Type the caller text follows FROM verbatim, so it must supply its own WHERE or nothing.
    ''' The reader is passed to CLass_Dgv, which fills Dt itself.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored even when empty, so after a control-driven run the change handlers go back to the
        ' control-driven query.
        Me._Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Sumcol_Text As String = "单据编号"
        Dim str_hj_col() As String = {"合计数量", "合计含税金额", "合计不含税金额"}
        Dim RD As OleDb.OleDbDataReader = Nothing
        Dim Sqlstr_provider As String
        Dim Sqlstr_find As String
        Dim Sqlstr_main As String

        Me.Cursor = Cursors.WaitCursor
        Try
            ' 合计金额 is shown as 合计含税金额, 合计盘点前金额 as 合计不含税金额 and 转入仓库 as 销售类型. Those aliases, plus
            ' 合计数量, are what the totals row sums.
            SqlStr = "select  单据编号, 客户信息.客户, 日期,仓库,退货,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量,合计金额 as 合计含税金额,合计盘点前金额 as 合计不含税金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期,转入仓库 as 销售类型"
            SqlStr = SqlStr & " from 业务单据 left join [客户信息]    on 业务单据.单位编号=客户信息.客户编号 "
            ' Only an exact "sql", case-insensitive, builds conditions from the controls. Every
            ' other value takes the outside text.
            If Find_Type.ToLower = "sql" Then
                '=============窗体赋值用   定义查询条件===============================================
                SqlStr = SqlStr & " where [日期] between " & "###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "###" & " and " & "###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and 仓库=" & "'" & SqlText(cmbck.Text) & "'"
                End If
                If Me.Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
                End If
                ' The audit flag comes from the 正式单 radio here too, so the queried type always
                ' matches the button set shown.
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='销售出库单'"
                If Me.Uc_kh1.GetBh() <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & SqlText(Me.Uc_kh1.GetBh) & "'"
                End If

                If Me.cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"
                End If
                If Me.txtscrwdh.Text <> "" Then
                    SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
                End If


                If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
                ElseIf Me.chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf Me.chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If


                If Me.chkTH_False.Checked And Me.chkTH_True.Checked Then
                ElseIf Me.chkTH_False.Checked Then
                    SqlStr = SqlStr & " and [退货]= " & False
                ElseIf Me.chkTH_True.Checked Then
                    SqlStr = SqlStr & " and [退货]= " & True
                End If

                If Me.cmbjsr.GetGh() <> "" Then
                    SqlStr = SqlStr & " and [经手人]= '" & SqlText(Me.cmbjsr.GetGh()) & "'"
                End If

                If Me.CmbDjState.Text <> "" Then
                    Select Case Me.CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                    End Select
                End If

                If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                    SqlStr = SqlStr & " and [转入仓库]= '" & SqlText(Me.cmbxs_type.Text) & "'"
                End If
                ' Empty prefix, because this query names header columns without an alias.
                SqlStr = SqlStr & Xs_Cond("")

                ' The product filter limits notes to those having at least one 销售出库单 detail line
                ' whose product matches.
                If Find_SP_Window_FLag Then
                    ' This runs only in "sql" mode, so an outside condition never brings in the
                    ' product filter for per-note rows.
                    Sqlstr_find = Me.UC_find_windows_sp1.Get_SQLstr()
                    If Sqlstr_find <> "" Then
                        Sqlstr_provider = "select [产品编号] from [产品信息] where " & Sqlstr_find
                        Sqlstr_main = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sqlstr_provider & ") and 业务类型='销售出库单'"
                        SqlStr = SqlStr & " and [单据编号] in (" & Sqlstr_main & ")"
                    End If

                End If

                ' The order number and batch filters also become IN subqueries over detail lines,
                ' so a note qualifies if any one of its lines matches.
                If Me.txtxsdd_djbh.Text <> "" Then
                    Dim find_Type_In_center As String
                    find_Type_In_center = "select [单据编号] from 业务单据明细 where [订单单据编号]='" & SqlText(Me.txtxsdd_djbh.Text) & "'"
                    SqlStr = SqlStr & " and [单据编号] in (" & find_Type_In_center & ")"
                End If
                If Me.PanPC.Visible And Me.txtPC.Text <> "" Then
                    Dim find_Type_In_center As String
                    find_Type_In_center = "select [单据编号] from 业务单据明细 where [批次]='" & SqlText(Me.txtPC.Text) & "'"
                    SqlStr = SqlStr & " and [单据编号] in (" & find_Type_In_center & ")"
                End If

            Else
                '=============窗体外部调用   直接添加条件===============================================
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If


            ' Applied in both branches, so outside text must not carry its own ORDER BY.
            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString(), RD)

            ' Dt starts empty here. OC_SQLreader_fill_DT loads it from the reader set through
            ' T_SQLreader, whereas the other modes load Dt themselves.
            Dt = New DataTable
            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = RD
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = str_hj_col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Filling must come before adding the totals row and binding, which both work on the
            ' loaded table.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")

            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【销售出库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(RD) Then
                RD.Close()
            End If
            Me.Cursor = Cursors.Default
            '关闭 友好提示窗体
            Prompt_Proc_Close()

        End Try

    End Sub
#End Region
#Region "定义选择表头 分组汇总并排序"
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Only the clicked column index is passed on. How the column is grouped or sorted is left
        ' to CLass_Dgv.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
#End Region
#Region "定义[关闭]按钮功能"
    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Close()

    End Sub

#End Region
#Region "定义 【表格设置】 功能"
    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frmDgv_Set As frmDgvMenu
        ' The settings dialog gets the grid name for the current mode and opens at the mouse
        ' position.
        frmDgv_Set = New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        frmDgv_Set.Left = MousePosition.X  '只是设置窗体的位置属性
        frmDgv_Set.Top = MousePosition.Y  '只是设置窗体的位置属性
        frmDgv_Set.ShowDialog()
        frmDgv_Set.Dispose()
        ' Reapplies the permission and unit hiding after the dialog, so columns shown there stay
        ' bound by those rules.
        Check_Qx()

    End Sub
#End Region
#Region "实现查看单据功能"

    ''' <summary>
    ''' Opens the note in the current row through Ywdj_Look_DJ with the last argument False.
    ''' btncopydj_Click makes the same call with True. Without a current row only a message is
    ''' shown.
    ''' </summary>
    Private Sub btnlook_Click(sender As System.Object, e As System.EventArgs) Handles btnlook.Click
        Dim Orderbh As String

        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        Orderbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Orderbh = DGV.CurrentRow.Cells("单据编号").Value.ToString

        Ywdj_Look_DJ(Orderbh, "销售出库单", False, "", False)

    End Sub
    ''' <summary>
    ''' Same as viewing, except that a row whose 单据编号 contains 合计 (the totals row) is refused before
    ''' Ywdj_Look_DJ is called with True.
    ''' </summary>
    Private Sub btncopydj_Click(sender As System.Object, e As System.EventArgs) Handles btncopydj.Click
        Dim Orderbh As String

        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        Orderbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Orderbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Orderbh.IndexOf("合计") >= 0 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Ywdj_Look_DJ(Orderbh, "销售出库单", False, "", True)


    End Sub
#End Region

#Region "实现 单据类型 FrmFind_Type  单据状态查找 Click  CheckedChanged 事件"
    Private Sub optdjtype_zsd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Both type radios run this same assignment, so whichever handler fires, the property ends
        ' up matching the checked radio.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, Me.optdjtype_ydd.Name)
        ' A switch fires both radio handlers, but only the radio that became checked queries, so
        ' one switch gives one query. While the form is hidden, as during loading, nothing
        ' queries.
        If Me.Visible = True Then
            If Me.optdjtype_zsd.Checked = True Then
                Call Find_sp("sql")
            End If

        End If

    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        ' Mirrors optdjtype_zsd_CheckedChanged, so the button set and the single query stay the
        ' same whichever handler fires first.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, Me.optdjtype_ydd.Name)
        If Me.Visible = True Then
            If Me.optdjtype_ydd.Checked = True Then
                Call Find_sp("sql")
            End If

        End If

    End Sub
#End Region
#Region "定义 显示方式 (单据，明细，统计 )  changed事件"
    Private Sub Optdispmode_dj_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Like the type radios, the display radios query only when visible and only for the one
        ' that became checked.
        If Me.Visible = True Then
            If Me.Optdispmode_dj.Checked = True Then
                Call Find_sp("sql")
            End If

        End If

    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True Then
            If Me.Optdispmode_mx.Checked = True Then
                Call Find_sp("sql")
            End If

        End If
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True Then
            If Me.Optdispmode_tj.Checked = True Then
                Call Find_sp("sql")
            End If

        End If

    End Sub
#End Region
#Region "删除【待审核单】功能"
    ''' <summary>
    ''' After confirmation, collects the note numbers of the selected rows, deletes them through
    ''' Ywdj_Del as 销售出库单, renumbers the rows of the grid and re-queries. Refused in product-total
    ''' mode, and only a message is shown when nothing is selected.
    ''' </summary>
    Private Sub btndelydd_Click(sender As System.Object, e As System.EventArgs) Handles btndelydd.Click
        Dim Orderbh_arr() As String

        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If MsgBox("您确认要删除这些选中的单据吗？", vbYesNo) = vbNo Then Exit Sub

        ' Starts from an empty array (upper bound -1) that Select_Dgv_Rows fills with the chosen
        ' numbers.
        ReDim Orderbh_arr(-1) '定义空的Byname数组
        If Select_Dgv_Rows(DGV, "单据编号", Orderbh_arr, False, False, True, False) Then
            Ywdj_Del(Orderbh_arr, "销售出库单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", vbInformation)
            Call Find_sp("sql")
            Exit Sub
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
    End Sub
#End Region
#Region "实现 【撤消作废】功能"
    ''' <summary>
    ''' Acts only on the first note Ret_djbh collected, index 0, and only if its date passes
    ''' Check_JZ_Date. A frmyw_xsckd created with True does the work, and the list is re-queried
    ''' only if Dj_CXZF reports success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As System.Object, e As System.EventArgs) Handles btndj_cxzf.Click
        Dim Frm As frmyw_xsckd
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If Not Ret_djbh() Then
            Exit Sub
        End If
        If Not Check_JZ_Date(Select_rq(0)) Then
            Exit Sub
        End If
        Frm = New frmyw_xsckd(True)

        If Frm Is Nothing OrElse Frm.IsDisposed Then
            Exit Sub
        End If
        If Frm.Dj_CXZF(Me.Select_djbh(0)) Then
            Call Find_sp("sql")
        End If

        Frm.Dispose()
    End Sub
#End Region
#Region "实现 【作废单据】功能"
    ''' <summary>
    ''' Same flow as undoing a void: first picked note only, date check on Select_rq(0), then Dj_ZF
    ''' through a frmyw_xsckd created with True, and a re-query on success.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As System.Object, e As System.EventArgs) Handles btndj_zf.Click
        Dim Frm As frmyw_xsckd
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If Not Ret_djbh() Then
            Exit Sub
        End If
        If Not Check_JZ_Date(Select_rq(0)) Then
            Exit Sub
        End If
        Frm = New frmyw_xsckd(True)
        If Frm Is Nothing OrElse Frm.IsDisposed Then
            Exit Sub
        End If
        If Frm.Dj_ZF(Me.Select_djbh(0)) Then
            Call Find_sp("sql")
        End If

        Frm.Dispose()
    End Sub
#End Region
#Region "定义 生成表格名"

    ''' <summary>
    ''' Builds the layout key from form name, grid name and mode. For a form named F in per-line
    ''' mode it gives "F.DGV.明细". With no display radio checked it returns an empty string.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String


        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".单据"

        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".汇总"
        End If
        Return ""
    End Function
#End Region
#Region "实现检查按钮可操作性"


    ''' <summary>
    ''' In product-total mode each row is a product rather than a note, so every action that needs
    ''' note numbers calls this first and stops on False.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        Dim Flag As Boolean

        Flag = Optdispmode_tj.Checked()
        If Flag Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If

        Return True

    End Function
#End Region
#Region "定义批量打印事件"
    Private Sub btnprn_mult_Click(sender As System.Object, e As System.EventArgs) Handles btnprn_mult.Click
        ' Gives the batch print form only the note kind 销售出库单; no rows from the current grid are
        ' passed.
        Dim Frm_prn As New Frmprndj_mult("销售出库单")

        Frm_prn.ShowDialog()
        Frm_prn.Dispose()

    End Sub
#End Region
#Region "定义【审核单据】【撤消审核】button事件"
    ''' <summary>
    ''' Audits the selected notes one by one, each through a new frmyw_xsckd. The loop stops at the
    ''' first note whose DJ_SH returns False, leaving the later notes unaudited. The list is
    ''' re-queried either way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As System.Object, e As System.EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If


        '单据，选择订单号
        Dim Orderbh_arr() As String
        Dim FB As frmyw_xsckd
        Dim i As Integer

        ' Empty array (upper bound -1) for Select_Dgv_Rows to fill.
        ReDim Orderbh_arr(-1) '定义空的Byname数组
        If Select_Dgv_Rows(DGV, "单据编号", Orderbh_arr, False, False, True, False) Then
            For i = 0 To Orderbh_arr.GetUpperBound(0)
                FB = New frmyw_xsckd(True)
                If Not FB.DJ_SH(Orderbh_arr(i), True, True, True) Then
                    Exit For
                End If
                FB.Dispose()
            Next
            Call Find_sp("sql")
            Exit Sub
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same loop as auditing, calling DJ_CxSH with False. It stops at the first failing note and
    ''' re-queries either way.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As System.Object, e As System.EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If


        '单据，选择订单号
        Dim Orderbh_arr() As String
        Dim FB As frmyw_xsckd
        Dim i As Integer

        ReDim Orderbh_arr(-1) '定义空的Byname数组
        If Select_Dgv_Rows(DGV, "单据编号", Orderbh_arr, False, False, True, False) Then
            For i = 0 To Orderbh_arr.GetUpperBound(0)
                FB = New frmyw_xsckd(True)
                If Not FB.DJ_CxSH(Orderbh_arr(i), False) Then
                    Exit For
                End If
                FB.Dispose()
            Next
            Call Find_sp("sql")
            Exit Sub
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
    End Sub
#End Region
#Region "定义 【更改】button事件"
    Private Sub btnchgdj_Click(sender As System.Object, e As System.EventArgs) Handles BtnChg.Click
        ' Only opens the change menu at the cursor. Each menu item makes its own mode, selection
        ' and date checks.
        Me.ContextMenuStrip更改.Show(MousePosition)
    End Sub
    ''' <summary>
    ''' Changes the remark of every picked note. Every picked date must pass Check_JZ_Date, and a
    ''' single failure cancels the whole change before the window opens.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim i As Integer
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If


        If Not Ret_djbh() Then
            Exit Sub
        End If
        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then
                Exit Sub
            End If
        Next

        If Chg_Djbz_Window(Me.Select_djbh, "销售出库单") Then

            '更改成功 再次 查询
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same checks as the remark change, but it opens the status window. On success it re-queries
    ''' by the same rule.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim i As Integer
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        If Not Ret_djbh() Then
            Exit Sub
        End If
        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then
                Exit Sub
            End If
        Next


        If Chg_DjZT_Window(Me.Select_djbh, "销售出库单") Then
            '更改成功 再次 查询
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql")
            Else
                Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If


    End Sub

#End Region
#Region "【生产任务单号】  选择订单号"
    Private Sub BtnSelect_scrwd_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' The number chosen in the 生产任务单 picker replaces the text box content. Find_sp_mx,
        ' Find_sp_tj and Find_sp_hz match it exactly against 生产任务单_单据编号.
        Me.txtscrwdh.Text = Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub
#End Region
#Region "【销售订单】  选择订单号"
    Private Sub btnselect_xsdd_djbh_Click(sender As System.Object, e As System.EventArgs) Handles btnselect_xsdd_djbh.Click
        ' The chosen 销售订单 number is matched exactly against the 订单单据编号 of detail lines in all
        ' three query modes.
        Me.txtxsdd_djbh.Text = Mdl_公共子程序.Select_Djbh("销售订单")
    End Sub
#End Region

#Region "定义 表格右键菜单"
    ''' <summary>
    ''' Only the right button opens the shared grid menu for 销售出库单.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Passes the screen cursor position and the note kind, so the shared menu opens at the
            ' pointer for 销售出库单.
            proc_dgv_mouse_right(sender, e, Control.MousePosition, "销售出库单")
        End If
    End Sub
#End Region
#Region "定义【新增入库】【新增退货】"
    Private Sub btnadd_Click(sender As System.Object, e As System.EventArgs) Handles btnadd.Click
        ' New notes and new returns are opened through the shared menu procedures rather than from
        ' this form's grid.
        Menu_销售出库()
    End Sub
    Private Sub btnaddth_Click(sender As System.Object, e As System.EventArgs) Handles btnaddth.Click
        Menu_销售退货()
    End Sub

#End Region

     ''' <summary>
    ''' Conditions on payment, expected payment date, carrier and invoice that only a sales slip
    ''' has; Prefix names the header table alias ("dj.") or is empty.
    ''' </summary>
    Private Function Xs_Cond(ByVal Prefix As String) As String
        ' Each condition starts with " and ", so the caller must already have a WHERE. For
        ' example, "已到款" with carrier X and Prefix "dj." gives " and dj.[到款]= True and
        ' dj.[物流公司]='X'". The expected-payment range applies only while chkdk_yjrq is ticked; its
        ' dates use OC_format_Date in quotes, unlike the ### form used for 日期.
        Dim W As String = ""
        If cmbdk_flag.Text <> "所有" And cmbdk_flag.Text <> "" Then W &= " and " & Prefix & "[到款]= " & IIf(cmbdk_flag.Text = "已到款", True, False)
        If chkdk_yjrq.Checked Then W &= " and " & Prefix & "[预计到款日期] >='" & dtpdk_yjrq1.Value.ToString(OC_format_Date) & "' and " & Prefix & "[预计到款日期] <='" & dtpdk_yjrq2.Value.ToString(OC_format_Date) & "'"
        If cmbwl_gs.Text <> "" Then W &= " and " & Prefix & "[物流公司]='" & SqlText(cmbwl_gs.Text) & "'"
        If txtwl_ydhm.Text <> "" Then W &= " and " & Prefix & "[运单号码] like '%" & SqlText(txtwl_ydhm.Text) & "%'"
        If cmbsfkp.Text <> "所有" And cmbsfkp.Text <> "" Then W &= " and " & Prefix & "[是否开票]= " & IIf(cmbsfkp.Text = "开票", True, False)
        If cmbfplx.Text <> "" Then W &= " and " & Prefix & "[发票类型]='" & SqlText(cmbfplx.Text) & "'"
        Return W
    End Function

    ''' <summary>
    ''' Re-queries only after a change reported success. It uses the same rule as the remark and
    ''' status handlers for repeating the stored outside condition.
    ''' </summary>
    Private Sub Chg_After(ByVal ok As Boolean)
        If Not ok Then Exit Sub
        If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
            Find_sp("sql")
        Else
            Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
        End If
    End Sub

    Private Sub 更改物流信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改物流信息ToolStripMenuItem.Click
        ' OrElse skips Ret_djbh in product-total mode, so no selection message appears after the
        ' refusal.
        If Not Check_Btn_Allow() OrElse Not Ret_djbh() Then Exit Sub
        ' Every picked note's date must pass Check_JZ_Date. One failure stops the logistics change
        ' for all of them.
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        Chg_After(Chg_Dj_WL_Window(Select_djbh, "销售出库单"))
    End Sub

    Private Sub 更改到款状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改到款状态ToolStripMenuItem.Click
        ' Same checks as the logistics change. The window then edits the payment and invoice
        ' fields that Xs_Cond filters on.
        If Not Check_Btn_Allow() OrElse Not Ret_djbh() Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        Chg_After(Chg_Dj_DK_and_FP_Window(Select_djbh, "销售出库单"))
    End Sub
End Class
