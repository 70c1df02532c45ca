' Runs a search form for 生产任务单 documents. The filter controls are turned into OleDb SQL text,
' which is run through CNmain.RunSql and loaded into a DataTable. CLass_Dgv then fills DGV from it
' with numbered rows and a sum row. Find_sp is the common entry point: it checks the status boxes,
' then calls a builder for each checked display mode, which is per document (Find_sp_hz), per
' detail line (Find_sp_mx) or per product (Find_sp_tj). Set_Window_Work_State and the
' Cur_Find_DJ_TYPE property decide which action buttons show, and "单选" turns the form into a
' picker that fills Select_djbh and closes with OK. Row actions first collect the chosen rows
' through Ret_djbh or Select_Dgv_Rows, act through a hidden frmyw_scrwd or another window, and
' then refresh by calling Find_sp again.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyVal
Imports lanrinia.MainWindow_Menu

Public Class frmyw_scrwd_find
    ''' <summary>
    ''' One instance serves every search. Each builder reassigns its T_Dt, T_Dgv and sum settings
    ''' before calling OC_Dt_To_Dgv, and column header clicks are passed on to it.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    Private DGVCOL_name(100) As String, DGVCOL_Type(100) As System.Type, DGVCOL_DispFlag(100) As Boolean, DGVCOL_Sort(100) As String
    ''' <summary>
    ''' Holds the query text of the last search. Find_sp_hz also rewrites it into a subquery of
    ''' document numbers for its follow-up lookups of linked documents.
    ''' </summary>
    Private SqlStr As String
    ''' <summary>
    ''' A new DataTable is made on every search, so the grid is always bound to the rows of the most
    ''' recent query.
    ''' </summary>
    Private Dt As New DataTable
    Private Item_Type As String = "产品类别"
    ''' <summary>
    ''' Filled by Ret_djbh with the 单据编号 of the chosen rows. Entry i belongs with Select_rq(i). It
    ''' is public so a caller that opened the form in "单选" state can read it after the dialog
    ''' returns OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Dates of the chosen documents, in the same order as Select_djbh. They are passed to
    ''' Check_JZ_Date before any change to a document is made.
    ''' </summary>
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd, whichever was chosen last. The property
    ''' below compares against optdjtype_zsd.Name to choose the button set.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State. The value "单选" makes the Cur_Find_DJ_TYPE setter hide every
    ''' edit button.
    ''' </summary>
    Private Work_State_str As String = ""
    ''' <summary>
    ''' When True, the product filter panel is shown, and a form search ("sql") adds
    ''' UC_find_windows_sp1.Get_SQLstr as an extra condition.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' The outside SQL text given to the last Find_sp_hz call, empty after a form search. The note
    ''' and status edit handlers use it to repeat the same search.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""

    ''' <summary>
    ''' Assigns the flag to itself through the property because the setter always calls
    ''' Find_SP_Windows_Disp, so the panel and button caption are redrawn each time the form becomes
    ''' active.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag, showing or hiding the product filter panel.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter stores the value and then redraws. Assigning the same value again still redraws,
    ''' which the Activated handler relies on.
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
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the search panel tall enough to show the whole product filter after it resizes, while it is shown.
        If UC_find_windows_sp1.Visible Then Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' The button caption names what the next click will do. Collapsed, Pan_find shrinks to
    ''' Pandj.Height; expanded, it reaches the bottom edge of UC_find_windows_sp1.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then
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
    ''' The 生产任务单_查看单据 permission is checked right after the controls are built. When it fails, the
    ''' form is closed at once and the constructor returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

        If Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_查看单据", True, "") = False Then
            Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The value is a radio button Name, not a flag. Matching optdjtype_zsd.Name gives the
    ''' approved-document button set (void, undo void, undo approval); any other value gives the
    ''' pending set (delete, approve). Each button is also gated by its own permission.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If optdjtype_zsd.Name = _Cur_Find_DJ_TYPE Then
                Me.btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                ' Both void buttons are enabled by the same 生产任务单_正式单_作废 permission.
                btndj_cxzf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_正式单_作废", False, "")
                btndj_zf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_正式单_作废", False, "")

                BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_存为待审核单", False, "")
            Else
                Me.btndelydd.Visible = True
                BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_存为正式单", False, "")

                btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("生产任务单_待审核单_删除", False, "")

                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                BtnCxsh.Visible = False

            End If
            ' Applied after the type branch so it overrides whatever that branch made visible. In
            ' picker mode only selecting is left.
            If Work_State_str = "单选" Then
                '' 选择窗体 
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
    ''' Work_State_str is stored before Cur_Find_DJ_TYPE is set below, because that setter reads it
    ''' to hide buttons. The function always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Full-row selection makes DGV.SelectedRows hold whole rows, which Ret_djbh reads
                ' first.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    ''' <summary>
    ''' Pressing Enter in any listed filter control moves focus to the next control in tab order,
    ''' wrapping at the end, instead of doing nothing.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPrq1.KeyDown, DTPrq2.KeyDown, Txtdjbh.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, cmbSc_State.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, chkjhrq.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown, Optdispmode_tj.KeyDown
        If e.KeyCode = Keys.Enter Then SelectNextControl(sender, True, True, True, True)
    End Sub
    ''' <summary>
    ''' Cur_Find_DJ_TYPE is set first so the buttons match approved documents before the form is
    ''' shown. Both date ranges start from the shared report start and end dates.
    ''' </summary>
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Uc_kh1.Fill_Val()
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date

        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date

        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        dtpjhrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date

        dtpjhrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
        Mdl_填充.Fill_Sczt(cmbSc_State, True, True)

        ' An empty status text means every builder skips the 单据状态 condition.
        cmbSc_State.Text = ""
        cmbjsr.Fill_Val(SysVal_Yginfo, False)
    End Sub
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        cmbjsr.SetGh(Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh))
    End Sub

    ''' <summary>
    ''' Handles both the button and a grid double-click. In picker mode it returns the selected
    ''' numbers with DialogResult OK; otherwise it opens the current document through btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick  '' 选择单据返回单据号
        If Not Check_Btn_Allow() Then Exit Sub
        If BtnSelect_djbh.Visible Then
            If Ret_djbh() Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If


    End Sub
    ''' <summary>
    ''' Enter only selects in picker mode. In other states the key is left to the grid.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' If DGV.SelectedRows is empty, the current row alone is used. Otherwise every selected row
    ''' whose 日期 cell is a date is taken, so rows without a date are skipped. Example: three
    ''' selected rows where only rows 0 and 2 have dates gives index -1, 0, 1, so both arrays end
    ''' with two entries.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        If DGV.SelectedRows.Count = 0 Then '' 选中的是当前行
            ' Clears Select_djbh first, so a refused row leaves an empty number rather than the
            ' one from the previous call.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            '检查日期是否合法
            If Not IsDate(DGV.Rows.Item(DGV.CurrentRow.Index).Cells("日期").Value) Then
                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows.Item(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows.Item(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            Dim index As Integer = -1
            Dim i As Integer
            For i = 0 To DGV.SelectedRows.Count - 1
                '检查日期是否合法
                If Not IsDate(DGV.SelectedRows.Item(i).Cells("日期").Value) Then
                    Continue For
                End If
                index = index + 1
                ' Each ReDim Preserve sets the upper bound to index, so the arrays end with
                ' exactly index+1 entries even if an earlier call left them longer.
                ReDim Preserve Select_djbh(index)
                Select_djbh(index) = DGV.SelectedRows.Item(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(index)
                Select_rq(index) = DGV.SelectedRows.Item(i).Cells("日期").Value

            Next
            ' Index still -1 means no selected row had a date.
            If index = -1 Then

                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim mydgvprn As frmprndgv
        ' The grid is printed under the layout key from Get_Tab_Dgv_Name, so each display mode
        ' prints with its own key.
        mydgvprn = New frmprndgv(DGV, Get_Tab_Dgv_Name, "生产任务单", "")
        If mydgvprn Is Nothing OrElse mydgvprn.IsDisposed Then
        Else
            mydgvprn.ShowDialog()
            mydgvprn.Dispose()
        End If

    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        ' A search built only from the form's filters.
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" builds every condition from the form. "outform_in_sqlstr" takes the
    ''' condition from Outform_in_Sqlstr instead; the builders compare it after ToLower, so letter
    ''' case does not matter. Each checked display mode runs its builder.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ''Find_Type   SQL： 按窗体得出来的sql 
        ''Outform_in_Sqlstr ： typestr 中的 sql 由 此值传入
        If Not Check_Start_Find_Condition() Then
            Exit Sub
        End If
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
    Private Function Check_Start_Find_Condition() As Boolean
        ' With neither status box checked no 作废 value could match, so the search is stopped before
        ' any SQL is built.
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    ''把文本中的单引号转义后再放入 SQL 语句
    Private Function Sql_Str_Safe(ByVal s As String) As String
        ' For example a'b becomes a''b, which reads back as a'b inside a quoted SQL literal.
        Return Replace(s, "'", "''")
    End Function
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ''Find_Type   SQL： 按窗体得出来的sql 
        ''Outform_in_Sqlstr ： typestr 中的 sql 由 此值传入
        Const Cur_SumCol_Text As String = "产品名称"
        Dim Cur_SumCol_hjcols() As String = {"数量", "数量2", "已生产入库数", "已生产入库数2"} '这里放置汇总列 的列名称，
        Dim SqlStr_spinfo As String = ""
        ' Declared outside Try so the Finally block can close the reader whatever step fails.
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Cursor = System.Windows.Forms.Cursors.WaitCursor 'WaitCursor
        Try
            Dim Sqlstr_mx As String
            Dim Sqlstr_zb As String
            Sqlstr_zb = "select [zb].*,[kh].[客户],[kh].[客户编号] from 业务单据 zb left join [客户信息] kh on zb.单位编号=kh.客户编号"
            Sqlstr_mx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' The IIf result is concatenated as True or False. A checked optdjtype_zsd searches
            ' approved documents; otherwise it searches pending ones.
            Sqlstr_mx += " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            If Not Txtdjbh.Text = "" Then Sqlstr_mx += " and [单据编号] like '%" & Sql_Str_Safe(Txtdjbh.Text) & "%'"
            Sqlstr_mx += " and  业务类型='生产任务单'"


            ' With "sql", the product condition is used only while the filter panel is shown. With
            ' "outform_in_sqlstr", the caller's text is used. Any other Find_Type adds no product
            ' condition.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        SqlStr_spinfo = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    SqlStr_spinfo = Outform_in_Sqlstr
            End Select
            If Not SqlStr_spinfo = "" Then
                Sqlstr_mx += " and (" & SqlStr_spinfo & ")"
            End If
            ' Without the 查看客户 permission, the 客户 column is filled with the customer code instead
            ' of the name.
            If Not Mdl_相关函数_员工.OC_Check_Ygqx("查看客户", False, "") Then
                SqlStr = "select djmx.单据编号,dj.客户编号 as 客户, dj.日期 ,dj.交货日期, dj.已审核,dj.作废,djmx.当前工序"
            Else
                SqlStr = "select djmx.单据编号,dj.客户, dj.日期 ,dj.交货日期, dj.已审核,dj.作废,djmx.当前工序"
            End If

            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 已入库数量 is renamed to 已生产入库数 because the added columns, the conversion loop and the
            ' sum column list all refer to that name.
            SqlStr += ",数量,已入库数量 as 已生产入库数,单位2,单位2_换算  "
            SqlStr += ",备注"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr += " from (" & Sqlstr_mx & ") as djmx  "
            SqlStr += " left join (" & Sqlstr_zb & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' The document date is formatted with OC_format_DateTime, while the delivery date
            ' range below uses OC_format_Date.
            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If Not cmbjsr.GetGh = "" Then
                SqlStr += " and dj.经手人 ='" & Sql_Str_Safe(cmbjsr.GetGh) & "'"
            End If
            If chkjhrq.Checked Then
                SqlStr += " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_Date) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_Date) & "###"
            End If
            ' When both boxes are checked, no 作废 condition is added. Check_Start_Find_Condition
            ' has already ruled out neither being checked.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then

            Else
                If chkzt_YXDJ.Checked Then SqlStr += " and dj.[作废]= " & False
                If chkzt_ZFDJ.Checked Then SqlStr += " and dj.[作废]= " & True
            End If
            If cmbSc_State.Text <> "" Then
                Select Case cmbSc_State.Text
                    ' "所有未完成" is not a stored status. It selects every document whose 单据状态 is not
                    ' 已完成.
                    Case "所有未完成"
                        SqlStr += " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and dj.[单据状态]= '" & Sql_Str_Safe(cmbSc_State.Text) & "'"
                End Select


            End If
            If Not txtxsdddh.Text = "" Then
                SqlStr += " and dj.订单单据编号='" & Sql_Str_Safe(txtxsdddh.Text) & "'"
            End If
            ' Here the customer is matched on its name from Uc_kh1.Getmc against the joined dj.客户.
            ' The other two builders match the code from GetBh against 单位编号.
            If Not Uc_kh1.Getmc = "" Then
                SqlStr += " and dj.[客户]='" & Sql_Str_Safe(Uc_kh1.Getmc) & "'"
            End If

            ' Sorting by document number and then by detail id keeps each document's lines
            ' together.
            SqlStr += " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, Dr)

            ' Columns are added after loading, and each is placed right after the column it
            ' derives from. The adds must run in this order because each SetOrdinal refers to a
            ' column added just before it.
            Dt = New DataTable
            Dt.Load(Dr)
            Dr.Close()
            Dt.Columns.Add("未完成数", GetType(Decimal)).SetOrdinal(Dt.Columns("已生产入库数").Ordinal + 1)
            Dt.Columns.Add("数量2", GetType(Decimal)).SetOrdinal(Dt.Columns("单位2_换算").Ordinal + 1)
            Dt.Columns.Add("已生产入库数2", GetType(Decimal)).SetOrdinal(Dt.Columns("数量2").Ordinal + 1)
            Dt.Columns.Add("未完成数2", GetType(Decimal)).SetOrdinal(Dt.Columns("已生产入库数2").Ordinal + 1)
            Dim i As Integer
            For i = 0 To Dt.Rows.Count - 1
                ' The remaining quantity is quantity minus produced-in quantity. Example: 数量 10
                ' and 已生产入库数 4 give 未完成数 6.
                Dt.Rows(i).Item("未完成数") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("数量")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("已生产入库数"))
                ' Cmp_DwSL_To_Dw2SL works out the second-unit quantity from the product code, the
                ' quantity, the 单位2 name and the 单位2_换算 text. The remaining second-unit quantity
                ' is then worked out the same way as the first.
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("已生产入库数2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("已生产入库数"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("未完成数2") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("数量2")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("已生产入库数2"))
            Next

            ' The grid is unbound before CLass_Dgv is given the new table.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Cur_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Cur_SumCol_hjcols
            CLass_Dgv.T_Add_NO = True : CLass_Dgv.T_RowHeadersVisible = True

            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The sum row passes 作废 and "true", as Find_sp_hz does; Find_sp_tj passes empty
            ' strings.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '添加  合计行，按各单据，第一列合并成 合计
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Runs after OC_Dt_To_Dgv so column hiding applies to the grid columns just created.
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【生产任务单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on success and on error alike: it closes the reader, restores the cursor and
            ' closes the waiting prompt.
            If Not IsNothing(Dr) Then Dr.Close()
            Cursor = System.Windows.Forms.Cursors.Default
            Prompt_Proc_Close()  ''退出提示打开的窗体
        End Try


    End Sub
    ''' <summary>
    ''' Builds one row per product. An inner query sums quantity and produced-in quantity from
    ''' 业务单据明细 under the header filters; an outer query joins 产品信息 for product names and units and
    ''' applies the product condition. The rows have no 单据编号, which is why Check_Btn_Allow refuses
    ''' row actions in this mode.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ''Find_Type   SQL： 按窗体得出来的sql 
        ''Outform_in_Sqlstr ： typestr 中的 sql 由 此值传入
        Const Cur_SumCol_Text As String = "产品名称"
        Dim Cur_SumCol_hjcols() As String = {"数量", "数量2", "已生产入库数", "已生产入库数2"} '这里放置汇总列 的列名称，
        Dim SqlStr_spinfo As String = ""
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Cursor = System.Windows.Forms.Cursors.WaitCursor 'WaitCursor
        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量,sum(djmx.已入库数量) as 已生产入库数"
            SqlStr += " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If Not cmbjsr.GetGh = "" Then
                SqlStr += " and dj.经手人 ='" & Sql_Str_Safe(cmbjsr.GetGh) & "'"
            End If

            If chkjhrq.Checked Then SqlStr += " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_Date) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_Date) & "###"

            If Not Txtdjbh.Text = "" Then
                SqlStr += " and djmx.[单据编号] like '%" & Sql_Str_Safe(Txtdjbh.Text) & "%'"
            End If
            If Not txtxsdddh.Text = "" Then
                SqlStr += " and dj.订单单据编号='" & Sql_Str_Safe(txtxsdddh.Text) & "'"
            End If
            SqlStr += " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            If Not Txtdjbh.Text = "" Then SqlStr += " and dj.[单据编号] like '%" & Sql_Str_Safe(Txtdjbh.Text) & "%'"
            SqlStr += " and dj.业务类型='生产任务单'"

            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
            Else
                If chkzt_YXDJ.Checked Then SqlStr += " and [作废]= " & False
                If chkzt_ZFDJ.Checked Then SqlStr += " and [作废]= " & True
            End If
            If cmbSc_State.Text <> "" Then
                Select Case cmbSc_State.Text
                    Case "所有未完成"
                        SqlStr += " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and [单据状态]= '" & Sql_Str_Safe(cmbSc_State.Text) & "'"
                End Select

            End If
            If Not Uc_kh1.GetBh = "" Then
                SqlStr += " and [单位编号]='" & Sql_Str_Safe(Uc_kh1.GetBh) & "'"
            End If

            ' Grouping only by product code merges lines from different documents. Example:
            ' product P with 5 in one document and 3 in another gives one row with 数量 8.
            SqlStr += " GROUP by [djmx].[产品编号]  "
            Dim Sqlstr_all As String
            Sqlstr_all = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,mx.已生产入库数,单位2,单位2_换算   from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        SqlStr_spinfo = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    SqlStr_spinfo = Outform_in_Sqlstr
            End Select
            ' The product condition goes in a WHERE on the outer query, where the 产品信息 columns are
            ' joined, so it drops whole product rows after grouping.
            If Not SqlStr_spinfo = "" Then
                Sqlstr_all += " where (" & SqlStr_spinfo & ")"
            End If

            Sqlstr_all += " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Sqlstr_all, Dr)
            Dt = New DataTable
            Dt.Load(Dr)
            Dt.Columns.Add("未完成数", GetType(Decimal)).SetOrdinal(Dt.Columns("已生产入库数").Ordinal + 1)
            Dt.Columns.Add("数量2", GetType(Decimal)).SetOrdinal(Dt.Columns("单位2_换算").Ordinal + 1)
            Dt.Columns.Add("已生产入库数2", GetType(Decimal)).SetOrdinal(Dt.Columns("数量2").Ordinal + 1)
            Dt.Columns.Add("未完成数2", GetType(Decimal)).SetOrdinal(Dt.Columns("已生产入库数2").Ordinal + 1)

            Dim i As Integer
            ' Same derived columns as in Find_sp_mx, worked out from the summed values of each
            ' row.
            For i = 0 To Dt.Rows.Count - 1
                '由于 SUM 没有考虑 小数精度，如果 单据的不是小数精度为1为1时需要 显示 实加的总数 用下面代码
                Dt.Rows(i).Item("未完成数") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("数量")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("已生产入库数"))

                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("已生产入库数2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("已生产入库数"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("未完成数2") = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("数量2")) - OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i).Item("已生产入库数2"))
            Next

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Cur_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Cur_SumCol_hjcols
            CLass_Dgv.T_Add_NO = True : CLass_Dgv.T_RowHeadersVisible = True

            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' No sum row arguments are given here, unlike the document and detail modes.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "") '添加  合计行，按各单据，第一列合并成 合计
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Cursor = System.Windows.Forms.Cursors.Default
            Prompt_Proc_Close()  ''退出提示打开的窗体
        End Try


    End Sub
    ''' <summary>
    ''' Called after every grid rebuild and after the column settings window closes, so the
    ''' permission-based and unit-based column hiding is applied again.
    ''' </summary>
    Private Sub Check_Qx()
        '检查有没有权限查看 成本单价
        Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {"成本单价", "报溢金额", "合计金额"}, New String() {})

        Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产任务单")

    End Sub
    Private Sub BtnSelect_xsdd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_xsdd_djbh.Click
        ' Fills the sales order number from the 销售订单 picker. The next search then matches 订单单据编号
        ' exactly.
        txtxsdddh.Text = Mdl_公共子程序.Select_Djbh("销售订单")
    End Sub
    ''' <summary>
    ''' Hides the filter panel. Of the buttons in Pan_btn, only look, print, multi-print, close and
    ''' change stay visible; every other button is hidden.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Me.Pan_find.Visible = False


        For Each item In Pan_btn.Controls
            If TypeOf item Is Button Then
                With CType(item, Button)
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
    ''这里用表格直接显示单据信息 
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ''Find_Type   SQL： 按窗体得出来的sql 
        '' Outform_in_Sqlstr ： typestr 中的 sql 由 此值传入
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        ' Each call overwrites _Outform_in_Sqlstr, with an empty string for a form search, so the
        ' edit handlers later know whether to repeat an outside search. The sum row labels the
        ' 单据编号 column and totals 合计数量.
        Const Cur_SumCol_Text As String = "单据编号"
        Dim Cur_SumCol_hjcols() As String = {"合计数量"} '这里放置汇总列 的列名称，
        Dim SqlStr_spinfo As String = ""
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Cursor = System.Windows.Forms.Cursors.WaitCursor 'WaitCursor
        Try
            Dim str_zcgys As String
            If Not Mdl_相关函数_员工.OC_Check_Ygqx("查看客户", False, "") Then
                str_zcgys = "客户信息.客户编号 as 客户"
            Else
                str_zcgys = "客户信息.客户"
            End If
            SqlStr = "select  单据编号, " & str_zcgys & ", 日期,交货日期,  合计数量,单据备注,经手人,制单人,订单单据编号 as 销售订单号,单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr += " from 业务单据  left join [客户信息]    on 业务单据.单位编号=客户信息.客户编号 "


            ' In "sql" mode every form filter is added here. Any other mode appends
            ' Outform_in_Sqlstr directly after the join, so that text must bring its own WHERE
            ' clause, and no 业务类型 condition is added for it.
            If Find_Type.ToLower = "sql" Then
                SqlStr += " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If Not cmbjsr.GetGh = "" Then
                    SqlStr += " and 经手人 ='" & Sql_Str_Safe(cmbjsr.GetGh) & "'"
                End If
                If chkjhrq.Checked Then SqlStr += " and  [交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_Date) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_Date) & "###"
                If Not Txtdjbh.Text = "" Then SqlStr += " and [单据编号] like '%" & Sql_Str_Safe(Txtdjbh.Text) & "%'"
                SqlStr += " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr += " and 业务类型='生产任务单'"

                If cmbSc_State.Text <> "" Then
                    Select Case cmbSc_State.Text
                        Case "所有未完成"
                            SqlStr += " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr += " and [单据状态]= '" & Sql_Str_Safe(cmbSc_State.Text) & "'"
                    End Select

                End If
                If Not Uc_kh1.GetBh = "" Then
                    SqlStr += " and [单位编号]='" & Sql_Str_Safe(Uc_kh1.GetBh) & "'"
                End If

                If Not txtxsdddh.Text = "" Then
                    SqlStr += " and 订单单据编号='" & Sql_Str_Safe(txtxsdddh.Text) & "'"
                End If

                If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                Else
                    If chkzt_YXDJ.Checked Then SqlStr += " and [作废]= " & False
                    If chkzt_ZFDJ.Checked Then SqlStr += " and [作废]= " & True
                End If

                '窗体条件筛选语句

                If Find_SP_Window_FLag Then
                    SqlStr_spinfo = UC_find_windows_sp1.Get_SQLstr
                End If
                ' The product condition becomes nested IN subqueries: product codes that match,
                ' then task documents that have a line with one of those products. Example: a
                ' condition matching products A and B keeps every task that has at least one line
                ' for A or B.
                If Not SqlStr_spinfo = "" Then
                    Dim sql_1 As String
                    sql_1 = "select [产品编号] from [产品信息] where " & SqlStr_spinfo
                    Dim sql_2 As String

                    sql_2 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sql_1 & ") and 业务类型='生产任务单'"
                    SqlStr += " and [单据编号] in (" & sql_2 & ")"
                End If
            Else
                SqlStr += Outform_in_Sqlstr
            End If

            SqlStr += " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Dt = New DataTable
            CNmain.RunSql(SqlStr.ToString, Dr)
            Dt.Load(Dr)
            ' Two text columns that are filled below with the numbers of linked documents, joined
            ' by commas.
            Dt.Columns.Add("领料单", GetType(String))
            Dt.Columns.Add("生产入库单", GetType(String))
            ' Keeps everything from the first "from" onward and selects only 单据编号, then drops the
            ' ORDER BY so the text can sit inside IN (...). IndexOf is case-sensitive and takes
            ' the first match, so the select list above must not contain "from".
            SqlStr = "Select 单据编号 as 生产任务单_单据编号 " + SqlStr.Substring(SqlStr.IndexOf("from"), SqlStr.Length - SqlStr.IndexOf("from"))
            SqlStr = SqlStr.Replace("order by [单据编号]", "")
            '生产入库单.生产任务单_单号
            Dim str As String = "select  生产任务单_单据编号,单据编号  from 业务单据 where 业务类型='生产入库单' and 已审核=true and 作废 = false and [退货]= False "
            str += " and 生产任务单_单据编号  in (" & SqlStr & ")"
            str += " order by 单据编号"
            Dim str_rk As String
            Dim str_cgd As String
            ' The first reader is closed before Dr is reused for the next query.
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(str.ToString, Dr)
            Dim cur_rwddjbh As String
            ' For each linked document, every grid row with the same task number gets that number
            ' plus a comma. Because the query is ordered by 单据编号, the numbers are listed in
            ' ascending order.
            While Dr.Read
                str_rk = OC_DbFiledVal_Ret_StrVal(Dr.Item("单据编号"))
                cur_rwddjbh = OC_DbFiledVal_Ret_StrVal(Dr.Item("生产任务单_单据编号"))
                For i = 0 To Dt.Rows.Count - 1
                    If Dt.Rows.Item(i).Item("单据编号").ToString = cur_rwddjbh Then
                        Dt.Rows(i).Item("生产入库单") &= str_rk & ","
                    End If
                Next
            End While
            ' The same linking is done for 领料出库单, whose numbers go into the 领料单 column.
            str = "select  生产任务单_单据编号,单据编号  from 业务单据 where 业务类型='领料出库单' and 已审核=true and 作废 = false and [退货]= False "
            str += " and 生产任务单_单据编号  in (" & SqlStr & ")"
            str += " order by 单据编号"
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(str.ToString, Dr)
            While Dr.Read
                str_cgd = OC_DbFiledVal_Ret_StrVal(Dr.Item("单据编号"))
                cur_rwddjbh = OC_DbFiledVal_Ret_StrVal(Dr.Item("生产任务单_单据编号"))
                For i = 0 To Dt.Rows.Count - 1
                    If Dt.Rows.Item(i).Item("单据编号").ToString = cur_rwddjbh Then
                        Dt.Rows(i).Item("领料单") &= str_cgd & ","
                    End If
                Next
            End While

            ' Trailing commas are removed. Example: "R1,R2," becomes "R1,R2". A row with no links
            ' stays empty, because DBNull.ToString gives "".
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("生产入库单") = Dt.Rows(i).Item("生产入库单").ToString.Trim(",")
                Dt.Rows(i).Item("领料单") = Dt.Rows(i).Item("领料单").ToString.Trim(",")
            Next

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Cur_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Cur_SumCol_hjcols
            CLass_Dgv.T_Add_NO = True : CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_Add_No()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '添加  合计行，按各单据，第一列合并成 合计
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【生产任务单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Cursor = System.Windows.Forms.Cursors.Default
            Prompt_Proc_Close()  ''退出提示打开的窗体
        End Try


    End Sub


    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Column header clicks are handled by CLass_Dgv, which holds the current table and grid.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frm As frmDgvMenu
        ' The settings window is keyed by the current display mode's name and opens at the mouse
        ' position.
        frm = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        frm.Left = System.Windows.Forms.Control.MousePosition.X
        frm.Top = System.Windows.Forms.Control.MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()
        Check_Qx()
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim djbh As String = ""
        ' Opens the current row's document for viewing.
        If IsNothing(DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub
        djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' Any number containing 合计, such as the sum row's label, is refused.
        If djbh.IndexOf("合计") >= 0 Then MsgBox("请先在表格中选择一行！") : Exit Sub

        Ywdj_Look_DJ(djbh, "生产任务单", False, "", False)
    End Sub

    ''' <summary>
    ''' Switching type raises CheckedChanged on both buttons. Each handler searches only for the
    ''' button that became checked, so one switch runs one search. Me.Visible stops searches while
    ''' the form is still loading.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked Then
            Find_sp("sql")
        End If

    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked Then
            Find_sp("sql")
        End If
    End Sub


    ''' <summary>
    ''' Switching display mode runs a new search once, from the mode that became checked.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then
            Find_sp("sql")
        End If

    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then
            Find_sp("sql")
        End If

    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then
            Find_sp("sql")
        End If

    End Sub
    ''' <summary>
    ''' Asks for confirmation, collects the 单据编号 of the selected rows, deletes them, renumbers the
    ''' grid and then searches again.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub
        ''删除已选中的单据
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        Else

            Dim djbhArr() As String = {}
            If Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbhArr, False, False, True, False) Then
                '进行删除
                Ywdj_Del(djbhArr, "生产任务单", False, True, True)
                CLass_Dgv.OC_Dgv_XH_rewrite()
                MsgBox("删除操作完成！", MsgBoxStyle.Information)
                Find_sp("sql")
            Else
                MsgBox("您还没有选中单据，请点击表格进行选择", MsgBoxStyle.OkOnly)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Acts only on the first selected document and its date. If the date fails Check_JZ_Date,
    ''' nothing is done. The grid is refreshed only when Dj_CXZF reports success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        '检查有没有结账
        If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim mydj As frmyw_scrwd
        mydj = New frmyw_scrwd(True)
        If mydj Is Nothing OrElse mydj.IsDisposed Then
        Else
            If mydj.Dj_CXZF(Select_djbh(0)) Then '撤销作废单据  返回True 表示成功 就刷新单据
                Find_sp("sql")
            End If

            mydj.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as undoing a void, but calls Dj_ZF to void the first selected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        '检查有没有结账
        If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim mydj As frmyw_scrwd
        mydj = New frmyw_scrwd(True)
        If mydj Is Nothing OrElse mydj.IsDisposed Then
        Else
            If mydj.Dj_ZF(Select_djbh(0)) Then '作废单据  返回True 表示成功 就刷新单据
                Find_sp("sql")
            End If

            mydj.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Returns Me.Name &amp; "." &amp; DGV.Name plus a suffix for the display mode, giving each
    ''' mode its own key for CLass_Dgv, printing and the settings window. It returns an empty string
    ''' when no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function
    '''检查是否 是 按单据显示方式 否则不能进行 相关操作 
    Private Function Check_Btn_Allow() As Boolean
        ' Only the grouped product mode is refused. The detail mode passes, because its rows also
        ' carry 单据编号.
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        ' Opens the multi-document print window for 生产任务单 as a dialog.
        Dim frm As New Frmprndj_mult("生产任务单")
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Each selected document is approved by its own hidden frmyw_scrwd. The first failure ends the
    ''' loop, but documents already approved stay approved, and the grid is always refreshed
    ''' afterwards.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim djbhArr() As String = {}
        If Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbhArr, False, False, True, False) Then
            For i = 0 To djbhArr.GetUpperBound(0)
                Dim mydj As frmyw_scrwd
                mydj = New frmyw_scrwd(True)
                If Not mydj.DJ_SH(djbhArr(i), True, True) Then
                    mydj.Dispose()
                    Exit For
                End If
                mydj.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据", MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' Undoes approval for each selected document. It stops at the first failure in the same way as
    ''' approval and always refreshes afterwards.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim djbhArr() As String = {}
        If Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", djbhArr, False, False, True, False) Then
            For i = 0 To djbhArr.GetUpperBound(0)
                Dim mydj As frmyw_scrwd
                mydj = New frmyw_scrwd(True)
                If Not mydj.DJ_CxSH(djbhArr(i), False) Then
                    mydj.Dispose()
                    Exit For
                End If
                mydj.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据", MsgBoxStyle.OkOnly)
        End If

    End Sub


    Private Sub 隐藏包含指定工序的行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 隐藏包含指定工序的行ToolStripMenuItem.Click
        Hide_Row(True)
    End Sub

    Private Sub 隐藏不包含指定工序的行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 隐藏不包含指定工序的行ToolStripMenuItem.Click
        Hide_Row(False)
    End Sub
    ''' <summary>
    ''' Asks for a process name in the "生产工序" picker and reads the grid column of that name, so the
    ''' name must match a column in DGV. DBNull counts as False. Rows are walked from the end so
    ''' RemoveAt does not shift rows not yet checked. Example: with Have_Val_Hide_Flag True and
    ''' values True, DBNull, False, only the first row is removed. A new search brings removed rows
    ''' back.
    ''' </summary>
    Private Sub Hide_Row(ByVal Have_Val_Hide_Flag As Boolean)
        Dim myfm As New frmselect_lb()
        If Not myfm.Set_Window_Work_State("生产工序") Then
            myfm.Dispose()
            Exit Sub
        End If
        myfm.BtnLb_GEt.Visible = False

        If myfm.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            myfm.Dispose()
            Exit Sub
        End If
        Dim gxmc As String = myfm.cmblb.Text
        myfm.Dispose()
        Dim hasval As Boolean = False
        For i As Integer = DGV.Rows.Count - 1 To 0 Step -1
            If i < 0 Then Exit Sub
            If IsDBNull(DGV.Rows(i).Cells(gxmc).Value) Then
                hasval = False
            Else
                hasval = DGV.Rows(i).Cells(gxmc).Value
            End If
            If Have_Val_Hide_Flag And hasval Then DGV.Rows.RemoveAt(i)
            If Not Have_Val_Hide_Flag And Not hasval Then DGV.Rows.RemoveAt(i)
        Next

    End Sub

    Private Sub BtnDisp_Hide_Row_Click(sender As Object, e As EventArgs) Handles BtnHide_Row.Click
        ' Opens the hide-row menu at the mouse position. Its two items call Hide_Row with True or
        ' False.
        ContextMenuStrip_hiderow.Show(System.Windows.Forms.Control.MousePosition)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' Opens the change menu at the mouse position; its items edit the note or the status.
        ContextMenuStrip更改.Show(System.Windows.Forms.Control.MousePosition)
    End Sub

    ''' <summary>
    ''' Several rows may be chosen, and every selected date must pass Check_JZ_Date or nothing
    ''' changes. After a change, the last outside search is repeated only when it exists and
    ''' document mode is on; otherwise a form search runs.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        '检查有没有结账
        Dim i As Integer
        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        If Chg_Djbz_Window(Select_djbh, "生产任务单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the note change, but opens the status change window for the selected
    ''' documents.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改生产状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        '检查有没有结账
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        If Chg_DjZT_Window(Select_djbh, "生产任务单") Then

            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Opens the 领料出库单 search without blocking, set to the widest date range and this task's
    ''' number, and runs its search. Show comes first, so that form's Load has already run before
    ''' its dates are overwritten here.
    ''' </summary>
    Private Sub btnlook_llckinfo_Click(sender As Object, e As EventArgs) Handles btnlook_llckinfo.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim scrwddjbh As String = ""
        If IsNothing(DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub
        scrwddjbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If scrwddjbh = "" Then MessageBox.Show("单据编号为空,请重新选择!") : Exit Sub
        Dim myform_llckd_find As New frmyw_llckd_find
        If myform_llckd_find Is Nothing OrElse myform_llckd_find.IsDisposed Then Exit Sub
        myform_llckd_find.Show()
        myform_llckd_find.DTPrq1.Value = OC_Min_Date
        myform_llckd_find.DTPrq2.Value = OC_Max_Date
        myform_llckd_find.txtscrwdh.Text = scrwddjbh
        myform_llckd_find.Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Same as above for the 生产入库单 search, filtered by this task's number.
    ''' </summary>
    Private Sub btnlook_scrkinfo_Click(sender As Object, e As EventArgs) Handles btnlook_scrkinfo.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim scrwddjbh As String = ""
        If IsNothing(DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub
        scrwddjbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If scrwddjbh = "" Then MessageBox.Show("单据编号为空,请重新选择!") : Exit Sub
        Dim myform_scrkd_find As New frmyw_scrkd_find
        If myform_scrkd_find Is Nothing OrElse myform_scrkd_find.IsDisposed Then Exit Sub
        myform_scrkd_find.Show()
        myform_scrkd_find.DTPrq1.Value = OC_Min_Date
        myform_scrkd_find.DTPrq2.Value = OC_Max_Date
        myform_scrkd_find.txtscrwdh.Text = scrwddjbh
        myform_scrkd_find.Find_sp("sql")
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click in the grid is passed, with the mouse position and the document type,
            ' to proc_dgv_mouse_right.
            proc_dgv_mouse_right(sender, e, Control.MousePosition, "生产任务单")
        End If
    End Sub

    Private Sub Btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' Opens the window for entering a new 生产任务单 through the shared menu routine.
        Menu_生产任务()

    End Sub
End Class
