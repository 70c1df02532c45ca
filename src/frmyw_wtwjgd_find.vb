' Searches business documents whose 业务类型 is '委托外加工单'. It builds an SQL string from the filter
' controls, runs it through CNmain.RunSql, and passes the resulting DataTable to
' Class_SQLRD_DT_DGV, which fills DGV with row numbers, a sum row and colouring. Find_sp is the
' single entry point: it checks that at least one state box is ticked, then dispatches on the
' display-mode radio buttons to Find_sp_hz (one row per document), Find_sp_mx (one row per detail
' line) or Find_sp_tj (totals per product). Ret_djbh copies the chosen grid rows into Select_djbh
' and Select_rq, which the pick, void, unvoid and change handlers rely on. Cur_Find_DJ_TYPE and
' Work_State_str together decide which buttons show, and handlers that change documents run
' Find_sp again afterwards so the grid reflects the change.
Imports System.Data.OleDb
Public Class frmyw_wtwjgd_find
    ''' <summary>
    ''' Shared grid helper; each Find_sp_* variant sets its T_* properties again before filling, and
    ''' the header-click and delete handlers also call into it.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Last query text built by a Find_sp_* variant; in Find_sp_tj it holds only the inner grouped
    ''' query, while the text actually executed there is SqlStr_Group.
    ''' </summary>
    Dim SqlStr As String
    ''' <summary>
    ''' Replaced with a new DataTable on every search and handed to the grid helper through T_Dt.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Document numbers taken from the grid by Ret_djbh; being public, it holds the chosen numbers
    ''' once the form has set DialogResult to OK in pick mode.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Parallel to Select_djbh: entry i is the 日期 of the row whose number is Select_djbh(i), used
    ''' for the Check_JZ_Date checks before voiding or changing documents.
    ''' </summary>
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd rather than a flag, so the property setter
    ''' decides by comparing names.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State; the value "单选" makes the setter of Cur_Find_DJ_TYPE hide the
    ''' editing buttons.
    ''' </summary>
    Private Work_State_str As String = ""
    ''' <summary>
    ''' True while the product filter panel is shown; only then does a "sql" search add
    ''' UC_find_windows_sp1.Get_SQLstr as a product condition.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' The external condition last passed to Find_sp_hz, kept so the remark and state change
    ''' handlers can repeat the same search; every Find_sp_hz call overwrites it, so a "sql" search
    ''' resets it to empty.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_查看单据", True, "") = False Then
            Me.Close()
        Else
        End If
    End Sub
    Private Sub frmpf_find_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Assigning through the property runs Find_SP_Windows_Disp, so the panel height and button
        ' caption match the flag each time the form is activated.
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Toggles the product filter panel; going through the property rather than the field is
        ' what redraws it.
        Me.Find_SP_Window_FLag_SetAndRet = Not (Find_SP_Window_FLag)
    End Sub
    ''' <summary>
    ''' Setting this property is how the flag should change: the setter updates the field and
    ''' immediately redraws the filter area, which writing Find_SP_Window_FLag directly would not
    ''' do.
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
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps Pan_find tall enough to reach the bottom edge of the product filter control
        ' whenever that control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' Collapsed, Pan_find shrinks to the height of Pandj so only the document filters remain;
    ''' expanded, it stretches to the bottom edge of UC_find_windows_sp1.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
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
    ''' The setter drives button visibility: for formal documents (optdjtype_zsd) void and unvoid
    ''' are shown and gated by permission while delete and approve are hidden; for the other type
    ''' the opposite set applies. Permissions are queried again through OC_Check_Ygqx on every
    ''' assignment.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                ' Both void buttons are enabled by the same permission name.
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_正式单_作废", False, "")
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_存为待审核单", False, "")
            Else
                ' Pending documents: delete is shown but enabled only with its permission, approve
                ' is shown only with its permission.
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            ' The "单选" check runs after the type branch so it overrides, for the listed buttons,
            ' whatever that branch just made visible.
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
    ''' The setter of Cur_Find_DJ_TYPE reads Work_State_str, so the state is stored first and
    ''' Cur_Find_DJ_TYPE is assigned again at the end to apply it. Always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Me.Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' In pick mode full-row selection makes clicked rows appear in DGV.SelectedRows,
                ' which Ret_djbh reads first.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The formal type is set first so the buttons match before any search.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        ' Both date ranges start from the same report defaults; the valid-date range filters only
        ' while chkyxrq is ticked.
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        dtpyxrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        dtpyxrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        ' Filling the controls here does not start a search, because the radio-button handlers
        ' search only once Me.Visible is True.
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Mdl_填充.Fill_Hkjsfs(Me.cmbFkfs)
        Mdl_填充.Fill_Fhfs(Me.CmbJhfs)
        Mdl_填充.Fill_DjState(Me.CmbDjState, True)
        Me.Uc_Gys1.Fill_Val()
    End Sub

    ''' <summary>
    ''' Shared by the select button and a grid double-click: in pick mode (select button visible) it
    ''' stores the selection and closes with OK; otherwise it opens the current document through
    ''' btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        ' Refused in product-totals mode, where the rows are products rather than documents.
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If BtnSelect_djbh.Visible Then
            If Ret_djbh() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub

    Private Sub DGV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter completes the pick only in pick mode; in other modes the key is left to the
            ' grid.
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid and returns False when nothing usable is
    ''' selected; rows whose 日期 cell is not a date are skipped.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        ' With no full-row selection the current row is used instead; Select_djbh is first reset
        ' to one empty entry so a failed pick leaves no earlier number in it.
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row without a valid date returns False without a message.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' m is the count of kept rows minus one; ReDim Preserve grows both arrays together so
            ' their indexes stay aligned. Example: three selected rows where the second has no
            ' date give m = 1 and two entries in each array.
            Dim i, m As Integer
            m = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then
                    Continue For
                End If
                m = m + 1
                ReDim Preserve Select_djbh(m)
                Select_djbh(m) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(m)
                Select_rq(m) = DGV.SelectedRows(i).Cells("日期").Value
            Next
            ' m still at -1 means every selected row was skipped.
            If m = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The print form receives the per-mode table name, so each display mode prints with its
        ' own settings.
        Dim Fom As New FrmPrnDGV(DGV, Get_Tab_Dgv_Name(), "委托外加工单", "")

        If Fom Is Nothing OrElse Fom.IsDisposed Then
            Exit Sub
        End If
        Fom.ShowDialog()
        Fom.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        ' The search button always builds conditions from the form's controls.
        Find_sp("sql")
    End Sub
    ''' <summary>
    ''' Requires at least one of the 有效/作废 state boxes; without this guard neither box would add a
    ''' 作废 condition and the search would return documents in both states.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Find_Type "sql" builds conditions from the controls, "outform_in_sqlstr" uses the caller's
    ''' Outform_in_Sqlstr instead. Only the routine of a checked display mode runs; with no mode
    ''' checked nothing is searched.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Check_Start_Find_Condition() = False Then Exit Sub
        If Optdispmode_dj.Checked = True Then
            Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_mx.Checked = True Then
            Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_tj.Checked = True Then
            Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If

    End Sub
    ''' <summary>
    ''' Detail mode: one row per document line. The line query (djmx) is filtered on approval,
    ''' product condition, number and 业务类型 first, then left-joined to the header query (dj) so date,
    ''' supplier and state filters apply through dj columns.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim datread As OleDbDataReader = Nothing
        Dim Hj_cols() As String = {"数量", "数量2", "金额"}
        Dim Sumcol_Text As String = "产品名称"
        Dim SelectStr_sp As String = "" '选择产品
        Dim sqlStr_dj As String
        Dim SqlStr_djmx As String

        Me.Cursor = Cursors.WaitCursor
        Try
            ' In "sql" mode the product condition comes from the filter panel only while it is
            ' open; in "outform_in_sqlstr" mode the caller's text becomes the product condition;
            ' any other Find_Type leaves it empty.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        SelectStr_sp = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    SelectStr_sp = Outform_in_Sqlstr
            End Select

            sqlStr_dj = "select [zb].*,[gys].[供应商]" _
            & " from 业务单据 zb" _
            & " left join [供应商信息] gys on zb.单位编号=gys.供应商编号"
            ' Product fields are joined inside the line query so the product condition and the
            ' output columns can both use them.
            SqlStr_djmx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" _
                & " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' IIf yields a Boolean that is concatenated as text; the checked type button selects
            ' formal or pending documents.
            SqlStr_djmx = SqlStr_djmx & " where  已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)
            If SelectStr_sp <> "" Then
                SqlStr_djmx = SqlStr_djmx & " and (" & SelectStr_sp & ")"
            End If

            '单号
            If Txtdjbh.Text <> "" Then
                ' Single quotes are doubled before user text is placed inside a quoted literal;
                ' every text filter below does the same.
                SqlStr_djmx = SqlStr_djmx & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            End If
            SqlStr_djmx = SqlStr_djmx & " and  业务类型='委托外加工单'"

            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.有效日期, dj.已审核,dj.作废,dj.单据状态,dj.付款方式,dj.交货方式,dj.负责人"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 as 数量2 only creates the column; its value is replaced after loading by the
            ' second-unit conversion.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单价,折扣,折后单价,税率,税后单价,金额 "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & SqlStr_djmx & ") as djmx  "
            ' Because the conditions below filter on dj columns, a line without a matching header
            ' is dropped by the dj.[日期] range.
            SqlStr = SqlStr & " left join (" & sqlStr_dj & ") as dj on djmx.[单据编号]=dj.单据编号 "

            '日期
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
            & "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            '有效期
            If chkyxrq.Checked = True Then
                ' The valid-date range applies only while chkyxrq is ticked; its dates are
                ' formatted and delimited the same way as the main date range.
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
                & "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            '供应商
            If Uc_Gys1.Getmc <> "" Then
                ' Detail mode filters the supplier by name (Getmc) against the joined 供应商 column,
                ' while document and totals modes filter by code (GetBh) on 单位编号.
                SqlStr = SqlStr & " and dj.[供应商]='" & Uc_Gys1.Getmc.Replace("'", "''") & "'"
            End If

            ' Both boxes ticked adds no 作废 condition, so both states are returned;
            ' Check_Start_Find_Condition has already ruled out neither being ticked.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then

            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            ' "所有未完成" is treated as any state other than '已完成'; any other non-empty text must
            ' match 单据状态 exactly.
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            If cmbFkfs.Text <> "" Then
                SqlStr = SqlStr & " and  dj.付款方式='" & cmbFkfs.Text.Replace("'", "''") & "'"
            End If
            If CmbJhfs.Text <> "" Then
                SqlStr = SqlStr & " and  dj.交货方式='" & CmbJhfs.Text.Replace("'", "''") & "'"
            End If

            ' Ordering by djmx.[id] within each document keeps the lines in their stored order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' RunSql fills datread by reference; the Finally block closes it again even when
            ' loading fails.
            CNmain.RunSql(SqlStr.ToString, datread)

            Dt = New DataTable
            Dt.Load(datread)
            datread.Close()

            Dim i As Integer
            For i = 0 To Dt.Rows.Count - 1
                ' Overwrites the placeholder 数量2 with the quantity converted to the second unit,
                ' computed from the row's product code, 数量, 单位2 and 单位2_换算.
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next
            ' Detaches the previous result before the helper binds the new table to DGV.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Adds the sum row over Hj_cols, labelled under Sumcol_Text, and passes the 作废 column
            ' with the value "true" to the helper.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Colours rows by the 作废 column after binding, since the cells exist only once the
            ' table is bound.
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            ' Runs after each fill so the permission-based column settings apply to the newly
            ' bound columns.
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【委托外加工单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing here covers every path out of the Try, including errors raised before the
            ' explicit Close above.
            If Not IsNothing(datread) Then datread.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Totals mode: an inner GROUP BY sums 数量 and 金额 per 产品编号 over lines of matching documents, and
    ''' an outer query adds product fields and applies the product condition in its own WHERE.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim datread As OleDbDataReader = Nothing
        Dim Hj_cols() As String = {"数量", "数量2", "金额"}
        Dim Sumcol_Text As String = "产品名称"
        Dim SelectStr_sp As String = "" '选择产品
        Dim SqlStr_Group As String

        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量,SUM(djmx.金额) AS 金额"
            ' Lines are left-joined to 业务单据, but the dj.[日期] range in the WHERE keeps only lines
            ' that have a header.
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            '日期
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
            & "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            '有效期
            If chkyxrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
                & "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            '单据编号
            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            End If

            SqlStr = SqlStr & " and dj.已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='委托外加工单'"
            If Uc_Gys1.GetBh <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh.Replace("'", "''") & "'"
            End If
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            If cmbFkfs.Text <> "" Then
                SqlStr = SqlStr & " and  付款方式='" & cmbFkfs.Text.Replace("'", "''") & "'"
            End If
            If CmbJhfs.Text <> "" Then
                SqlStr = SqlStr & " and  交货方式='" & CmbJhfs.Text.Replace("'", "''") & "'"
            End If

            ' One row per product code across all matching documents.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 as 数量2 only reserves the column; the loop below overwrites it with the
            ' converted total. Example: lines of 3 and 5 for one product give a single row with 数量
            ' 8, converted once.
            SqlStr_Group = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.金额 "
            SqlStr_Group = SqlStr_Group & " from (" & SqlStr.ToString & ")   mx left join 产品信息"
            SqlStr_Group = SqlStr_Group & " on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        SelectStr_sp = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    SelectStr_sp = Outform_in_Sqlstr
            End Select
            ' The product condition is the first and only WHERE of the outer query, applied after
            ' grouping.
            If SelectStr_sp <> "" Then
                SqlStr_Group = SqlStr_Group & " where (" & SelectStr_sp & ")"
            End If

            SqlStr_Group = SqlStr_Group & " order by mx.[产品编号]"

            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr_Group, datread)

            Dt = New DataTable
            ' The reader is left open here; the Finally block closes it.
            Dt.Load(datread)

            Dim i As Integer
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments: no void column is passed, because totals rows carry no 作废 field,
            ' and no colouring follows.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(datread) Then datread.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Applies employee permissions to the listed cost and amount columns, then lets
    ''' Set_DGV_Hide_Dw2_XLH_PC adjust columns for this document type.
    ''' </summary>
    Private Sub Check_Qx()
        Dim HJ_cols() As String = {"成本单价", "金额", "合计金额"}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, HJ_cols, New String() {})
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "委托外加工单")
    End Sub
    ''' <summary>
    ''' For use as a plain list: hides the filter panel and every button in Pan_btn except look,
    ''' both print buttons, close and change.
    ''' </summary>
    Public Sub close_Fun_Btn()

        Me.Pan_find.Visible = False
        For Each ctr As Object In Pan_btn.Controls
            If (TypeOf ctr Is Button) = True Then
                Dim btn As Button = CType(ctr, Button)
                Select Case btn.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        btn.Visible = True
                    Case Else
                        btn.Visible = False
                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Document mode: one row per header. In "sql" mode the conditions come from the controls; any
    ''' other Find_Type appends Outform_in_Sqlstr verbatim right after the FROM clause, so that text
    ''' must carry its own WHERE.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored on every call, so a later "sql" search clears the remembered external condition.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim datread As OleDbDataReader = Nothing
        Dim Hj_cols() As String = {"合计数量", "合计金额"}
        Dim Sumcol_Text As String = "单据编号"
        Dim SelectStr_sp As String = "" '选择产品
        Dim SqlStr_sp_bh As String
        Dim SqlStr_djbh As String

        Me.Cursor = Cursors.WaitCursor
        Try

            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,有效日期, 已审核,作废,单据状态,付款方式,交货方式,负责人"
            SqlStr = SqlStr & " ,合计数量,合计金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            If Find_Type.ToLower = "sql" Then
                '日期
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
                & "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

                '有效期
                If chkyxrq.Checked = True Then
                    SqlStr = SqlStr & " and  [有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) _
                    & "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                End If
                '单据编号
                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='委托外加工单'"
                If Uc_Gys1.GetBh <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh.Replace("'", "''") & "'"
                End If
                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                ElseIf chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If
                If cmbFkfs.Text <> "" Then
                    SqlStr = SqlStr & " and   付款方式='" & cmbFkfs.Text.Replace("'", "''") & "'"
                End If
                If CmbJhfs.Text <> "" Then
                    SqlStr = SqlStr & " and   交货方式='" & CmbJhfs.Text.Replace("'", "''") & "'"
                End If
                ' The product condition becomes a nested IN: product codes matching it, then
                ' numbers of 委托外加工单 documents holding any of those products, so a header is kept
                ' when at least one of its lines matches.
                If Find_SP_Window_FLag = True Then
                    SelectStr_sp = UC_find_windows_sp1.Get_SQLstr
                End If
                If SelectStr_sp <> "" Then
                    SqlStr_sp_bh = "select [产品编号] from [产品信息] where " & SelectStr_sp
                    SqlStr_djbh = "select [单据编号] from 业务单据明细 where [产品编号] in (" & SqlStr_sp_bh & ") and 业务类型='委托外加工单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & SqlStr_djbh & ")"
                End If
            Else
                ' Any other Find_Type skips all control-based filters, including dates and
                ' approval state.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, datread)

            ' Dt starts empty; OC_SQLreader_fill_DT loads it from T_SQLreader, so the reader must
            ' be assigned before that call. No 数量2 conversion is needed since this mode shows only
            ' header totals.
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = datread
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Order matters: fill the table, add the sum row, bind to the grid, then colour the
            ' bound rows.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【委托外加工单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(datread) Then datread.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are handed to the grid helper by column index.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' Column settings are keyed by Get_Tab_Dgv_Name, so each display mode keeps its own
        ' layout; Check_Qx runs again afterwards so the permission settings hold after the menu
        ' closes.
        Dim Fom As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        Fom.Left = System.Windows.Forms.Control.MousePosition.X
        Fom.Top = System.Windows.Forms.Control.MousePosition.Y
        Fom.ShowDialog()
        Fom.Dispose()
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Uses CurrentRow rather than Ret_djbh, so only the focused document opens even when several
    ''' rows are selected.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "委托外加工单", False, "", False)
    End Sub

    ''' <summary>
    ''' Switching type fires both type handlers; each searches only for the button that became
    ''' checked, so one switch runs one search, and none runs before the form is visible.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' IIf on the checked state yields the name of whichever type button is active, keeping the
        ' buttons in step with the selection.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If (Me.Visible = True) And (optdjtype_zsd.Checked = True) Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)

        If (Me.Visible = True) And (optdjtype_ydd.Checked = True) Then
            Find_sp("sql")
        End If
    End Sub
    ''' <summary>
    ''' The display-mode handlers follow the same pattern: only the newly checked mode searches, and
    ''' only once the form is visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If (Me.Visible = True) And (Optdispmode_dj.Checked = True) Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If (Me.Visible = True) And (Optdispmode_mx.Checked = True) Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If (Me.Visible = True) And (Optdispmode_tj.Checked = True) Then
            Find_sp("sql")
        End If
    End Sub

    ''' <summary>
    ''' Deletes every document selected in the grid after confirmation; Select_Dgv_Rows fills
    ''' djbh_arr with their 单据编号 values and returns False when nothing is selected.
    ''' </summary>
    Private Sub btndelydd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim djbh_arr() As String = {}
        Dim jh_have_select As Boolean
        jh_have_select = MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh_arr, False, False, True, False)
        If jh_have_select = True Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(djbh_arr, "委托外加工单", False, True, True)

            ' Renumbers the grid rows before the fresh search replaces the grid.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected document is handled: Select_djbh(0) and its date Select_rq(0) must
    ''' pass Check_JZ_Date before a frmyw_wtwjgd instance created with True performs Dj_CXZF; the
    ''' grid refreshes only on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) = False Then Exit Sub

        Dim view_wdw As New frmyw_wtwjgd(True)
        If view_wdw Is Nothing OrElse view_wdw.IsDisposed Then Exit Sub
        If view_wdw.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        view_wdw.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as the unvoid handler, calling Dj_ZF on the first selected document instead.
    ''' </summary>
    Private Sub btndj_zf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) = False Then Exit Sub

        Dim view_wdw As New frmyw_wtwjgd(True)
        If view_wdw Is Nothing OrElse view_wdw.IsDisposed Then Exit Sub
        If view_wdw.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        view_wdw.Dispose()
    End Sub
    ''' <summary>
    ''' Gives each display mode its own table name; with Name "frmA" and DGV.Name "DGV", detail mode
    ''' yields "frmA.DGV.明细". Returns empty when no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked Then
            Return Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked Then
            Return Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked Then
            Return Name & "." & DGV.Name & ".汇总"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Totals rows are per product and have no 单据编号 column, so the document actions call this
    ''' first.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnprn_mult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprn_mult.Click
        ' Multi-document printing opens its own window for this document type and does not use the
        ' grid selection.
        Dim Fom_prn_mult As New Frmprndj_mult("委托外加工单")
        Fom_prn_mult.ShowDialog()
        Fom_prn_mult.Dispose()
    End Sub

    ''' <summary>
    ''' Approves each selected document in turn with a new frmyw_wtwjgd instance; the first failure
    ''' stops the loop, leaving earlier documents approved, and the grid is searched again either
    ''' way.
    ''' </summary>
    Private Sub BtnDjsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDjsh.Click
        Dim djbh_arr() As String = {}
        If Check_Btn_Allow() = False Then Exit Sub
        Dim jh_have_select As Boolean
        jh_have_select = MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh_arr, False, False, True, False)
        If jh_have_select = True Then
            Dim i As Integer
            ' GetUpperBound(0) is the last index, so the loop covers every number Select_Dgv_Rows
            ' returned.
            For i = 0 To djbh_arr.GetUpperBound(0)
                Dim D_G_Fom As New frmyw_wtwjgd(True)

                If D_G_Fom.DJ_SH(djbh_arr(i), True, True) = False Then
                    D_G_Fom.Dispose()
                    Exit For
                End If
                D_G_Fom.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Cancels approval for each selected document with the same stop-on-first-failure loop as
    ''' approval, then searches again.
    ''' </summary>
    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        Dim djbh_arr() As String = {}
        If Check_Btn_Allow() = False Then Exit Sub
        Dim jh_have_select As Boolean
        jh_have_select = MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh_arr, False, False, True, False)
        If jh_have_select = True Then
            Dim i As Integer
            For i = 0 To djbh_arr.GetUpperBound(0)
                Dim D_G_Fom As New frmyw_wtwjgd(True)

                If D_G_Fom.DJ_CxSH(djbh_arr(i), False) = False Then
                    D_G_Fom.Dispose()
                    Exit For
                End If
                D_G_Fom.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        ' Shows the change menu at the mouse position; its items hold the actual actions.
        ContextMenuStrip更改.Show(System.Windows.Forms.Control.MousePosition)
    End Sub

    ''' <summary>
    ''' Every selected document's date must pass Check_JZ_Date; one failure cancels the whole change
    ''' with no message from this method.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next

        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Select_djbh, "委托外加工单") = True Then
            ' Repeats the previous search: the external condition is reused only when it was set
            ' and document mode is active, because only Find_sp_hz treats it as header conditions.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub

        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next

        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Select_djbh, "委托外加工单") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in any filter control moves focus to the next control in tab order instead of starting
    ''' a search.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbDjState.KeyDown, CmbJhfs.KeyDown, cmbFkfs.KeyDown, chkyxrq.KeyDown, dtpyxrq1.KeyDown, dtpyxrq2.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, Optdispmode_tj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_dj.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, Txtdjbh.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Arguments: forward order, only tab-stop controls, nested controls included, wrapping
            ' to the first control after the last.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then
            ' Right-button releases over the grid are passed on together with the mouse position
            ' and this document type.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "委托外加工单")
        End If
    End Sub
End Class
