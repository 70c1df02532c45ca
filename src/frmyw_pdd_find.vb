''' <summary>
''' Searches 业务单据 rows whose 业务类型 is 盘点单 and shows them in one grid in three display modes. The
''' modes are one row per document, one row per detail line joined with 产品信息, or per-product totals.
''' Each query builds SQL from the filter controls, or from a caller-supplied fragment, and runs it
''' through CNmain.RunSql. It then hands the resulting DataTable to the shared CLass_Dgv helper,
''' which adds the sum row and binds the grid. In 单选 mode, set through Set_Window_Work_State, the
''' form acts as a picker that returns the chosen numbers in Select_djbh and closes with OK.
''' Otherwise the toolbar buttons act on the selected rows and re-run the search afterwards.
''' </summary>
Public Class frmyw_pdd_find
    ''' <summary>
    ''' Kept for the form's lifetime because header-click sorting and row renumbering after a delete
    ''' work on the table this helper was last given.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV

    ''' <summary>
    ''' Holds the last main query text; the detail and totals modes build their inner query in a
    ''' local and nest it inside this string.
    ''' </summary>
    Private SqlStr As String
    Private Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh and read by the caller after the dialog returns OK. Each index matches
    ''' the same index in Select_rq.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Date of the row at the same index in Select_djbh; the void and change-memo actions check
    ''' these dates before they act.
    ''' </summary>
    Private Select_rq() As Date

    ''' <summary>
    ''' The view permission is checked with its second argument True. When the check fails, the form
    ''' closes during construction.
    ''' </summary>
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_查看单据", True, "") = False Then
            Me.Close()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Assigning through the property rather than the field re-runs Find_SP_Windows_Disp, so the
    ''' panel layout is redone each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Toggles the product filter panel; the setter updates the button caption and the panel
    ''' height.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Decides whether the search queries add the product conditions from UC_find_windows_sp1;
    ''' change it only through Find_SP_Window_FLag_SetAndRet so that the layout follows.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property

    ''' <summary>
    ''' Keeps the find panel's bottom edge at the bottom of the product filter control when that
    ''' control changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    ''' <summary>
    ''' When hidden, the find panel shrinks to the height of the document filter panel Pandj. When
    ''' shown, it grows to the filter control's bottom edge.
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
    ''' Holds the Name of either optdjtype_zsd or optdjtype_ydd, not free text.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String '  From Cur_Find_DJ_TYPE Property
    ''' <summary>
    ''' Setting this reconfigures the action buttons. For optdjtype_zsd, the void and un-void
    ''' buttons show and are enabled by one permission, and BtnCxsh shows only with its permission.
    ''' Any other value shows the delete and approve buttons, each gated by its own permission.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_正式单_作废", False, "")
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            ' Runs after the type-specific block so that 单选 mode always wins. A picker shows none
            ' of the action buttons, whatever the type and permissions.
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

    Private Work_State_str As String = ""
    ''' <summary>
    ''' Stores the mode before re-assigning Cur_Find_DJ_TYPE, because that setter reads
    ''' Work_State_str to decide what to hide. It always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(_Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Full-row selection lets Ret_djbh read SelectedRows rather than only the current
                ' cell.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select

        ' The assignment is repeated even if the value is unchanged, so the setter runs again with
        ' the new work state.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        Return True
    End Function
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles Txtdjbh.KeyDown, DTPrq1.KeyDown,
        Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, CmbDjState.KeyDown, cmbdjbz.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, DTPrq2.KeyDown, cmbck.KeyDown
        ' Enter moves focus to the next control in tab order, so the filter fields can be stepped
        ' through from the keyboard.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub


    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The setter runs before the first query so that the buttons match the default type from
        ' the start.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        ' Fills the warehouse list with an all-warehouses entry; the queries treat the text 所有仓库
        ' as no warehouse filter.
        Fill_Ck(cmbck, "盘点单", True, True)
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        Fill_DjState(CmbDjState, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbjsr.Fill_Val(SysVal_Yginfo, False)

    End Sub
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' Opens the employee picker, seeded with the current code, and writes the result back into
        ' cmbjsr.
        cmbjsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh()))
    End Sub
    ''' <summary>
    ''' Also handles grid double-click. In picker mode it returns the selection and closes with OK;
    ''' otherwise it opens the current row's document through btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() Then Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter only confirms a selection in picker mode. In other modes the key is ignored by this
    ''' handler.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected rows' 单据编号 and 日期 into Select_djbh and Select_rq and returns False when
    ''' nothing usable is selected. With no full-row selection it falls back to the current row.
    ''' Select_djbh is reset to a single empty entry before that row is checked.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row whose 日期 is not a date returns False without a message.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then
                Return False
            Else
                ReDim Select_djbh(0)
                Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString()
                ReDim Select_rq(0)
                Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
            End If
        Else
            Dim I As Integer = -1
            For j As Integer = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(j).Cells("日期").Value) = False Then
                    Continue For
                Else
                    I = I + 1
                    ReDim Preserve Select_djbh(I)
                    Select_djbh(I) = DGV.SelectedRows(j).Cells("单据编号").Value.ToString()

                    ReDim Preserve Select_rq(I)
                    Select_rq(I) = DGV.SelectedRows(j).Cells("日期").Value
                End If
            Next
            ' Every selected row lacked a valid date, so nothing was collected.
            If I = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If

        Return True
    End Function
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print form receives the grid and the layout key for the current mode, so it prints
        ' what is on screen.
        Dim FrmPrint = New frmprndgv(DGV, Get_Tab_Dgv_Name(), "盘点单", "")
        If IsNothing(FrmPrint) OrElse FrmPrint.IsDisposed Then : Else
            FrmPrint.ShowDialog()
            FrmPrint.Dispose()
        End If
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Entry point for all searches. Find_Type "sql" builds conditions from the form controls; any
    ''' other value uses Outform_in_Sqlstr. Each display-mode option that is checked runs its own
    ''' query.
    ''' </summary>
    Public Sub Find_sp(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        If Check_Start_Find_Condition() = False Then Exit Sub
        If Optdispmode_dj.Checked Then Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_mx.Checked Then Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_tj.Checked Then Find_sp_tj(Find_Type, Outform_in_Sqlstr)
    End Sub

    Private Function Check_Start_Find_Condition() As Boolean
        ' Both status boxes unchecked would match no documents, so the search is refused before
        ' any SQL is built.
        If Not chkzt_YXDJ.Checked And Not chkzt_ZFDJ.Checked Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Check_Qx()
        ' Passes the listed money columns to Set_DGV_YgQx after every bind, because each query
        ' rebuilds the grid columns.
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, {"成本单价", "盘点前金额", "盘点金额", "盈亏金额", "成本金额", "合计成本金额", "合计金额", "合计盘点金额", "合计盘点前金额", "合计盈亏金额"}, New String() {})
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "盘点单")
    End Sub

    ''' <summary>
    ''' Hides the find panel and every button except view, print, multi-print, close and change,
    ''' leaving a read-only list.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each Ctrl As Object In Pan_btn.Controls
            If TypeOf Ctrl Is Button Then
                With CType(Ctrl, Button)
                    Select Case .Name
                        Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                            .Visible = True
                        Case Else
                            .Visible = False

                    End Select
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only Find_sp_hz sets this. The change-memo and change-status actions reuse it to repeat an
    ''' outside query.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' Document mode queries 业务单据 directly, one row per document. With Find_Type other than "sql"
    ''' the caller's text is appended right after the FROM clause, so it must supply its own where
    ''' clause. That differs from the detail and totals modes, which wrap it in parentheses after an
    ''' and or where.
    ''' </summary>
    Sub Find_sp_hz(Find_Type As String, Optional Outform_in_Sqlstr As String = "")   '   方式查询商品(Uc_find_sp)
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim SumCol_Text As String = "单据编号"
        Dim Dr1 As OleDb.OleDbDataReader = Nothing
        Dim SumCols() As String = {"合计盘点数量", "合计重量", "合计盘点金额", "合计盘点前数量", "合计盘点前金额", "合计盈亏数量", "合计盈亏金额"}

        Dim Where_Str As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 日期,已审核,作废,单据状态,仓库"
            SqlStr += " ,合计数量 as 合计盘点数量,合计金额 as 合计盘点金额,合计重量,合计盘点前数量,合计盘点前金额,合计盈亏数量,合计盈亏金额,单据备注,经手人,制单人"
            SqlStr += " from 业务单据   "
            If Find_Type.ToLower() = "sql" Then
                ' The date range is inclusive at both ends. Both bounds come from the pickers
                ' formatted with OC_format_DateTime, wrapped in the ### delimiters.
                SqlStr += " where [日期] between ###" + DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "###"
                If cmbjsr.GetGh() <> "" Then SqlStr += " and 经手人 ='" + cmbjsr.GetGh().Replace("'", "''") + "'"
                If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and [仓库]='" + cmbck.Text.Replace("'", "''") + "'"
                If Txtdjbh.Text <> "" Then SqlStr += " and [单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
                ' IIf returns a boxed Boolean that concatenates as its string form. With the 正式
                ' option checked the fragment becomes " and 已审核=True".
                SqlStr &= " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr += " and 业务类型='盘点单'"
                ' The first true case wins. Both boxes checked adds no 作废 condition; only 有效 adds
                ' " and [作废]= False"; only 作废 adds " and [作废]= True".
                Select Case True
                    Case chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True
                    Case chkzt_YXDJ.Checked = True
                        SqlStr += " and [作废]= " & False
                    Case chkzt_ZFDJ.Checked = True
                        SqlStr += " and [作废]= " & True
                End Select
                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        ' 所有未完成 is a pseudo-status meaning any status other than 已完成; other text
                        ' is matched exactly.
                        Case "所有未完成"
                            SqlStr += " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr += " and [单据状态]= '" + CmbDjState.Text.Replace("'", "''") + "'"
                    End Select
                End If
                If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" + cmbdjbz.Text.Replace("'", "''") + "%'"
                If Find_SP_Window_FLag = True Then
                    Where_Str = UC_find_windows_sp1.Get_SQLstr()
                End If
                ' The product conditions apply to 产品信息. They narrow the documents through two
                ' nested IN subqueries: matching product codes, then detail rows of type 盘点单 with
                ' those codes, then their document numbers.
                If Where_Str <> "" Then
                    Dim Temp_Str, Temp_Str1 As String
                    Temp_Str = "select [产品编号] from [产品信息] where " + Where_Str
                    Temp_Str1 = "select [单据编号] from 业务单据明细 where [产品编号] in (" + Temp_Str + ") and 业务类型='盘点单'"

                    SqlStr += " and [单据编号] in (" + Temp_Str1 + ")"

                End If
            Else
                SqlStr += Outform_in_Sqlstr
            End If
            SqlStr += " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' RunSql returns an open reader in Dr1. The Finally block closes it on both success
            ' and error.
            CNmain.RunSql(SqlStr.ToString, Dr1)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = Dr1
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' In this mode the helper itself fills Dt from the reader; the other two modes load Dt
            ' themselves and do not set T_SQLreader.
            CLass_Dgv.OC_SQLreader_fill_DT()
            ' The 作废 column and "true" are passed for the sum row; the totals mode passes empty
            ' arguments because its result has no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【盘点单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr1) Then Dr1.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Detail mode builds an inner query on 业务单据明细 joined to 产品信息, filtered by approval flag,
    ''' product conditions, number and type. An outer query joins it to 业务单据 for the date, handler,
    ''' memo, warehouse and status filters.
    ''' </summary>
    Private Sub Find_sp_mx(Find_Type As String, Optional Outform_in_Sqlstr As String = "")   '   方式查询商品(Uc_find_sp)
        Dim SumCol_Text As String = "产品名称"
        Dim Dr1 As OleDb.OleDbDataReader = Nothing
        Dim SumCols() As String = {"盘点数量", "盘点数量2", "盘点前数量", "盘点前数量2", "盈亏数量", "盈亏数量2", "盘点金额", "盘点前金额", "盈亏金额", "重量小计"}

        Dim Where_Str As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Only "sql" and "outform_in_sqlstr" are recognised; any other Find_Type runs with no
            ' product condition.
            Dim Temp_Str As String = Find_Type.ToLower()
            Select Case Temp_Str
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        Where_Str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                ' Here the outside fragment is a bare condition placed inside " and ( ... )", not
                ' a where clause.
                Case "outform_in_sqlstr"
                    Where_Str = Outform_in_Sqlstr
            End Select

            Dim Sqlstr1 As String = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Sqlstr1 &= " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            If Where_Str <> "" Then
                Sqlstr1 += " and (" + Where_Str + ")"
            End If
            If Txtdjbh.Text <> "" Then Sqlstr1 += " and [单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
            Sqlstr1 += " and  业务类型='盘点单'"

            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库 "
            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位],成本单价"
            ' The *2 columns are first selected as copies of the base quantities so that the
            ' columns exist in the table; the loop after loading replaces each value.
            SqlStr += ",数量 as 盘点数量,单位2,单位2_换算,数量 as 盘点数量2,成本金额 as 盘点金额,盘点前数量,盘点前数量 as 盘点前数量2,盘点前金额,盈亏数量, 盈亏数量 as 盈亏数量2,盈亏金额 "
            SqlStr += ",单品重量,重量小计,批次 "
            SqlStr += ",备注"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr += " from (" + Sqlstr1 + ") as djmx  "
            SqlStr += " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            SqlStr += " where dj.[日期] between ###" + DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "###"
            If cmbjsr.GetGh() <> "" Then SqlStr += " and dj.经手人 ='" + cmbjsr.GetGh().Replace("'", "''") + "'"
            If cmbdjbz.Text <> "" Then SqlStr += " and  dj.[单据备注] like '%" + cmbdjbz.Text.Replace("'", "''") + "%'"
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and dj.[仓库]='" + cmbck.Text.Replace("'", "''") + "'"

            Select Case True
                Case chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True
                Case chkzt_YXDJ.Checked = True
                    SqlStr += " and dj.[作废]= " & False
                Case chkzt_ZFDJ.Checked = True
                    SqlStr += " and dj.[作废]= " & True
            End Select

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr += " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and dj.[单据状态]= '" + CmbDjState.Text.Replace("'", "''") + "'"
                End Select
            End If

            ' Ordering by 单据编号 and then the detail id keeps each document's lines together in
            ' their stored order.
            SqlStr += " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, Dr1)
            Dt = New DataTable
            Dt.Load(Dr1)
            Dr1.Close()
            ' Each second-unit column is recomputed by Cmp_DwSL_To_Dw2SL from the product code,
            ' the base quantity, 单位2 and 单位2_换算 of the same row.
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I)("盘点数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盘点数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
                Dt.Rows(I)("盘点前数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盘点前数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
                Dt.Rows(I)("盈亏数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盈亏数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
            Next
            ' The grid is unbound before the helper rebinds it so that the old columns do not
            ' carry over.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【盘点单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr1) Then Dr1.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Totals mode sums the detail quantities, amounts and weights per product code over the
    ''' filtered documents. It then joins the sums to 产品信息 and applies the product conditions on
    ''' that outer level.
    ''' </summary>
    Private Sub Find_sp_tj(Find_Type As String, Optional Outform_in_Sqlstr As String = "")   '   方式查询商品(Uc_find_sp)
        Dim SumCol_Text As String = "产品名称"
        Dim Dr1 As OleDb.OleDbDataReader = Nothing
        Dim SumCols() As String = {"盘点数量", "盘点数量2", "盘点金额", "盘点前数量", "盘点前数量2", "盘点前金额", "盈亏数量", "盈亏数量2", "盈亏金额", "重量小计"}

        Dim Where_Str As String = ""

        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 盘点数量 ,SUM(djmx.成本金额) AS 盘点金额,SUM(djmx.重量小计) AS 重量小计,SUM(djmx.盘点前数量) AS 盘点前数量 ,SUM(djmx.盘点前金额) AS 盘点前金额,SUM(djmx.盈亏数量) AS 盈亏数量 ,SUM(djmx.盈亏金额) AS 盈亏金额"
            SqlStr += " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr += " where dj.[日期] between ###" + DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) + "###"
            If cmbjsr.GetGh() <> "" Then SqlStr += " and dj.经手人 ='" + cmbjsr.GetGh().Replace("'", "''") + "'"
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr += " and dj.[仓库]='" + cmbck.Text.Replace("'", "''") + "'"
            If Txtdjbh.Text <> "" Then SqlStr += " and djmx.[单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
            SqlStr &= " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr += " and dj.业务类型='盘点单'"
            Select Case True
                Case chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True
                Case chkzt_YXDJ.Checked = True
                    SqlStr += " and [作废]= " & False
                Case chkzt_ZFDJ.Checked = True
                    SqlStr += " and [作废]= " & True
            End Select
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr += " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and [单据状态]= '" + CmbDjState.Text.Replace("'", "''") + "'"
                End Select
            End If

            If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" + cmbdjbz.Text.Replace("'", "''") + "%'"

            ' Grouping only by product code means a product appears once across all matching
            ' documents and warehouses.
            SqlStr += " GROUP by [djmx].[产品编号]  "

            ' The *2 columns are selected from 单位2_换算 so that the table has them; the loop below
            ' overwrites every row's value with the converted quantity.
            Dim SqlStr1 As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.盘点数量,单位2,单位2_换算,单位2_换算 as 盘点数量2,mx.盘点金额,mX.重量小计,mx.盘点前数量,单位2_换算 as 盘点前数量2,mx.盘点前金额,mx.盈亏数量,单位2_换算 as  盈亏数量2,盈亏金额  from (" + SqlStr.ToString() + ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower()
                Case "sql"
                    If Find_SP_Window_FLag = True Then
                        Where_Str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Where_Str = Outform_in_Sqlstr
            End Select

            ' The product conditions go into an outer where because the grouped inner query has no
            ' 产品信息 columns.
            If Where_Str <> "" Then
                SqlStr1 += " where (" + Where_Str + ")"
            End If

            SqlStr1 += " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr1, Dr1)
            Dt = New DataTable
            Dt.Load(Dr1)
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I)("盘点数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盘点数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
                Dt.Rows(I)("盘点前数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盘点前数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
                Dt.Rows(I)("盈亏数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("盈亏数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Rows here are products, not documents, so no 作废 column is passed for the sum row and
            ' no void colouring is applied.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr1) Then Dr1.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is left to the helper, which holds the bound table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim Frm = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y
        Frm.ShowDialog()
        Frm.Dispose()
        ' The column menu can change the layout, so the permission-based column settings are
        ' applied again afterwards.
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens only the current row's document, even when several rows are selected. The 单据编号 cell is
    ''' read as text.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim bb As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            bb = DGV.CurrentRow.Cells("单据编号").Value.ToString
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(bb, "盘点单", False, "", False)
    End Sub


    ''' <summary>
    ''' Switching the radio pair raises this handler and the ydd one. Both re-set the type, but only
    ''' the handler of the option now checked runs a query, so one search is made per switch. The
    ''' Visible test skips queries while the form is still being set up.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True Then
            If optdjtype_zsd.Checked = True Then
                Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True Then
            If optdjtype_ydd.Checked = True Then
                Find_sp("sql")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching display mode re-runs the search at once, because each mode has a different column
    ''' set and layout key.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_dj.Checked = True Then
                Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_mx.Checked = True Then
                Find_sp("sql")
            End If
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_tj.Checked = True Then
                Find_sp("sql")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The confirmation comes before the selection check, so it appears even when no rows are
    ''' selected.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", vbYesNo) = vbNo Then Exit Sub
        Dim Djbh_List(-1) As String

        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Djbh_List, False, False, True, False) Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(Djbh_List, "盘点单", False, True, True)
            ' Renumbers the grid rows after the delete; the search that follows rebinds the grid
            ' anyway.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub
    ''' <summary>
    ''' Works on the first collected document only, Select_djbh(0), after its date passes
    ''' Check_JZ_Date. A frmyw_pdd opened with True performs the action and is disposed, and the
    ''' list is refreshed only on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim Frmpf As New frmyw_pdd(True)
        If IsNothing(Frmpf) OrElse Frmpf.IsDisposed Then
            Exit Sub
        End If
        If Frmpf.Dj_CXZF(Select_djbh(0)) Then Find_sp("sql")
        Frmpf.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same flow as the un-void button but calls Dj_ZF on the first collected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim Frmpf As New frmyw_pdd(True)
        If IsNothing(Frmpf) OrElse Frmpf.IsDisposed Then
            Exit Sub
        End If
        If Frmpf.Dj_ZF(Select_djbh(0)) Then Find_sp("sql")
        Frmpf.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a layout key from the form name, the grid name and a mode suffix, for example
    ''' &lt;form&gt;.&lt;grid&gt;.明细 in detail mode; it returns "" when no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Totals rows are products without a 单据编号 column, so every per-document action is refused in
    ''' that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function


    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim Frm As Frmprndj_mult = New Frmprndj_mult("盘点单")
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Approves the selected documents one by one, each through a new frmyw_pdd. The first failure
    ''' stops the loop, but the documents already approved stay approved and the list is refreshed
    ''' in either case.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim Djbh_List(-1) As String
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Djbh_List, False, False, True, False) = True Then
            For I = 0 To Djbh_List.GetUpperBound(0)
                Dim frmpf As New frmyw_pdd(True)
                If frmpf.DJ_SH(Djbh_List(I), True, True) = False Then
                    frmpf.Dispose()
                    Exit For
                Else
                    frmpf.Dispose()
                End If
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Same loop as approval, calling DJ_CxSH with False; the list is refreshed after the loop even
    ''' when it stopped early.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim Djbh_List(-1) As String
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Djbh_List, False, False, True, False) = True Then
            For I = 0 To Djbh_List.GetUpperBound(0)
                Dim frmpf As New frmyw_pdd(True)
                If frmpf.DJ_CxSH(Djbh_List(I), False) = False Then
                    frmpf.Dispose()
                    Exit For
                Else
                    frmpf.Dispose()
                End If
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' The menu opens at the mouse pointer; its items do the actual changes.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        ' Every selected date must pass Check_JZ_Date. One failing date cancels the change for the
        ' whole selection.
        For I As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(I)) Then Exit Sub
        Next
        ' Every collected document number is passed, not only the first, and the list is refreshed
        ' only when the change window reports success.
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Select_djbh, "盘点单") Then
            ' Repeats the outside query when the last document search came from one and the
            ' per-document mode is still shown; otherwise it reruns the form filters.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same checks and refresh as the memo change, but the window changes the document status.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        For I As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(I)) Then Exit Sub
        Next
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Select_djbh, "盘点单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-click handling is delegated with the screen position and the document type.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "盘点单")
        End If
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' Opens the stocktaking entry window through the main menu routine, not from this form.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存盘点()
    End Sub
End Class
