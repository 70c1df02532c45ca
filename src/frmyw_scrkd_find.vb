Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Drawing.Printing
Imports System.Management
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

''' <summary>
''' Holds the search conditions, the chosen documents and the state of the action buttons, and runs
''' one of three searches for production receipts (生产入库单): one row per document, one row per product
''' line, or one row per product with summed totals.
''' </summary>
Public Class frmyw_scrkd_find
    ''' <summary>
    ''' Shared helper that each search points at the new table, the grid, the sum-column settings
    ''' and the layout key before it appends a totals row and binds the data to DGV.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the SQL text built by the latest search. The product summary also uses it for its
    ''' three update statements and for its inner grouped query.
    ''' </summary>
    Private SqlStr As String
    ''' <summary>
    ''' Each search replaces it with a new DataTable, so rows from the previous result are never
    ''' carried over.
    ''' </summary>
    Private Dt As New DataTable
    ''' <summary>
    ''' Ret_djbh fills it with the document numbers of the chosen rows. In "单选" mode, a caller reads
    ''' it after DialogResult becomes OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Runs parallel to Select_djbh: index n holds the 日期 of the document whose number is at index
    ''' n, so date checks can run for each selected document.
    ''' </summary>
    Private Select_rq() As Date

    ''' <summary>
    ''' Holds the Name of the active document-type radio button; setting it through Cur_Find_DJ_TYPE
    ''' also switches the action buttons.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Empty by default and set by Set_Window_Work_State; the value "单选" hides the editing buttons
    ''' and shows the select button.
    ''' </summary>
    Private Work_State_str As String = ""

    ''' <summary>
    ''' True while the product filter control is expanded; the searches read that control's SQL only
    ''' while this is True.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Keeps the outside condition last passed to Find_sp_hz, so a remark or status change can
    ''' rerun that same search.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' If the viewing permission check fails, the form closes right after construction and the
        ' rest of the constructor is skipped.
        If OC_Check_Ygqx("生产入库单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If


        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    ''' <summary>
    ''' Writes the stored flag back through the property, so the filter panel's visibility and
    ''' height are refreshed each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(sender As System.Object, e As System.EventArgs) Handles btnfind_sp.Click
        ' Toggles the filter panel. Going through the property instead of the field also updates
        ' the button caption and the panel height.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag

    End Sub

    ''' <summary>
    ''' The setter keeps the field and the on-screen layout in step; the getter is a plain field
    ''' read.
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

    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the search panel tall enough to show the filter control's bottom edge; for
        ' example, Top 40 and Height 120 give a panel height of 160.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top

    End Sub
    ''' <summary>
    ''' Either collapses the search panel to the height of the document-condition area Pandj or
    ''' extends it to the filter control's bottom edge, and sets the toggle caption to match.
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
    ''' The setter decides which action buttons appear: confirmed documents get void and unvoid plus
    ''' an optional revert, pending documents get delete and approve, and "单选" mode then hides every
    ''' editing button.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            ' The comparison is against the radio button's Name, so any other value, an empty
            ' string included, takes the pending-document branch.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False

                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                ' Void and unvoid depend on the same "正式单_作废" permission, so they are enabled or
                ' disabled together.
                btndj_cxzf.Enabled = OC_Check_Ygqx("生产入库单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("生产入库单_正式单_作废", False, "")

                ' This button appears only with the permission to turn confirmed documents back
                ' into pending ones.
                BtnCxsh.Visible = OC_Check_Ygqx("生产入库单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                ' Approving depends on the save-as-confirmed permission. Without delete rights,
                ' the delete button stays visible but is disabled.
                BtnDjsh.Visible = OC_Check_Ygqx("生产入库单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("生产入库单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False


            End If
            ' Runs after the type branch, so in selection mode none of the buttons set above stay
            ' visible.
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
    ''' Stores the mode, then applies Cur_Find_DJ_TYPE again so the button visibility reflects the
    ''' new mode; it always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Whole-row selection puts the picked documents into DGV.SelectedRows, which
                ' Ret_djbh reads.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select
        ' Running the setter again is what applies the "单选" hiding, because Work_State_str has
        ' just changed.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        Return True
    End Function

    Private Sub me_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles chkzt_YXDJ.KeyDown, _
    chkzt_ZFDJ.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, _
    Txtdjbh.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, cmbdjbz.KeyDown, CmbDjState.KeyDown, cmbck.KeyDown, txtscrwdh.KeyDown, chkTH_False.KeyDown, chkTH_True.KeyDown

        ' Enter moves focus to the next control in tab order, wrapping at the end, so conditions
        ' can be entered from the keyboard.
        If e.KeyCode = Keys.Enter Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Starts in confirmed-document mode, so the buttons are set up before any search runs.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        ' The default range comes from shared report settings, and both ends are inclusive in
        ' every BETWEEN clause below.
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Fill_Ck(cmbck, "生产入库单", True, True)
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        Fill_DjState(CmbDjState, True)
        Fill_Ywdjbz(cmbdjbz)

        ' "入库人" is only a display label; each search maps it to the 领料人 column before filtering.
        cmbyg_type.Items.Add("入库人") '入库人
        cmbyg_type.Items.Add("经手人")
        cmbyg_type.Items.Add("制单人")
        cmbyg_type.Items.Add("审核人")
        ' By default, the person filter applies to the creator column.
        cmbyg_type.Text = "制单人"
        Fill_Bm(cmbyg_bm, True)
        cmbyg_gh.Fill_Val(SysVal_Yginfo, False)

    End Sub

    ''' <summary>
    ''' Handles both the select button and a grid double-click. In picker mode it returns the
    ''' selection and ends the dialog; otherwise it opens the current document. Product-summary mode
    ''' is refused first.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() Then
                DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If

    End Sub
    ''' <summary>
    ''' Enter in the grid confirms a selection only in picker mode; in any other mode it does
    ''' nothing here.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the chosen rows into Select_djbh and Select_rq and returns True when at least one row
    ''' has a date. Rows whose 日期 cell is not a date, such as the totals row, are skipped.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim i As Integer
        Dim xh As Integer
        ' With no whole-row selection, it falls back to the current row and produces a
        ' single-element result.
        If DGV.SelectedRows.Count = 0 Then
            ' Clearing first means that an early return leaves one empty string here instead of
            ' earlier numbers.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False

            End If

            ' A current row without a valid date, such as the totals row, is refused with no
            ' message.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then
                Return False
            End If

            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' xh counts accepted rows starting from -1. For example, three selected rows where the
            ' second is the totals row give xh = 1 and two-element arrays.
            xh = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then
                    Continue For
                End If
                xh = xh + 1
                ' Both arrays grow together so their indexes stay matched. Resizing to exactly
                ' xh+1 also trims entries left over from a larger earlier selection.
                ReDim Preserve Select_djbh(xh)
                Select_djbh(xh) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(xh)
                Select_rq(xh) = DGV.SelectedRows(i).Cells("日期").Value

            Next
            ' If no selected row has a date, there is nothing to return.
            If xh = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

        End If
        Return True
    End Function
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Passes the grid and the current mode's layout key, so the printout matches the columns
        ' on screen.
        Dim Prnform As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "生产入库单", "")
        If Prnform Is Nothing OrElse Prnform.IsDisposed Then
            Exit Sub
        End If
        Prnform.ShowDialog()
        Prnform.Dispose()
    End Sub

    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        ' "sql" tells Find_sp to read the conditions from the form's controls.
        Find_sp("sql")

    End Sub

    ''' <summary>
    ''' Public entry point for every search. Find_Type "sql" builds the conditions from the
    ''' controls, and "outform_in_sqlstr" uses the supplied text instead. The checked display-mode
    ''' button picks one of the three query builders.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Validation runs first, so no query is built while a check-box pair would exclude every
        ' document.
        If Check_Start_Find_Condition() = False Then
            Exit Sub
        End If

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
    Private Function Check_Start_Find_Condition() As Boolean
        ' Each pair needs at least one box checked; with both unchecked, no clause for that flag
        ' would be added at all.
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If chkTH_False.Checked = False And chkTH_True.Checked = False Then
            MessageBox.Show("至少需要选择一个退货状态（正常、退货)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Doubles single quotes so typed text can sit inside a quoted SQL literal; for example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function Sql_Text(ByVal Val As String) As String
        Return Replace(Val, "'", "''")
    End Function
    ''' <summary>
    ''' Detail mode. An inner query picks the production-receipt lines, joins product data, and
    ''' applies the product condition and number filter. The outer query joins the header and
    ''' applies the header filters, and then 数量2 is computed for each row.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Dr As OleDbDataReader = Nothing
        ' These columns are totalled in the appended sum row, and the row's label goes in the 产品名称
        ' column.
        Dim SumColHjNames() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim SumColText As String = "产品名称"
        Dim Sqlsp_str As String = ""
        Dim SqlSp_Mx As String
        Dim RsType As String
        Dim Colval As Decimal
        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Lower-casing makes the mode string case-insensitive. Any other value leaves the
            ' product condition empty.
            Select Case Find_Type.ToLower

                Case "sql"
                    ' The filter control's SQL is used only while its panel is open, so hidden
                    ' conditions never narrow the result.
                    If Find_SP_Window_FLag = True Then
                        Sqlsp_str = UC_find_windows_sp1.Get_SQLstr
                    End If

                Case "outform_in_sqlstr"
                    Sqlsp_str = Outform_in_Sqlstr

            End Select
            '产品明细 
            SqlSp_Mx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' IIf yields a Boolean that concatenates as True or False, which selects confirmed or
            ' pending lines according to the radio button.
            SqlSp_Mx = SqlSp_Mx & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)


            ' The parentheses keep any OR inside the product condition within this AND.
            If Sqlsp_str <> "" Then
                SqlSp_Mx = SqlSp_Mx & " and (" & Sqlsp_str & ")"
            End If
            If Txtdjbh.Text <> "" Then
                ' Partial match: any document number that contains the typed text qualifies.
                SqlSp_Mx = SqlSp_Mx & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            End If
            SqlSp_Mx = SqlSp_Mx & " and  业务类型='生产入库单'"

            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.退货,dj.单据状态,dj.仓库,dj.领料人 as 入库人 "
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is selected twice; the copy named 数量2 is a placeholder that is overwritten after
            ' loading with the quantity in the second unit.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单品重量,重量小计,成本单价,成本金额,批次 "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & SqlSp_Mx & ") as djmx  "
            SqlStr = SqlStr & " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            ' Dates are formatted with OC_format_DateTime and wrapped in the ### delimiters used
            ' by all three searches; both ends of the range are included.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
            End If
            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"
            End If


            ' "所有仓库" means all warehouses, so like an empty box it adds no filter.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Text(cmbck.Text) & "'"
            End If


            ' With both boxes checked no 作废 clause is added; otherwise the validation guarantees
            ' exactly one of the two clauses below is added.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and dj.[作废]= " & False
                End If
                If chkzt_ZFDJ.Checked = True Then
                    SqlStr = SqlStr & " and dj.[作废]= " & True
                End If
            End If
            If chkTH_False.Checked = True And chkTH_True.Checked = True Then
            Else
                If chkTH_False.Checked = True Then
                    SqlStr = SqlStr & " and dj.[退货]= " & False
                End If
                If chkTH_True.Checked = True Then
                    SqlStr = SqlStr & " and dj.[退货]= " & True
                End If
            End If

            ' The role combo names the header column to filter on. "入库人" is stored in 领料人,
            ' matching the alias in the select list.
            RsType = cmbyg_type.Text
            If RsType = "入库人" Then RsType = "领料人"
            ' An entered employee number takes priority; the department list is used only when no
            ' number is given.
            If cmbyg_gh.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.[" & RsType & "]= '" & Sql_Text(cmbyg_gh.GetGh) & "'"
            Else
                ' Limits the documents to employee numbers from 员工信息 whose 学历 column equals the
                ' chosen text; "所有" or an empty box adds nothing.
                If cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                    SqlStr = SqlStr & " and dj.[" & RsType & "] in (select 工号 from 员工信息 where 学历='" & Sql_Text(cmbyg_bm.Text) & "')"
                End If
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" means any status except 已完成; any other text must match exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                End Select
            End If


            ' Ordering by document number and then line id keeps each document's lines together in
            ' entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' RunSql hands back a reader over the result through Dr.
            CNmain.RunSql(SqlStr.ToString, Dr)

            Dt = New DataTable
            Dt.Load(Dr)
            Dr.Close()
            ' For each row, the product number, quantity, second unit and its conversion value go
            ' to Cmp_DwSL_To_Dw2SL, and the Decimal result replaces the 数量2 placeholder.
            For i = 0 To Dt.Rows.Count - 1
                Colval = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("数量2") = Colval
            Next
            ' Unbinds the grid; the helper is then pointed at the new table and grid and rebinds
            ' them.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumColText
            CLass_Dgv.T_Sumcol_hjcols = SumColHjNames
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            ' The layout key changes with the display mode, so each mode keeps its own saved
            ' column layout.
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The pairs name the void and return columns with the value "true". The product
            ' summary passes empty strings here because its rows have no such columns.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()

            ' Colours the rows by their 作废 and 退货 values after binding.
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            ' Runs after every bind, so cost columns and the second-unit, serial and batch columns
            ' follow the user's rights and settings.
            Check_Qx()


            ''=========================================================================
        Catch ex As Exception
            ' Any failure while building, running or binding is reported, and Finally still resets
            ' the cursor and the progress prompt.
            MsgBox("查找【生产入库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally

            ' Closes the reader whatever happened, including an exception raised before the table
            ' was loaded.
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub
    ''' <summary>
    ''' Product summary mode: one row per product with summed quantity, cost and weight over the
    ''' matching documents. Product data is then joined in and 数量2 is computed as in detail mode.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        Dim Dr As OleDbDataReader = Nothing
        Dim SumColHjNames() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim SumColText As String = "产品名称"
        Dim Sqlsp_str As String = ""
        Dim SqlDj_sp As String

        Dim RsType As String
        Dim Colval As Decimal
        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor
        Try


            ' These updates write a sign into tempval on every production-receipt header, whatever
            ' its date: 1 for valid normal documents, -1 for valid returns and 0 for voided ones.
            ' They must run before the SUM query that multiplies by it.
            SqlStr = "update 业务单据 set tempval=1 where 作废=false and 退货=false and 业务类型='生产入库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=-1 where 作废=false and 退货=true and 业务类型='生产入库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=0 where 作废=true  and 业务类型='生产入库单'"
            CNmain.RunSql(SqlStr)

            ' Multiplying by tempval makes returns subtract and voided documents add nothing; for
            ' example, receipts of 10 and 4 plus a return of 3 give 10+4-3 = 11.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量*dj.tempval) AS 数量 ,SUM(djmx.成本金额*dj.tempval) AS 成本金额,SUM(djmx.重量小计*dj.tempval) AS 重量小计"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Text(cmbck.Text) & "'"
            End If


            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            End If
            ' Unlike detail mode, the approval filter here is applied to the header.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='生产入库单'"

            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then
                    ' These unqualified names resolve to the header columns of 业务单据 in the joined
                    ' query.
                    SqlStr = SqlStr & " and [作废]= " & False
                End If
                If chkzt_ZFDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
            End If

            If chkTH_False.Checked = True And chkTH_True.Checked = True Then
            Else
                If chkTH_False.Checked = True Then
                    SqlStr = SqlStr & " and [退货]= " & False
                End If
                If chkTH_True.Checked = True Then
                    SqlStr = SqlStr & " and [退货]= " & True
                End If
            End If

            RsType = cmbyg_type.Text
            If RsType = "入库人" Then RsType = "领料人"
            If cmbyg_gh.GetGh <> "" Then
                SqlStr = SqlStr & " and [" & RsType & "]= '" & Sql_Text(cmbyg_gh.GetGh) & "'"
            Else
                If cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                    SqlStr = SqlStr & " and [" & RsType & "] in (select 工号 from 员工信息 where 学历='" & Sql_Text(cmbyg_bm.Text) & "')"
                End If
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                End Select
            End If

            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
            End If
            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"
            End If

            ' Grouping by product number gives one row per product, and the outer query then adds
            ' names and units.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
            ' 数量2 starts as a copy of the conversion value only to create the column; the loop
            ' below replaces it.
            SqlDj_sp = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"


            '产品筛选条件

            Select Case Find_Type.ToLower

                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        Sqlsp_str = UC_find_windows_sp1.Get_SQLstr
                    End If

                Case "outform_in_sqlstr"
                    Sqlsp_str = Outform_in_Sqlstr

            End Select


            ' In this mode the product condition filters the grouped rows after summing, so it
            ' decides which products appear, not which documents are counted.
            If Sqlsp_str <> "" Then
                SqlDj_sp = SqlDj_sp & " where (" & Sqlsp_str & ")"
            End If

            SqlDj_sp = SqlDj_sp & " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlDj_sp, Dr)

            Dt = New DataTable
            Dt.Load(Dr)
            For i = 0 To Dt.Rows.Count - 1
                Colval = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("数量2") = Colval
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumColText
            CLass_Dgv.T_Sumcol_hjcols = SumColHjNames
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty pairs because summary rows have no 作废 or 退货 columns, and no row colouring is
            ' done in this mode.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()


            ''=========================================================================
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally

            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub
    Private Sub Check_Qx()
        ' Hides the listed cost and amount columns according to the employee's rights; the second
        ' list is empty.
        Call Set_DGV_YgQx(DGV, {"成本单价", "成本金额", "合计成本金额", "合计金额"}, New String() {})
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产入库单")
    End Sub

    ''' <summary>
    ''' Public trimming for when the form is shown from elsewhere: it hides the whole search panel
    ''' and keeps only the view, print, batch-print, close and change buttons.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False

        ' Affects only Button controls directly inside Pan_btn; other controls there keep their
        ' state.
        For Each CTL In Pan_btn.Controls
            If TypeOf CTL Is Button Then
                Dim btn As Button = CTL
                Select Case btn.Name
                    Case btnlook.Name,
                        BtnPrn.Name, _
                        btnprn_mult.Name, _
                        Btnclose.Name, _
                        BtnChg.Name
                        btn.Visible = True
                    Case Else
                        btn.Visible = False
                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Document summary mode: one row per header. With "sql", the WHERE clause is built from the
    ''' controls. With any other Find_Type, Outform_in_Sqlstr is appended right after the FROM and
    ''' must bring its own WHERE.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored even when empty, so a later plain search clears the remembered outside condition.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Dr As OleDbDataReader = Nothing
        ' The sum row totals the header totals, and its label goes in the 单据编号 column.
        Dim SumColHjNames() As String = {"合计数量", "合计重量", "合计成本金额"}
        Dim SumColText As String = "单据编号"
        Dim Sqlsp_str As String = ""
        Dim SqlDj_sp As String
        Dim Sqlsp As String
        Dim RsType As String

        Me.Cursor = Cursors.WaitCursor
        Try
            '单据汇总

            SqlStr = "select  单据编号, 日期,退货,仓库,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量,合计重量,合计成本金额,单据备注,领料人 as 入库人,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据   "
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [仓库]='" & Sql_Text(cmbck.Text) & "'"
                End If


                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='生产入库单'"

                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                Else
                    If chkzt_YXDJ.Checked = True Then
                        SqlStr = SqlStr & " and [作废]= " & False
                    End If
                    If chkzt_ZFDJ.Checked = True Then
                        SqlStr = SqlStr & " and [作废]= " & True
                    End If
                End If

                If chkTH_False.Checked = True And chkTH_True.Checked = True Then
                Else
                    If chkTH_False.Checked = True Then
                        SqlStr = SqlStr & " and [退货]= " & False
                    End If
                    If chkTH_True.Checked = True Then
                        SqlStr = SqlStr & " and [退货]= " & True
                    End If
                End If

                RsType = cmbyg_type.Text
                If RsType = "入库人" Then RsType = "领料人"
                If cmbyg_gh.GetGh <> "" Then
                    SqlStr = SqlStr & " and [" & RsType & "]= '" & Sql_Text(cmbyg_gh.GetGh) & "'"
                Else
                    If cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                        SqlStr = SqlStr & " and [" & RsType & "] in (select 工号 from 员工信息 where 学历='" & Sql_Text(cmbyg_bm.Text) & "')"
                    End If
                End If

                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                    End Select
                End If

                If cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
                End If
                If txtscrwdh.Text <> "" Then
                    SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"
                End If

                '产品筛选条件


                If Find_SP_Window_FLag = True Then
                    Sqlsp_str = UC_find_windows_sp1.Get_SQLstr
                End If
                ' The product condition becomes nested IN subqueries: matching products, then
                ' production-receipt lines holding those products, then documents that contain
                ' such a line.
                If Sqlsp_str <> "" Then
                    Sqlsp = "select [产品编号] from [产品信息] where " & Sqlsp_str
                    SqlDj_sp = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sqlsp & ") and 业务类型='生产入库单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & SqlDj_sp & ")"
                End If
            Else
                ' The outside condition replaces every control filter, dates and approval state
                ' included.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, Dr)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' In this mode the helper gets the reader and fills Dt itself, whereas the other two
            ' modes load Dt before handing it over.
            CLass_Dgv.T_SQLreader = Dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumColText
            CLass_Dgv.T_Sumcol_hjcols = SumColHjNames
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Must run after T_SQLreader and T_Dt are set and before the sum row is added.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            Check_Qx()

            ''=========================================================================
        Catch ex As Exception
            MsgBox("查找【生产入库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally

            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are passed to the helper, which holds the bound table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        ' Opens the column-settings menu at the mouse with the current layout key. Check_Qx then
        ' hides restricted columns again in case the menu showed them.
        Dim Menuform As frmDgvMenu = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)

        Menuform.Left = MousePosition.X
        Menuform.Top = MousePosition.Y

        Menuform.ShowDialog()
        Menuform.Dispose()

        Check_Qx()
    End Sub

    Private Sub btnlook_Click(sender As System.Object, e As System.EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim tmpdjbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            tmpdjbh = DGV.CurrentRow.Cells("单据编号").Value.ToString

            ' The sum row's number cell contains "合计", so it is refused like having no row
            ' selected.
            If tmpdjbh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            Else
                Ywdj_Look_DJ(tmpdjbh, "生产入库单", False, "", False)
            End If

        End If
    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Switching the type fires both radio handlers, and each updates the type. Only the
        ' handler of the newly checked button searches, so one switch causes one search.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        ' The Visible check stops searches during loading, before the form is shown.
        If Me.Visible = True And optdjtype_zsd.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_ydd.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Same pattern: only the newly checked display mode searches, and only after the form is
        ' visible.
        If Me.Visible = True And Optdispmode_dj.Checked = True Then
            Find_sp("sql")
        End If
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub btndelydd_Click(sender As System.Object, e As System.EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim SelectedDjbhs() As String = {}
        ' The return value decides whether deletion runs or the no-selection message is shown.
        If Select_Dgv_Rows(DGV, "单据编号", SelectedDjbhs, False, False, True, False) = True Then
            Ywdj_Del(SelectedDjbhs, "生产入库单", False, True, True)

            ' Renumbers the grid rows after the deletion, and the search below then reloads the
            ' result.
            CLass_Dgv.OC_Dgv_XH_rewrite()

            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If

    End Sub

    Private Sub btndj_cxzf_Click(sender As System.Object, e As System.EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        ' Void and unvoid act on one document: only Select_djbh(0) is used, even when several rows
        ' are selected.
        If Ret_djbh() = False Then
            Exit Sub
        End If
        ' The first selected document's date must pass Check_JZ_Date before anything is changed.
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If

        ' A document form is created with True only to call its void routine; it is disposed
        ' afterwards and never shown.
        Dim Dj_form As New frmyw_scrkd(True)

        If Dj_form Is Nothing OrElse Dj_form.IsDisposed Then Exit Sub

        ' The grid is reloaded only when the operation reports success.
        If Dj_form.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        Dj_form.Dispose()
    End Sub

    Private Sub btndj_zf_Click(sender As System.Object, e As System.EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If
        Dim Dj_form As New frmyw_scrkd(True)
        If Dj_form Is Nothing OrElse Dj_form.IsDisposed Then Exit Sub

        If Dj_form.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        Dj_form.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the layout key as form name, grid name and mode label joined by dots. With no mode
    ''' checked, it returns an empty string.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & DGV.Name & "." & "单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & DGV.Name & "." & "明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & DGV.Name & "." & "汇总"
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Document actions need the 单据编号 and 日期 columns, which product summary rows lack, so every
    ''' action is refused in that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        Dim msg As String = ""
        If Optdispmode_tj.Checked = True Then
            msg = "当前是在产品汇总方式，不可以做此项操作！"

        End If
        If msg <> "" Then
            MessageBox.Show(msg)
            Return False
        Else
            Return True
        End If
    End Function


    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim Menufrm As New Frmprndj_mult("生产入库单")
        Menufrm.ShowDialog()
        Menufrm.Dispose()

    End Sub

    Private Sub BtnDjsh_Click(sender As System.Object, e As System.EventArgs) Handles BtnDjsh.Click

        Dim SelectedDjbhs() As String
        Dim Dj_form As frmyw_scrkd
        Dim i As Integer
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If

        ' Starts from an empty array so the selection helper fills it from nothing.
        ReDim SelectedDjbhs(-1)
        If Select_Dgv_Rows(DGV, "单据编号", SelectedDjbhs, False, False, True, False) = True Then

            ' Approves the documents one at a time, each through a new hidden form. The first
            ' failure stops the loop and leaves later documents untouched, but the grid is still
            ' reloaded.
            For i = 0 To SelectedDjbhs.GetUpperBound(0)
                Dj_form = New frmyw_scrkd(True)

                If Dj_form.DJ_SH(SelectedDjbhs(i), True, True, True) = False Then
                    Dj_form.Dispose()
                    Exit For
                End If
                Dj_form.Dispose()

            Next
            Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    Private Sub Btncxsh_Click(sender As System.Object, e As System.EventArgs) Handles BtnCxsh.Click
        Dim SelectedDjbhs() As String
        Dim Dj_form As frmyw_scrkd
        Dim i As Integer
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If

        ReDim SelectedDjbhs(-1)
        If Select_Dgv_Rows(DGV, "单据编号", SelectedDjbhs, False, False, True, False) = True Then

            ' Reverts the documents one at a time in the same way: the first failure stops the
            ' loop, and the grid is still reloaded.
            For i = 0 To SelectedDjbhs.GetUpperBound(0)
                Dj_form = New frmyw_scrkd(True)

                If Dj_form.DJ_CxSH(SelectedDjbhs(i), False) = False Then
                    Dj_form.Dispose()
                    Exit For
                End If
                Dj_form.Dispose()

            Next
            Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub

    Private Sub btnchg_Click(sender As System.Object, e As System.EventArgs) Handles BtnChg.Click
        ' Shows the change menu at the cursor; its two items edit the remark or the status of the
        ' selected documents.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim i As Integer

        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        ' Every selected document's date must pass Check_JZ_Date, and one failure cancels the
        ' whole change.
        For i = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then
                Exit Sub
            End If
        Next

        If Chg_Djbz_Window(Select_djbh, "生产入库单") = True Then
            ' After a successful change, a search that came from an outside condition in document
            ' mode is repeated with that condition; otherwise the control conditions are used.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim i As Integer
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        For i = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then
                Exit Sub
            End If
        Next
        If Chg_DjZT_Window(Select_djbh, "生产入库单") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If
    End Sub

    Private Sub BtnSelect_scrwd_djbh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' The picked task number replaces the box's text, and every search then matches it
        ' exactly.
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' Passes the current employee number to the picker and writes back the number it returns.
        Me.cmbyg_gh.SetGh(Select_gh(Me.cmbyg_gh.GetGh))
    End Sub


    Private Sub DGV_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then  ' 判断鼠标右键
            ' A right-click opens the shared grid context menu for this document type.
            Call proc_dgv_mouse_right(sender, e, MousePosition, "生产入库单")
        End If

    End Sub

    Private Sub btnaddnew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnew.Click
        ' Opens the entry form for a new production receipt.
        Menu_生产入库()
    End Sub

    Private Sub btnaddth_Click(sender As System.Object, e As System.EventArgs) Handles btnaddth.Click

        ' Opens the entry form for a new production receipt return.
        Menu_生产入库退货()
    End Sub

End Class
