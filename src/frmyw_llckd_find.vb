' Search form for 领料出库单 documents, showing results in DGV in one of three layouts: one row per
' document, one row per detail line joined to product data, or quantities netted per product.
' Find_sp checks the filters and picks a builder from the layout radio buttons. Each builder turns
' the on-screen filters into SQL, runs it through CNmain and hands the rows to CLass_Dgv, which
' adds a sum row and binds the grid. Check_Qx then applies column rules. Action buttons read
' selected rows, run document operations, and usually end with a fresh Find_sp("sql") so the grid
' reflects the change.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu
Public Class frmyw_llckd_find
    ''' <summary>
    ''' One grid helper is shared by all three layouts; each search overwrites its T_ properties
    ''' before rebuilding the grid, and the header-click and renumbering handlers act on whatever it
    ''' last bound.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Scratch SQL reused by every search; each builder starts it over with "SqlStr =" before
    ''' appending clauses.
    ''' </summary>
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Output for callers: after the form closes with DialogResult.OK, this holds the 单据编号 values
    ''' picked by Ret_djbh.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Kept index-for-index with Select_djbh, so Select_rq(i) is the 日期 of document Select_djbh(i);
    ''' the accounting-date checks read it.
    ''' </summary>
    Dim Select_rq() As DateTime
    ''' <summary>
    ''' Holds the Name of the document-type radio button last chosen; the property below compares it
    ''' to optdjtype_zsd.Name.
    ''' </summary>
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State; the value "单选" turns on selection mode, and the
    ''' Cur_Find_DJ_TYPE setter then hides the action buttons.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' True while the product filter control UC_find_windows_sp1 is shown; the builders read its
    ''' SQL only while this is True.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Last external clause given to Find_sp_hz; a search made with "sql" resets it to "", so the
    ''' change handlers rerun the external query only if the last per-document search used one.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("领料出库单_查看单据", True, "") = False Then Me.Close()
    End Sub

    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Assigning the flag back to itself runs the setter, which redraws the filter panel
        ' whenever the form is activated.
        Me.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Flips the product filter panel between shown and hidden.
        Me.Find_SP_Window_FLag_SetAndRet = Not Me.Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Every assignment, even of the same value, calls Find_SP_Windows_Disp, so this property is
    ''' how the flag and the panel layout stay in step.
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
        ' Keeps the search panel tall enough to reach the bottom edge of the product filter
        ' control whenever that control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub


    ''' <summary>
    ''' When hidden, the search panel shrinks to the height of Pandj; when shown, it grows to the
    ''' filter control's bottom edge, and the button text swaps between its ▼ and ▲ labels.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            Me.Pan_find.Height = Me.Pandj.Height
        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub
    ''' <summary>
    ''' Sets which buttons are shown for the chosen document type.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            ' The branch for optdjtype_zsd shows the void and undo-void buttons and hides delete
            ' and approve. Any other value takes the Else branch.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                Me.btndelydd.Visible = False
                Me.BtnDjsh.Visible = False
                Me.btndj_cxzf.Visible = True
                Me.btndj_zf.Visible = True

                ' Visibility is fixed by the branch; Enabled and the undo-approval button depend
                ' on OC_Check_Ygqx with False as the second argument.
                btndj_cxzf.Enabled = OC_Check_Ygqx("领料出库单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("领料出库单_正式单_作废", False, "")

                Me.BtnCxsh.Visible = OC_Check_Ygqx("领料出库单_存为待审核单", False, "")
            Else
                Me.btndelydd.Visible = True
                Me.BtnDjsh.Visible = OC_Check_Ygqx("领料出库单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("领料出库单_待审核单_删除", False, "")

                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnCxsh.Visible = False
            End If

            ' Runs after the branches above so it always wins: in "单选" mode every action button is
            ' hidden, whatever the permissions allowed.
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
    ''' Work_State_str must be stored before Cur_Find_DJ_TYPE is set, because that setter reads it
    ''' to decide whether to hide the action buttons. Always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "单选"
                Me.BtnSelect_djbh.Visible = True
                ' Full-row selection makes DGV.SelectedRows fill, so Ret_djbh takes its multi-row
                ' branch.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select

        ' Resets the type to optdjtype_zsd.Name and runs the setter again so the button layout
        ' matches the new state.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        Return True
    End Function

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbDjState.KeyDown, cmbck.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, cmbgx.KeyDown, cmbdjbz.KeyDown, chkTH_True.KeyDown, chkTH_False.KeyDown, Txtdjbh.KeyDown, txtscrwdh.KeyDown, Optdispmode_dj.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, Optdispmode_tj.KeyDown, Optdispmode_mx.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown
        ' Enter moves focus forward through tab-stop controls, nested ones included, wrapping at
        ' the end.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs the setter once at load so the buttons start out matching optdjtype_zsd.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        ' The default date range comes from shared helpers; both ends are used inclusively by the
        ' "between" in every query.
        DTPrq1.Value = Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = Mdl_公共子程序.Get_ReportFind_End_Date()

        Mdl_填充.Fill_Ck(cmbck, "领料出库单", True, True)
        Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Mdl_填充.Fill_DjState(CmbDjState, True)
        Mdl_填充.Fill_scgx(cmbgx, False)
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        ' These four texts are put into the SQL as column names ([领料人] etc.) when an employee
        ' filter is used, so they must match columns of 业务单据.
        cmbyg_type.Items.Add("领料人")
        cmbyg_type.Items.Add("经手人")
        cmbyg_type.Items.Add("制单人")
        cmbyg_type.Items.Add("审核人")

        ' Default employee column for the employee filter.
        cmbyg_type.Text = "制单人"

        Mdl_填充.Fill_Bm(cmbyg_bm, True)
        cmbyg_gh.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
    End Sub
    
    ''' <summary>
    ''' Handles both the button and a grid double-click. In selection mode a valid pick closes the
    ''' dialog with OK; otherwise the double-click opens the current document through btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then Exit Sub

        ' BtnSelect_djbh is visible only in "单选" mode (Set_Window_Work_State), so its visibility
        ' stands in for the mode here.
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(Me.DGV, e)
        End If
    End Sub

    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter only returns a selection in selection mode; in other modes the key is left to
            ' the grid.
            If BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid and returns False if nothing usable is
    ''' selected. Rows whose 日期 is not a date are never taken.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim Selectrow As Integer = -1
        If DGV.SelectedRows.Count = 0 Then
            ' With no full-row selection the current row is used. Select_djbh is first reset to
            ' one empty entry, so a failed pick leaves "" rather than an older result.
            ReDim Select_djbh(0)

            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row with a non-date 日期 gives False with no message.
            If IsDate(Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then Return False

            ReDim Select_djbh(0)

            Select_djbh(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString

            ReDim Select_rq(0)
            Select_rq(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value

        Else
            Selectrow = -1
            ' Selectrow counts accepted rows from -1. ReDim Preserve keeps earlier entries and
            ' grows both arrays one slot at a time, so at the end each holds exactly Selectrow + 1
            ' items. Example: three selected rows where the second has no date gives Selectrow = 1
            ' and two entries in each array.
            For i As Integer = 0 To DGV.SelectedRows.Count - 1
                If IsDate(Me.DGV.SelectedRows(i).Cells("日期").Value) = False Then Continue For
                Selectrow = Selectrow + 1
                ReDim Preserve Select_djbh(Selectrow)

                Select_djbh(Selectrow) = Me.DGV.SelectedRows(i).Cells("单据编号").Value.ToString

                ReDim Preserve Select_rq(Selectrow)
                Select_rq(Selectrow) = Me.DGV.SelectedRows(i).Cells("日期").Value
            Next

            ' No row passed the date check, so nothing was selected.
            If Selectrow = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub btnselect_cpbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_cpbh.Click
        ' Select_cpbh returns Nothing when nothing is chosen; the textbox then keeps its text,
        ' otherwise it takes the first code.
        Dim s() As String = Select_cpbh("单选", txtscrwdh_mult.Text)
        If IsNothing(s) = False Then txtscrwdh_mult.Text = s(0)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click

        ' The layout key from Get_Tab_Dgv_Name depends on the current display mode, so each mode
        ' prints with its own setup.
        Dim PrnForm As New frmprndgv(DGV, Get_Tab_Dgv_Name, "领料出库单", "")

        ' The print form is skipped if it was already disposed while being constructed.
        If PrnForm Is Nothing OrElse PrnForm.IsDisposed Then Exit Sub
        PrnForm.ShowDialog()
        PrnForm.Dispose()

    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" uses the on-screen filters; "outform_in_sqlstr" uses the caller's clause
    ''' instead (compared case-insensitively). The three display radio buttons are exclusive, so one
    ''' builder runs.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Not Check_Start_Find_Condition() Then Exit Sub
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
        ' Both status pairs are built as if/elseif chains where neither box checked adds no
        ' clause. Without this guard, an empty choice would quietly return every document.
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
    ''' Per-detail-line search. An inner query picks detail rows of 领料出库单 (with product columns) by
    ''' approval flag, product filter and 单据编号. An outer query joins each line to its 业务单据 header
    ''' for dates and header filters.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim SumColarray() As String
        Dim Sumcol_Text As String = "产品名称"

        ' Columns the sum row totals; 数量2 is included, so it totals the converted quantities
        ' computed below.
        ReDim SumColarray(3)
        SumColarray(0) = "数量"
        SumColarray(1) = "数量2"
        SumColarray(2) = "成本金额"
        SumColarray(3) = "重量小计"

        Dim Find_TJ_Str As String = ""
        Dim SQLreader As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            ' Picks the product filter source. A Find_Type matching neither case leaves the filter
            ' empty.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Find_TJ_Str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_TJ_Str = Outform_in_Sqlstr
            End Select

            Dim tmpstr As String

            tmpstr = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' IIf returns a boxed Boolean, and concatenating it writes True or False straight into
            ' the SQL.
            tmpstr += " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            If Find_TJ_Str <> "" Then
                ' The product filter is wrapped in parentheses so any OR inside it stays within
                ' this one condition.
                tmpstr += " and (" & Find_TJ_Str & ")"
            End If
            If Txtdjbh.Text <> "" Then
                tmpstr = tmpstr & " and [单据编号] like '%" & SqlText(Txtdjbh.Text) & "%'"
            End If

            tmpstr = tmpstr & " and  业务类型='领料出库单'"

            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.退货,dj.单据状态,dj.仓库,dj.领用车间 as 领用工序"
            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is selected a second time as 数量2 only to reserve the column; the loop after
            ' loading replaces every value.
            SqlStr += ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr += ",单品重量,重量小计,成本单价,成本金额,批次 "
            SqlStr += ",备注"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            SqlStr += " from (" & tmpstr & ") as djmx  "

            SqlStr += " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "

            ' Both dates are formatted with OC_format_DateTime and wrapped in the delimiters
            ' shown; "between" keeps both ends.
            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If cmbdjbz.Text <> "" Then SqlStr += " and  dj.[单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"

            Dim Find_FLD_Str As String
            If optscrwdh_simp.Checked = True Then
                If txtscrwdh.Text <> "" Then
                    SqlStr += " and  dj.[生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
                End If
            End If

            ' In this mode the text is a product code. The subquery finds 生产任务单 documents with
            ' that product, and the header must point at one of them. The subquery string is built
            ' every time but used only if the text is not empty.
            If optscrwdh_mult.Checked = True Then
                Find_FLD_Str = "select 单据编号  from 业务单据明细 where 业务类型='生产任务单' and 产品编号='" & SqlText(Me.txtscrwdh_mult.Text) & "'"
                If txtscrwdh_mult.Text <> "" Then SqlStr += " and  dj.[生产任务单_单据编号] in (" & Find_FLD_Str & ")"
            End If

            ' The "所有仓库" entry means no warehouse filter.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and dj.[仓库]='" & SqlText(cmbck.Text) & "'"
            If cmbgx.Text <> "" Then SqlStr += " and dj.[领用车间]='" & SqlText(cmbgx.Text) & "'"

            ' The empty first branch is deliberate: with both boxes checked no 作废 clause is added,
            ' so both states are returned.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr += " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr += " and dj.[作废]= " & True
            End If

            If chkTH_False.Checked = True And chkTH_True.Checked = True Then
            ElseIf chkTH_False.Checked = True Then
                SqlStr += " and dj.[退货]= " & False

            ElseIf chkTH_True.Checked = True Then
                SqlStr += " and dj.[退货]= " & True
            End If

            ' A chosen employee number wins over the department. The column comes from cmbyg_type,
            ' and the department path matches employees whose 学历 equals the chosen text.
            If cmbyg_gh.GetGh <> "" Then
                SqlStr += " and [" & cmbyg_type.Text & "]= '" & SqlText(cmbyg_gh.GetGh) & "'"
            ElseIf cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                SqlStr += " and [" & cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & SqlText(cmbyg_bm.Text) & "')"
            End If

            If CmbDjState.Text <> "" Then
                Dim T_Dj_State As String = CmbDjState.Text
                Select Case T_Dj_State
                    ' "所有未完成" is the only special entry and matches every state except '已完成'; any
                    ' other text must match exactly.
                    Case "所有未完成"
                        SqlStr += " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and dj.[单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                End Select
            End If

            ' Sorting by 单据编号 then the detail id keeps each document's lines together in id order.
            SqlStr += " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, SQLreader)

            '循环数据载入datatable
            Dt = New DataTable
            ' The reader is closed as soon as its rows are loaded; Finally closes it again if
            ' loading threw.
            Dt.Load(SQLreader)
            SQLreader.Close()

            ' Recomputes the second-unit quantity for each row from 产品编号, 数量, 单位2 and 单位2_换算. This
            ' runs before the sum row is added, so the total uses the converted figures.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            ' The grid is unbound before the helper rebinds it to the new table.
            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumColarray
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' The 作废/退货 pairs go to the sum-row builder and the color step below; Find_sp_tj
            ' passes empty strings, because its result has neither column.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")

            CLass_Dgv.OC_Dt_To_Dgv()


            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")

            ' Column rules are applied after binding, because the grid's columns have just been
            ' rebuilt.
            Check_Qx()

        Catch ex As Exception
            ' Exit Sub still runs the Finally block, so the cursor and progress prompt are reset
            ' on errors too.
            MsgBox("查找【领料出库单】出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If IsNothing(SQLreader) = False Then
                SQLreader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Per-product totals in which returns count negatively and voided documents not at all. It
    ''' writes a weight into 业务单据.tempval first and then sums through it.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        Dim SumColarray() As String
        Dim Sumcol_Text As String = "产品名称"

        ReDim SumColarray(3)
        SumColarray(0) = "数量"
        SumColarray(1) = "数量2"
        SumColarray(2) = "成本金额"
        SumColarray(3) = "重量小计"

        Dim Find_TJ_Str As String = ""
        Dim SQLreader As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' These three updates run on every 领料出库单 in 业务单据, whatever the on-screen filters, and
            ' they stay in the database: valid normal = 1, valid return = -1, voided = 0.
            SqlStr = "update 业务单据 set tempval=1 where 作废=false and 退货=false and 业务类型='领料出库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=-1 where 作废=false and 退货=true and 业务类型='领料出库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=0 where 作废=true  and 业务类型='领料出库单'"
            CNmain.RunSql(SqlStr)

            ' Example for one product: a normal document of 10, a return of 3 and a voided
            ' document of 5 give 10×1 + 3×(−1) + 5×0 = 7.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量*dj.tempval) AS 数量 ,SUM(djmx.成本金额*dj.tempval) AS 成本金额,SUM(djmx.重量小计*dj.tempval) AS 重量小计"
            SqlStr += " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"


            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and dj.[仓库]='" & SqlText(cmbck.Text) & "'"
            If Txtdjbh.Text <> "" Then SqlStr += " and djmx.[单据编号] like '%" & SqlText(Txtdjbh.Text) & "%'"
            If cmbgx.Text <> "" Then SqlStr += " and dj.[领用车间]='" & SqlText(cmbgx.Text) & "'"
            SqlStr += " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr += " and dj.业务类型='领料出库单'"

            ' As in the other builders, checking both boxes adds no 作废 clause; unchecking both is
            ' stopped by Check_Start_Find_Condition.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr += " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr += " and [作废]= " & True
            End If


            If chkTH_False.Checked = True And chkTH_True.Checked = True Then
            ElseIf chkTH_False.Checked = True Then
                SqlStr += " and [退货]= " & False

            ElseIf chkTH_True.Checked = True Then
                SqlStr += " and [退货]= " & True
            End If

            If cmbyg_gh.GetGh <> "" Then
                SqlStr += " and [" & cmbyg_type.Text & "]= '" & SqlText(cmbyg_gh.GetGh) & "'"
            ElseIf cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                SqlStr += " and [" & cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & SqlText(cmbyg_bm.Text) & "')"
            End If

            If CmbDjState.Text <> "" Then
                Dim T_Dj_State As String = CmbDjState.Text
                Select Case T_Dj_State
                    Case "所有未完成"
                        SqlStr += " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and [单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                End Select
            End If

            If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"

            Dim Find_FLD_Str As String
            If optscrwdh_simp.Checked = True Then
                If txtscrwdh.Text <> "" Then
                    SqlStr += " and  [生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
                End If
            End If

            If optscrwdh_mult.Checked = True Then
                Find_FLD_Str = "select 单据编号  from 业务单据明细 where 业务类型='生产任务单' and 产品编号='" & SqlText(Me.txtscrwdh_mult.Text) & "'"
                If txtscrwdh_mult.Text <> "" Then SqlStr += " and  [生产任务单_单据编号] in (" & Find_FLD_Str & ")"
            End If

            ' Grouping by product code alone gives one row per product; names and units are added
            ' by the outer join below.
            SqlStr += " GROUP by [djmx].[产品编号]  "


            Dim tmpstr As String
            ' Wraps the grouped totals and joins product data. 单位2_换算 as 数量2 only reserves the
            ' column that the loop below overwrites.
            tmpstr = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计 " _
            & " from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' Unlike the detail search, the product filter is applied here to the outer query,
            ' after grouping, against 产品信息 columns.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Find_TJ_Str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_TJ_Str = Outform_in_Sqlstr
            End Select
            If Find_TJ_Str <> "" Then
                tmpstr += " where (" & Find_TJ_Str & ")"
            End If
            tmpstr += " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(tmpstr, SQLreader)

            Dt = New DataTable
            Dt.Load(SQLreader)
            ' Same unit-2 conversion as in Find_sp_mx, applied to the netted quantity.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumColarray
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' Empty arguments: this result has no 作废 or 退货 columns, and it also skips the status
            ' coloring the other layouts apply.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally

            If IsNothing(SQLreader) = False Then
                SQLreader.Close()
            End If
            Me.Cursor = Cursors.Default

            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Passes the cost and amount column names to the shared column-rule helper and then to the
    ''' unit-2/serial/batch hiding helper for 领料出库单. Called after every rebind and after the column
    ''' setup dialog.
    ''' </summary>
    Private Sub Check_Qx()
        Dim arrayyg() As String = {"成本单价", "成本金额", "合计成本金额", "合计金额"}

        Dim arraysjk() As String = {}
        Mdl_公共子程序.Set_DGV_YgQx(Me.DGV, arrayyg, arraysjk)
        Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "领料出库单")
    End Sub

    ''' <summary>
    ''' Doubles single quotes so user text stays inside its SQL string literal, e.g. O'Brien becomes
    ''' O''Brien; Nothing becomes "".
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Hides the search panel and every Button in Pan_btn except the five listed; other kinds of
    ''' controls in Pan_btn are left as they are.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each BTN As Object In Me.Pan_btn.Controls
            If TypeOf BTN Is Button Then
                Dim MtBtn As Button = BTN
                Select Case MtBtn.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        MtBtn.Visible = True
                    Case Else
                        MtBtn.Visible = False
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Per-document search on 业务单据. The outer clause is stored first, even when empty, so the
    ''' change handlers can tell whether to rerun it.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Me._Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim SumColarray() As String
        Dim Sumcol_Text As String = "单据编号"

        ' Per-document layout totals the document-level sums, with the label on 单据编号.
        ReDim SumColarray(2)
        SumColarray(0) = "合计数量"
        SumColarray(1) = "合计重量"
        SumColarray(2) = "合计成本金额"

        Dim find_Sp_sqlstr As String = ""
        Dim SQLreader As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = "select  单据编号, 日期,已审核,作废,退货,单据状态,仓库,生产任务单_单据编号"
            SqlStr += " ,合计数量,合计重量,合计成本金额,单据备注,领料人,经手人,制单人,审核人,审核日期,作废人,作废日期"

            SqlStr += " from 业务单据   "

            ' Any Find_Type other than "sql" (any case) appends Outform_in_Sqlstr directly after
            ' "from 业务单据", so that text must begin with its own where clause.
            If Find_Type.ToLower = "sql" Then

                SqlStr += " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and [仓库]='" & SqlText(cmbck.Text) & "'"
                If Txtdjbh.Text <> "" Then SqlStr += " and [单据编号] like '%" & SqlText(Txtdjbh.Text) & "%'"

                SqlStr += " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr += " and 业务类型='领料出库单'"
                If cmbgx.Text <> "" Then SqlStr += " and  [领用车间]='" & SqlText(cmbgx.Text) & "'"

                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                ElseIf chkzt_YXDJ.Checked = True Then
                    SqlStr += " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked = True Then
                    SqlStr += " and [作废]= " & True
                End If


                If chkTH_False.Checked = True And chkTH_True.Checked = True Then
                ElseIf chkTH_False.Checked = True Then
                    SqlStr += " and [退货]= " & False
                ElseIf chkTH_True.Checked = True Then
                    SqlStr += " and [退货]= " & True
                End If

                If cmbyg_gh.GetGh <> "" Then
                    SqlStr += " and [" & cmbyg_type.Text & "]= '" & SqlText(cmbyg_gh.GetGh) & "'"
                ElseIf cmbyg_bm.Text <> "" And cmbyg_bm.Text <> "所有" Then
                    SqlStr += " and [" & cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & SqlText(cmbyg_bm.Text) & "')"
                End If

                If CmbDjState.Text <> "" Then
                    Dim T_Dj_State As String = CmbDjState.Text
                    Select Case T_Dj_State
                        Case "所有未完成"
                            SqlStr += " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr += " and [单据状态]= '" & SqlText(Me.CmbDjState.Text) & "'"
                    End Select
                End If

                If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" & SqlText(Me.cmbdjbz.Text) & "%'"

                Dim Find_FLD_Str As String
                If optscrwdh_simp.Checked = True Then
                    If txtscrwdh.Text <> "" Then
                        SqlStr += " and  [生产任务单_单据编号]= '" & SqlText(Me.txtscrwdh.Text) & "'"
                    End If
                End If

                If optscrwdh_mult.Checked = True Then
                    Find_FLD_Str = "select 单据编号  from 业务单据明细 where 业务类型='生产任务单' and 产品编号='" & SqlText(Me.txtscrwdh_mult.Text) & "'"
                    If txtscrwdh_mult.Text <> "" Then SqlStr += " and  [生产任务单_单据编号] in (" & Find_FLD_Str & ")"
                End If

                If Find_SP_Window_FLag = True Then
                    find_Sp_sqlstr = UC_find_windows_sp1.Get_SQLstr()
                End If

                ' Product filter for whole documents: first the product codes matching the filter,
                ' then the 领料出库单 documents that have one of those products in their details.
                If find_Sp_sqlstr <> "" Then

                    Dim tmp1str, TMP2STR As String

                    tmp1str = "select [产品编号] from [产品信息] where " & find_Sp_sqlstr

                    TMP2STR = "select [单据编号] from 业务单据明细 where [产品编号] in (" & tmp1str & ") and 业务类型='领料出库单'"

                    SqlStr += " and [单据编号] in (" & TMP2STR & ")"

                End If

            Else
                SqlStr += Outform_in_Sqlstr
            End If

            SqlStr += " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, SQLreader)
            ' The helper reads the reader itself (OC_SQLreader_fill_DT) into this fresh table, so
            ' there is no Dt.Load here.
            Dt = New DataTable
            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = SQLreader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumColarray
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Fill must come before the sum row and the binding, which work on the filled table.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()

            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【领料出库单】出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            If IsNothing(SQLreader) = False Then
                SQLreader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks go to the grid helper, which holds the current table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' The column setup dialog opens at the mouse and uses the same per-mode layout key as
        ' printing.
        Dim frm_dgvset As New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        frm_dgvset.Left = MousePosition.X
        frm_dgvset.Top = MousePosition.Y
        frm_dgvset.ShowDialog()
        frm_dgvset.Dispose()
        ' Reapplied because the dialog can change the grid's columns.
        Check_Qx()
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim Dj_no As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            Dj_no = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
            ' Rows whose 单据编号 contains "合计" are sum rows and are refused as if nothing were
            ' selected.
            If Dj_no.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
        End If

        Ywdj_Look_DJ(Dj_no, "领料出库单", False, "", False)
    End Sub

    Private Sub btncopydj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopydj.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim Dj_no As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            Dj_no = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
            If Dj_no.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
        End If

        ' Same checks as btnlook_Click; the only difference in the call is the last argument,
        ' True.
        Ywdj_Look_DJ(Dj_no, "领料出库单", False, "", True)
    End Sub


    ''' <summary>
    ''' CheckedChanged fires on both radio buttons of a pair when the choice changes. Each handler
    ''' updates the type, but only the one that became checked searches, so a switch causes one
    ''' search, and none while the form is not yet visible.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_zsd.Checked = True Then
            Find_sp("sql")
        End If
    End Sub
    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_ydd.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    ''' <summary>
    ''' Switching the layout runs a new search straight away, because each layout has its own query
    ''' and columns.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = True And Optdispmode_dj.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked = True Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub btndelydd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim djbh() As String = {}
        Dim Select_OK As Boolean

        ' Collects the 单据编号 of selected rows into djbh; False means nothing usable was picked.
        Select_OK = Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False)

        If Select_OK = True Then
            Ywdj_Del(djbh, "领料出库单", False, True, True)
            ' Row numbers are rewritten after deletion, then the grid is reloaded with the current
            ' filters.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
            Exit Sub
        End If
    End Sub

    Private Sub btndj_cxzf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_cxzf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        ' Only the first selected document is date-checked and processed, even if several rows are
        ' selected.
        If Not Ret_djbh() Then Exit Sub

        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        ' A frmyw_llckd instance is created to run the operation; the grid is searched again only
        ' if it reports success.
        Dim wintArg As New frmyw_llckd(True)

        If wintArg Is Nothing OrElse wintArg.IsDisposed Then Return
        If wintArg.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        wintArg.Dispose()
    End Sub

    Private Sub btndj_zf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_zf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub

        ' Same pattern as btndj_cxzf_Click, calling Dj_ZF on the first selected document only.
        Dim wintArg As New frmyw_llckd(True)
        If wintArg Is Nothing OrElse wintArg.IsDisposed Then Return
        If wintArg.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        wintArg.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a per-layout key for saved grid settings. For a form named frmyw_llckd_find with grid
    ''' DGV in per-document mode it is "frmyw_llckd_find.DGV.单据"; with no layout checked it is "".
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & Me.DGV.Name & ".汇总"

        Else
            Return ""
        End If
    End Function
    Private Function Check_Btn_Allow() As Boolean
        ' The per-product layout has no document rows, so every document action is refused there.
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If

        Return True
    End Function
    Private Sub btnprn_mult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprn_mult.Click
        Dim frm As New Frmprndj_mult("领料出库单")
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnDjsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim djbh() As String = {}
        Dim Select_OK As Boolean
        Select_OK = Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False)

        If Select_OK = True Then

            ' Each document gets its own frmyw_llckd instance, disposed after use. The first
            ' failure stops the loop; documents already handled stay handled, and the grid is
            ' reloaded either way.
            For i As Integer = 0 To djbh.GetUpperBound(0)
                Dim wintArg As New frmyw_llckd(True)
                If wintArg.DJ_SH(djbh(i), True, True, True) = False Then
                    wintArg.Dispose()
                    Exit For
                End If
                wintArg.Dispose()
            Next

            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")

        End If
    End Sub

    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim djbh() As String = {}
        Dim Select_OK As Boolean
        Select_OK = Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbh, False, False, True, False)

        If Select_OK = True Then

            ' Same loop as approval, using DJ_CxSH with False; the first failure ends the batch.
            For i As Integer = 0 To djbh.GetUpperBound(0)
                Dim wintArg As New frmyw_llckd(True)
                If wintArg.DJ_CxSH(djbh(i), False) = False Then
                    wintArg.Dispose()
                    Exit For
                End If
                wintArg.Dispose()
            Next

            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")

        End If
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        Me.ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        ' Every selected document must pass the date check; one failure cancels the whole change
        ' before anything is written.
        For i As Integer = 0 To Me.Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Me.Select_rq(i)) = False Then Exit Sub
        Next

        If Chg_Djbz_Window(Me.Select_djbh, "领料出库单") = True Then
            ' Reruns the stored external query only if the last per-document search used one and
            ' the per-document layout is still shown; otherwise it searches with the on-screen
            ' filters.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        ' Same all-or-nothing date check as the remark change above.
        For i As Integer = 0 To Me.Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Me.Select_rq(i)) = False Then Exit Sub
        Next
        If Chg_DjZT_Window(Me.Select_djbh, "领料出库单") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub BtnSelect_scrwd_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' Puts the picked 生产任务单 number into the simple-mode filter box.
        Me.txtscrwdh.Text = Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The current employee number is passed in as the starting value of the picker.
        Me.cmbyg_gh.SetGh(Select_gh(Me.cmbyg_gh.GetGh))
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only the right mouse button opens the shared grid context handling for 领料出库单.
            Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "领料出库单")
        End If
    End Sub


    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        ' Opens a new entry form through the main menu routine rather than from this form.
        Mdl_MainWindow_Menu.Menu_领料出库()
    End Sub

    Private Sub btnaddth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddth.Click
        Mdl_MainWindow_Menu.Menu_领料出库退货()
    End Sub
End Class
