' Searches 外加工出库单 business documents by building SQL text from the filter controls and running it
' through CNmain. The rows are shown in DGV through a shared Class_SQLRD_DT_DGV instance. Three
' display modes are chosen by radio buttons and dispatched by Find_sp: one row per document
' (Find_sp_hz), one row per detail line (Find_sp_mx), and per-product totals (Find_sp_tj). The
' same form doubles as a picker: after Set_Window_Work_State("单选"), Ret_djbh fills the public
' Select_djbh array and the dialog returns OK. Action buttons (delete, void, undo void, audit,
' undo audit, change remark or state) collect the chosen document numbers, pass them to other
' forms or modules, and then rerun the search so the grid shows the result. Cur_Find_DJ_TYPE and
' Work_State_str together decide which of those buttons are visible.
Imports System.Data.OleDb
Public Class frmyw_wjgckd_find
    ''' <summary>
    ''' One renderer is reused by every search mode; each Find_sp_* reassigns its T_ properties
    ''' (table, grid, sum columns, layout name) before calling OC_Dt_To_Dgv, so no setting carries
    ''' over from the previous mode by accident.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the most recently built statement; each finder overwrites it, and Find_sp_tj also uses
    ''' it for its UPDATE statements before building the grouped subquery.
    ''' </summary>
    Private SqlStr As String
    ''' <summary>
    ''' Replaced by a new DataTable on every search rather than cleared, so the renderer always
    ''' receives a fresh table.
    ''' </summary>
    Private Dt As New DataTable
    ''' <summary>
    ''' Output of Ret_djbh: the 单据编号 values of the chosen rows, in grid selection order. Picker
    ''' callers read it after DialogResult.OK; single-document actions use only index 0.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Parallel to Select_djbh: the same index holds that document's 日期, which is checked with
    ''' Check_JZ_Date before any change.
    ''' </summary>
    Private Select_rq() As DateTime
    ''' <summary>
    ''' Stores the Name of the selected option button (optdjtype_zsd or optdjtype_ydd), not a
    ''' display text.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String  '当前单据类型

    ''' <summary>
    ''' "单选" means picker mode; any other value (empty by default) means normal browsing. Read by
    ''' the Cur_Find_DJ_TYPE setter.
    ''' </summary>
    Private Work_State_str As String = ""

    ''' <summary>
    ''' Controls both whether the product filter control is shown and whether its Get_SQLstr
    ''' condition is added to "sql" searches.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False

    ''' <summary>
    ''' Last external condition given to Find_sp_hz. Every Find_sp_hz call overwrites it, so an
    ''' ordinary "sql" search resets it to empty. The change-remark and change-state handlers use it
    ''' to rerun the same externally filtered list.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' The view permission is checked right after the designer setup; when OC_Check_Ygqx returns
    ''' False, Close is requested and the constructor stops there.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("外加工出库单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Pushing the flag through the property on each activation reruns Find_SP_Windows_Disp, which
    ''' resyncs the filter panel height and button text whenever the form comes forward.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Flips the product filter on or off; going through the property, not the field, also redraws
    ''' the panel.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter always calls Find_SP_Windows_Disp, so even assigning the current value refreshes
    ''' the layout.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property
    ''' <summary>
    ''' Keeps Pan_find tall enough to reach the bottom of the product filter control whenever that
    ''' control changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' Hidden: the panel shrinks to the height of Pandj, the document filter area. Shown: it grows
    ''' to the bottom edge of UC_find_windows_sp1.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()    '有关显示状态全部放这个里面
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
    ''' Setting the type recomputes button visibility. For 正式单, void and undo-void are shown
    ''' (enabled by the void permission) and undo-audit depends on its own permission. For the other
    ''' type, delete and audit are shown instead. The picker-mode block runs last, so it overrides
    ''' everything set above it.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then  '属于正式单
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = OC_Check_Ygqx("外加工出库单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("外加工出库单_正式单_作废", False, "")

                BtnCxsh.Visible = OC_Check_Ygqx("外加工出库单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("外加工出库单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("外加工出库单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If

            If Work_State_str = "单选" Then '此时  已打开的窗体不能进行单据操作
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
    ''' Stores the mode, shows the select button only in "单选", and reassigns Cur_Find_DJ_TYPE so the
    ''' button rules are recomputed under the new mode. It always returns True. It sets the type to
    ''' 正式单 without touching the option buttons.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Full-row selection makes SelectedRows follow the rows the user clicks, which is
                ' what Ret_djbh reads first.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False

        End Select

        Cur_Find_DJ_TYPE = optdjtype_zsd.Name       '正式单

        Return True

    End Function
    ''' <summary>
    ''' Enter moves focus to the next control in tab order, so the user can step through the filters
    ''' without a mouse.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles txtscrwdh.KeyDown, Txtdjbh.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, _
           CmbDjState.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, cmbck.KeyDown, chkTH_True.KeyDown, chkTH_False.KeyDown _
          , cmbjsr.KeyDown, cmbdjbz.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Sets the default document type and date range and fills the lookup lists. It does not run a
    ''' search; the option button handlers skip searching while the form is not yet visible.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load

        Cur_Find_DJ_TYPE = optdjtype_zsd.Name       '正式单

        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_Ck(cmbck, "外加工出库单", True, True)
        Fill_DjState(CmbDjState, True)
        Uc_Gys1.Fill_Val()
        Fill_Ywdjbz(cmbdjbz)
        txtscrwdh.Text = ""
        cmbjsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)

    End Sub
    ''' <summary>
    ''' Shared by the select button and grid double-click. In picker mode it returns the selection
    ''' and closes the dialog with OK; otherwise it opens the current row like the view button. Both
    ''' paths are blocked in product totals mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Else
            btnlook_Click(DGV, e)
        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Enter in the grid only acts in picker mode; in normal browsing it does nothing here.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Me.Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' With no selected rows, it falls back to the current row. Otherwise it keeps only selected
    ''' rows whose 日期 cell is a date, which skips the totals row and blank rows. Example: three
    ''' selected rows where the third is the totals row leaves Valid_i at 1, so two entries are
    ''' kept. The first kept row resizes the arrays to one slot with Preserve, which drops anything
    ''' left from an earlier call.
    ''' </summary>
    Private Function Ret_djbh() As Boolean  '返回单据编号
        If DGV.SelectedRows.Count = 0 Then
            ' Reset to a single empty entry so a False return on this path does not leave an older
            ' selection behind.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row without a date, such as the totals row, counts as no selection and
            ' returns False silently.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then '空行
                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString  '单据编号列
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            Dim Valid_i As Integer = -1
            For i As Integer = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then '空行
                    Continue For
                End If
                Valid_i = Valid_i + 1
                ReDim Preserve Select_djbh(Valid_i)
                Select_djbh(Valid_i) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString  '单据编号列
                ReDim Preserve Select_rq(Valid_i)
                Select_rq(Valid_i) = DGV.SelectedRows(i).Cells("日期").Value
            Next
            If Valid_i = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' The print layout name follows the current display mode, so each mode prints with its own
    ''' column setup.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim ff As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "外加工出库单", "")
        If ff Is Nothing OrElse ff.IsDisposed = True Then Exit Sub
        ff.ShowDialog()
        ff.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Call Find_sp("sql", "")
    End Sub
    ''' <summary>
    ''' Validates the checkboxes, then runs the finder for the checked display mode. With
    ''' "outform_in_sqlstr", Find_sp_mx and Find_sp_tj treat the text as a product condition
    ''' combined with the form filters. Find_sp_hz instead appends it raw after its FROM clause in
    ''' place of every form filter, so there it must supply its own where clause.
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
    ''' Each finder adds a void or return condition only when exactly one box of a pair is checked;
    ''' an empty pair would silently mean "all", so it is rejected here.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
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
    ''' Doubles single quotes so user text can sit inside '...' literals; Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Function Sql_Str_Esc(ByVal Val_Str As String) As String
        If Val_Str Is Nothing Then Return ""
        Return Val_Str.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Filters detail lines in an inner subquery (audit flag, product condition, document number,
    ''' business type). It then left-joins them to a header subquery carrying the supplier name and
    ''' applies the header filters in the outer where. After loading, it recomputes 数量2 row by row.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sumcol_hjcols() As String = {"数量", "数量2", "重量小计"}
        Dim Sumcol_Text As String = "产品名称"
        Dim Sql_Where As String = ""
        Dim Sqlstr_mx As String
        Dim Sqlstr_dj As String

        Dim a_Sqlreader As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            Select Case Find_Type.ToLower
                Case Is = "sql"
                    If Find_SP_Window_FLag = True Then   '需要过虑商品信息情况下才会生成此条件   所选示的单据必须符合商品信息中的情况
                        Sql_Where = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case Is = "outform_in_sqlstr"
                    Sql_Where = Outform_in_Sqlstr
            End Select
            Sqlstr_dj = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"
            Sqlstr_mx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" & _
                        " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' Checked 正式单 yields 已审核=True; otherwise it yields False, which selects documents
            ' still awaiting audit.
            Sqlstr_mx = Sqlstr_mx & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            If Sql_Where <> "" Then
                ' The parentheses keep any OR inside the product condition from escaping the
                ' surrounding AND chain.
                Sqlstr_mx = Sqlstr_mx & " and (" & Sql_Where & ")"
            End If
            If Txtdjbh.Text <> "" Then  '指定查询的单据编号
                Sqlstr_mx = Sqlstr_mx & " and [单据编号] like '%" & Sql_Str_Esc(Txtdjbh.Text) & "%'"
            End If
            Sqlstr_mx = Sqlstr_mx & " and  业务类型='外加工出库单'"
            '一共有多少字段要显示
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.仓库, dj.已审核,dj.作废,dj.退货,dj.单据状态"

            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is selected a second time as 数量2 only to reserve a column, which the loop after
            ' loading overwrites.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "


            SqlStr = SqlStr & " ,单品重量,重量小计,批次 "

            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            SqlStr = SqlStr & " from (" & Sqlstr_mx & ") as djmx  "
            SqlStr = SqlStr & " left join (" & Sqlstr_dj & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' Inclusive range between the two pickers, each formatted with OC_format_DateTime.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            ' "所有仓库" is the all-warehouses entry and adds no condition.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Str_Esc(cmbck.Text) & "'"
            End If

            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Str_Esc(cmbdjbz.Text) & "%'"
            End If

            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Str_Esc(txtscrwdh.Text) & "'"
            End If

            ' This mode filters by supplier name from the joined header, while the other two modes
            ' filter by 单位编号 via GetBh.
            If Uc_Gys1.Getmc <> "" Then '不全部
                SqlStr = SqlStr & " and dj.[供应商]='" & Sql_Str_Esc(Uc_Gys1.Getmc) & "'"
            End If

            ' Both boxes checked means no void condition; Check_Start_Find_Condition has already
            ' ruled out neither.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '全部

            ElseIf chkzt_YXDJ.Checked = True Then   '仅有效单据
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then '仅作废单据
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            If chkTH_False.Checked = True And chkTH_True.Checked = True Then   '全部

            ElseIf chkTH_False.Checked = True Then   '仅正常单据
                SqlStr = SqlStr & " and dj.[退货]= " & False
            ElseIf chkTH_True.Checked = True Then '仅退货
                SqlStr = SqlStr & " and dj.[退货]= " & True
            End If

            If cmbjsr.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.[经手人]= '" & Sql_Str_Esc(cmbjsr.GetGh) & "'"
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" matches every state except 已完成; any other text must match exactly.
                    Case Is = "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Str_Esc(CmbDjState.Text) & "'"
                End Select
            End If
            ' Sorting by document number, then detail id, keeps each document's lines together in
            ' entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' a_Sqlreader is passed in as Nothing and used right afterwards, so RunSql assigns it
            ' through the argument.
            CNmain.RunSql(SqlStr.ToString, a_Sqlreader)


            Dt = New DataTable
            Dt.Load(a_Sqlreader)
            a_Sqlreader.Close()
            ' The second-unit quantity is computed in code from product, quantity, unit and
            ' conversion text, because the query only reserved the column.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            ' The sum columns and label column are set before OC_DT_Add_SumRow is called.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")

            ' Runs after every render because the columns are rebuilt, which would undo earlier
            ' hiding.
            Check_Qx()


        Catch ex As Exception
            MsgBox("查找【外加工出库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(a_Sqlreader) = False Then a_Sqlreader.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Totals quantities per product. It first writes a sign weight into tempval on the headers: 1
    ''' normal, -1 return, 0 void. It then sums 数量*tempval. Example: 10 shipped on a normal
    ''' document, 3 on a return and 5 on a voided one gives 10−3+0 = 7. Product details and the
    ''' product condition are applied in an outer query.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        Dim Sumcol_hjcols() As String = {"数量", "数量2"}
        Dim Sumcol_Text As String = "产品名称"
        Dim Sql_Where As String = ""

        Dim Sql_Str2 As String

        Dim a_Sqlreader As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' These updates cover all headers of this business type, whatever the date filter, and
            ' must run before the SELECT because its SUM reads tempval.
            SqlStr = "update 业务单据 set tempval=1 where 作废=false and 退货=false and 业务类型='外加工出库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=-1 where 作废=false and 退货=true and 业务类型='外加工出库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=0 where 作废=true  and 业务类型='外加工出库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "select djmx.产品编号,SUM(djmx.数量*dj.tempval) AS 数量  "
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.仓库 ='" & Sql_Str_Esc(cmbck.Text) & "'"
            End If
            If Txtdjbh.Text <> "" Then  '指定查询的单据编号
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Str_Esc(Txtdjbh.Text) & "%'"
            End If
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='外加工出库单'"


            ' Filters on the header's supplier code column.
            If Uc_Gys1.GetBh <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & Sql_Str_Esc(Uc_Gys1.GetBh) & "'"

            End If

            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '全部

            ElseIf chkzt_YXDJ.Checked = True Then   '仅有效单据
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then '仅作废单据
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If chkTH_False.Checked = True And chkTH_True.Checked = True Then   '全部

            ElseIf chkTH_False.Checked = True Then   '仅正常单据
                SqlStr = SqlStr & " and [退货]= " & False
            ElseIf chkTH_True.Checked = True Then '仅退货
                SqlStr = SqlStr & " and [退货]= " & True
            End If

            If cmbjsr.GetGh <> "" Then
                SqlStr = SqlStr & " and [经手人]= '" & Sql_Str_Esc(cmbjsr.GetGh) & "'"
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case Is = "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Str_Esc(CmbDjState.Text) & "'"
                End Select
            End If
            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Str_Esc(cmbdjbz.Text) & "%'"
            End If

            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Str_Esc(txtscrwdh.Text) & "'"
            End If

            ' Grouping by product only merges every matching document into one row per product.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 is aliased as 数量2 only to reserve the column, which the loop below
            ' overwrites.
            Sql_Str2 = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2  " & _
                       " from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case Is = "sql"
                    If Find_SP_Window_FLag = True Then   '需要过虑商品信息情况下才会生成此条件   所选示的单据必须符合商品信息中的情况
                        Sql_Where = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case Is = "outform_in_sqlstr"
                    Sql_Where = Outform_in_Sqlstr
            End Select
            ' The product condition is placed on the outer query, where 产品信息 is joined, rather
            ' than in the grouped subquery.
            If Sql_Where <> "" Then   '选中单品条件
                Sql_Str2 = Sql_Str2 & " where (" & Sql_Where & ")"
            End If
            Sql_Str2 = Sql_Str2 & " order by mx.[产品编号]"
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Sql_Str2, a_Sqlreader)
            Dt = New DataTable
            Dt.Load(a_Sqlreader)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments because this result has no void or return columns.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()


        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(a_Sqlreader) = False Then a_Sqlreader.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try


    End Sub

    ''' <summary>
    ''' Applies the permission rules for the 成本单价, 金额 and 合计金额 columns, plus the per-type column
    ''' hiding for 外加工出库单. It is called after each render and after grid settings change.
    ''' </summary>
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(DGV, {"成本单价", "金额", "合计金额"}, New String() {})
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工出库单")
    End Sub
    ''' <summary>
    ''' Read-only layout: hides the filter panel and every button except view, print, multi-print,
    ''' close and change. The listed cases fall through to Visible = True, and Case Else hides the
    ''' button and skips that line.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each ctr_obj As Object In Pan_btn.Controls
            If TypeOf ctr_obj Is Button Then
                Dim mybtn As Button = CType(ctr_obj, Button)
                Select Case mybtn.Name
                    Case Is = btnlook.Name, BtnPrn.Name, btnprn_mult.Name
                    Case Is = Btnclose.Name
                    Case Is = BtnChg.Name
                    Case Else
                        mybtn.Visible = False
                        Continue For
                End Select
                mybtn.Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' One row per header. In "sql" mode the product condition becomes nested IN subqueries:
    ''' products matching the condition, then the numbers of documents with a detail line for one of
    ''' them. Any other Find_Type appends the external text as the whole filter.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Sumcol_hjcols() As String = {"合计数量"}
        Dim Sumcol_Text As String = "单据编号"
        Dim Sql_Where As String = ""
        Dim Sqlstr_mx As String
        Dim Sqlstr_ck As String

        Dim a_Sqlreader As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,仓库, 已审核,作废,退货,单据状态,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量 ,单据备注,经手人,制单人"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and 仓库='" & Sql_Str_Esc(cmbck.Text) & "'"
                End If
                If Txtdjbh.Text <> "" Then  '指定查询的单据编号
                    SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Str_Esc(Txtdjbh.Text) & "%'"
                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='外加工出库单'"
                If Uc_Gys1.GetBh <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Sql_Str_Esc(Uc_Gys1.GetBh) & "'"
                End If
                If cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Str_Esc(cmbdjbz.Text) & "%'"
                End If

                If txtscrwdh.Text <> "" Then
                    SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Str_Esc(txtscrwdh.Text) & "'"
                End If

                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '全部

                ElseIf chkzt_YXDJ.Checked = True Then   '仅有效单据
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked = True Then '仅作废单据
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
                If chkTH_False.Checked = True And chkTH_True.Checked = True Then   '全部

                ElseIf chkTH_False.Checked = True Then   '仅正常单据
                    SqlStr = SqlStr & " and [退货]= " & False
                ElseIf chkTH_True.Checked = True Then '仅退货
                    SqlStr = SqlStr & " and [退货]= " & True
                End If

                If cmbjsr.GetGh <> "" Then
                    SqlStr = SqlStr & " and [经手人]= '" & Sql_Str_Esc(cmbjsr.GetGh) & "'"
                End If


                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case Is = "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Str_Esc(CmbDjState.Text) & "'"
                    End Select
                End If
                If Find_SP_Window_FLag = True Then
                    Sql_Where = UC_find_windows_sp1.Get_SQLstr
                End If
                If Sql_Where <> "" Then '商品的条件
                    Sqlstr_ck = "select [产品编号] from [产品信息] where " & Sql_Where
                    Sqlstr_mx = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sqlstr_ck & ") and 业务类型='外加工出库单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & Sqlstr_mx & ")"
                End If
            Else
                ' No date, type or audit conditions are added on this path; the supplied text
                ' carries them all.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If
            SqlStr = SqlStr & " order by [单据编号]"

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, a_Sqlreader)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' Here the reader goes to the renderer, and OC_SQLreader_fill_DT loads it; this mode
            ' has no 数量2 recomputation.
            CLass_Dgv.T_SQLreader = a_Sqlreader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【外加工出库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(a_Sqlreader) = False Then a_Sqlreader.Close()
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try

    End Sub
    ''' <summary>
    ''' Column sorting is delegated to the shared renderer.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the grid settings dialog at the mouse, then reapplies column rules, since settings may
    ''' change them.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim ff As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        ff.Left = MousePosition.X
        ff.Top = MousePosition.Y
        ff.ShowDialog()
        ff.Dispose()
        Call Check_Qx()
    End Sub
    ''' <summary>
    ''' Opens the current row's document. Any 单据编号 containing "合计" marks the totals row and is
    ''' rejected.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Djbh.IndexOf("合计") >= 0 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        MyDJ.Ywdj_Look_DJ(Djbh, "外加工出库单", False, "", False)
    End Sub

    ''' <summary>
    ''' Both option handlers fire on a switch and compute the same type name, but only the newly
    ''' checked one searches, so each switch runs one query. While the form is hidden, only the type
    ''' is updated.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = False Then Exit Sub
        If optdjtype_zsd.Checked = True Then
            Find_sp("sql", "")
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = False Then Exit Sub
        If optdjtype_ydd.Checked = True Then
            Find_sp("sql", "")
        End If
    End Sub

    ''' <summary>
    ''' Each mode handler searches only when its button becomes checked, and never before the form
    ''' is visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If Optdispmode_dj.Checked = True Then
            Find_sp("sql", "")
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If Optdispmode_mx.Checked = True Then
            Find_sp("sql", "")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If Optdispmode_tj.Checked = True Then
            Find_sp("sql", "")
        End If
    End Sub
    ''' <summary>
    ''' Confirms, collects the selected document numbers, deletes them, renumbers the grid, then
    ''' reruns the search.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) = True Then
            Ywdj_Del(djbh, "外加工出库单", False, True, True)
            Call CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Call Find_sp("sql", "")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If

    End Sub

    ''' <summary>
    ''' Acts on the first chosen document only, after the closing-date check. A hidden frmyw_wjgckd
    ''' instance does the work, and the grid refreshes only on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim ff As New frmyw_wjgckd(True)
        If ff Is Nothing OrElse ff.IsDisposed = True Then Exit Sub
        If ff.Dj_CXZF(Select_djbh(0)) = True Then
            Call Find_sp("sql", "")
        End If
        ff.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as undo-void, calling Dj_ZF instead.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim ff As New frmyw_wjgckd(True)
        If ff Is Nothing OrElse ff.IsDisposed = True Then Exit Sub
        If ff.Dj_ZF(Select_djbh(0)) = True Then
            Call Find_sp("sql", "")
        End If
        ff.Dispose()

    End Sub
    ''' <summary>
    ''' Gives each display mode its own layout key, e.g. "&lt;form name&gt;.DGV.明细", shared by the
    ''' renderer, printing and the settings dialog. An empty string is returned if no mode is
    ''' checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Rows in totals mode are products, not documents, so document actions are refused.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens batch printing for this document type.
    ''' </summary>
    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim ff As New Frmprndj_mult("外加工出库单")
        ff.ShowDialog()
        ff.Dispose()
    End Sub

    ''' <summary>
    ''' Audits each selected document through a fresh form instance and stops at the first failure;
    ''' documents already audited stay audited. The grid is refreshed either way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) = True Then
            For i As Integer = 0 To djbh.GetUpperBound(0)
                Dim ff As New frmyw_wjgckd(True)

                If ff.DJ_SH(djbh(i), True, True, True) = False Then
                    ff.Dispose()
                    Exit For
                End If

                ff.Dispose()
            Next


            Call Find_sp("sql", "")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub


    ''' <summary>
    ''' Same loop as audit, undoing audit with DJ_CxSH.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If

        Dim djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False) = True Then
            For i As Integer = 0 To djbh.GetUpperBound(0)
                Dim ff As New frmyw_wjgckd(True)
                If ff.DJ_CxSH(djbh(i), False) = False Then
                    ff.Dispose()
                    Exit For
                End If

                ff.Dispose()
            Next


            Call Find_sp("sql", "")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    ''' <summary>
    ''' The change button only opens the menu; the menu items do the work.
    ''' </summary>
    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)
    End Sub
    ''' <summary>
    ''' Every selected document must pass the closing-date check, or none is changed. The refresh
    ''' reuses the external condition only in document mode and only when one was given.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next

        If Chg_Djbz_Window(Select_djbh, "外加工出库单") = True Then
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql", "")
            Else
                Call Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same checks and refresh rule as the remark change, opening the state dialog instead.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next
        If Chg_DjZT_Window(Select_djbh, "外加工出库单") = True Then
            If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Call Find_sp("sql", "")
            Else
                Call Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the production task filter from a document picker.
    ''' </summary>
    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub


    ''' <summary>
    ''' Opens the staff picker seeded with the current handler code and writes the choice back.
    ''' </summary>
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh()))
    End Sub

    ''' <summary>
    ''' A right-click on the grid opens the shared grid context handling for this document type.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call proc_dgv_mouse_right(sender, e, MousePosition, "外加工出库单")
        End If
    End Sub

    ''' <summary>
    ''' Starts a new document entry.
    ''' </summary>
    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        Call Menu_外加工出库()
    End Sub
    ''' <summary>
    ''' Starts a new return document entry.
    ''' </summary>
    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        Call Menu_外加工出库退货()
    End Sub
End Class
