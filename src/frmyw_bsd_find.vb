' Searches and lists 报损单 business documents and runs actions on them. The user sets filters: date
' range, warehouse, handler, number fragment, remark, production task number, valid/void status,
' document state and optional product conditions. Find_sp runs the builder for the checked display
' mode: document headers (Find_sp_hz), detail lines (Find_sp_mx) or per-product totals
' (Find_sp_tj). Each builder assembles SQL, loads the result into Dt and hands it to CLass_Dgv,
' which adds a sum row and binds DGV; Check_Qx then applies the column rules. Work_State_str and
' Cur_Find_DJ_TYPE decide which action buttons appear, and every successful action re-runs the
' query.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Public Class frmyw_bsd_find
    ''' <summary>
    ''' Shared by all three display modes and by header clicks; its T_ properties are reassigned on
    ''' every query, so it always reflects the most recent result.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the last SQL built; in product-total mode it holds only the inner grouped query, which
    ''' is then wrapped in a separate string.
    ''' </summary>
    Dim SqlStr As String
    ''' <summary>
    ''' Replaced by a new DataTable on every query instead of being cleared.
    ''' </summary>
    Dim Dt As New DataTable

    ''' <summary>
    ''' Filled by Ret_djbh with the chosen document numbers. In single-select mode the caller reads
    ''' it after DialogResult OK; the void and undo-void actions use element 0, and the change
    ''' actions use every element.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Parallel to Select_djbh: the same index holds that document's 日期, which is passed to
    ''' Check_JZ_Date before a change.
    ''' </summary>
    Dim Select_rq() As Date

    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd, not the radio button text.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' "单选" switches the form to pick-and-return mode; any other value, including the initial "",
    ''' leaves the normal mode.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' When True, the product filter control is shown and its Get_SQLstr condition is added to
    ''' queries run with Find_Type "sql".
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    ''' <summary>
    ''' Remembers the condition passed in from outside, so the change-remark and change-state
    ''' handlers can re-run the query the same way.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""

    ''' <summary>
    ''' After designer setup, runs OC_Check_Ygqx with the 报损单_查看单据 key; when that returns False the
    ''' form closes itself before the constructor finishes.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("报损单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Re-assigns the flag through the property so the panel height and button caption are
    ''' recomputed each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Each click flips the flag; the property setter then redraws the filter area.
        Me.Find_SP_Window_FLag_SetAndRet = Not (Find_SP_Window_FLag)
    End Sub
    ''' <summary>
    ''' The setter stores the value and then calls Find_SP_Windows_Disp. Any assignment, even of the
    ''' same value, therefore refreshes the layout.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value
            Call Find_SP_Windows_Disp()
        End Set
    End Property

    ''' <summary>
    ''' Keeps Pan_find reaching the bottom of the product filter control whenever that control
    ''' resizes. This runs even while the control is hidden.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' When the filter is hidden, Pan_find shrinks to Pandj's height. When it is shown, Pan_find
    ''' grows to the control's bottom edge: for example, Top 120 and Height 200 give 320.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()

        If Find_SP_Window_FLag = False Then
            Me.btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Pan_find.Height = Pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If

    End Sub
    ''' <summary>
    ''' The setter first applies per-type buttons. 正式单 (zsd) shows void and undo-void, enabled by
    ''' the 作废 key, plus a revert-approval button shown by its own key. Any other value shows delete
    ''' and approve. The single-select block runs last so it can override both cases.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return Me._Cur_Find_DJ_TYPE
        End Get
        Set(value As String)

            Me._Cur_Find_DJ_TYPE = value

            ' Compared against the control Name, so callers must pass optdjtype_zsd.Name or
            ' optdjtype_ydd.Name.
            If Me._Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name Then
                Me.btndelydd.Visible = False
                Me.BtnDjsh.Visible = False
                Me.btndj_cxzf.Visible = True
                Me.btndj_zf.Visible = True
                Me.btndj_cxzf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("报损单_正式单_作废", False, "")
                Me.btndj_zf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("报损单_正式单_作废", False, "")
                Me.BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为待审核单", False, "")
            Else
                Me.btndelydd.Visible = True
                Me.BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为正式单", False, "")
                Me.btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("报损单_待审核单_删除", False, "")
                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnCxsh.Visible = False
            End If

            ' In pick mode the form only returns numbers, so all action buttons are hidden
            ' whatever the type settings above chose.
            If Work_State_str = "单选" Then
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
    ''' Stores the state before assigning Cur_Find_DJ_TYPE, because that setter reads Work_State_str
    ''' to decide on hiding. Always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(_Work_State_str As String) As Boolean

        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "单选" '选择单据编号所用，选择后返回

                Me.BtnSelect_djbh.Visible = True
                ' Full-row selection makes clicked rows appear in DGV.SelectedRows, which is what
                ' Ret_djbh reads first.
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select

        '以上为设置窗口的工作状态，下面设置窗口内控件状态！

        Me.Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name

        Return True
    End Function
    ''' <summary>
    ''' Shared Enter handler for the filter controls.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        Txtdjbh.KeyDown, CmbDjState.KeyDown, cmbck.KeyDown, DTPrq1.KeyDown _
        , DTPrq2.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown _
        , Optdispmode_mx.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_tj.KeyDown, txtscrwdh.KeyDown, cmbdjbz.KeyDown _
        , chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown
        ' Enter moves focus to the next tab-stop control, wrapping at the end, instead of
        ' submitting anything.
        If e.KeyCode = Keys.Enter Then SelectNextControl(DirectCast(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>
    ''' Load resets the type to 正式单, which re-applies the button rules using whatever Work_State_str
    ''' was set before showing. It then takes default dates from the report settings and fills the
    ''' warehouse, product filter, state, remark and handler lists.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Cur_Find_DJ_TYPE = Me.optdjtype_zsd.Name

        Me.DTPrq1.Value = Mdl_公共子程序.Get_ReportFind_Start_Date
        Me.DTPrq2.Value = Mdl_公共子程序.Get_ReportFind_End_Date

        Fill_Ck(Me.cmbck, "报损单", True, True)
        Mdl_公共子程序.Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Fill_DjState(Me.CmbDjState, True)
        Fill_Ywdjbz(Me.cmbdjbz)

        CmbJsr.Fill_Val(SysVal_Yginfo, False)

    End Sub

    ''' <summary>
    ''' Passes the current handler number to the picker and writes the returned number back into
    ''' CmbJsr.
    ''' </summary>
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Shared by the select button and grid double-click. In pick mode a successful Ret_djbh sets
    ''' DialogResult OK, which closes a modally shown form; otherwise the current document opens for
    ''' viewing. Check_Btn_Allow blocks both in product-total mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub

        If BtnSelect_djbh.Visible Then '单选
            If Ret_djbh() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If

    End Sub
    ''' <summary>
    ''' Enter on the grid acts only in pick mode; in normal mode it is ignored here.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Has two paths. With no selected rows it falls back to CurrentRow. Otherwise it collects
    ''' every selected row whose 日期 is a date, skipping rows without one. Example: three selected
    ''' rows with the middle 日期 empty give ii = 1 and two entries in each array.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        If DGV.SelectedRows.Count = 0 Then
            ' If the method returns False below, Select_djbh holds one empty number.
            ReDim Me.Select_djbh(0)
            Me.Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False

            End If

            ' A current row whose 日期 is not a date returns False without a message.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False

            ReDim Me.Select_djbh(0)
            Me.Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Me.Select_rq(0)
            Me.Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' ii is the index of the last filled entry; it stays -1 while nothing qualifies.
            Dim ii As Integer = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then Continue For
                ii += 1
                ReDim Preserve Me.Select_djbh(ii)
                Me.Select_djbh(ii) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Me.Select_rq(ii)
                Me.Select_rq(ii) = DGV.SelectedRows(i).Cells("日期").Value
            Next

            ' Every selected row was skipped, so nothing usable was chosen.
            If ii = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

        End If

        Return True
    End Function
    ''' <summary>
    ''' Prints the grid under the current mode's layout name, so each display mode prints with its
    ''' own layout.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click

        Dim frm As frmprndgv = New frmprndgv(DGV, Get_Tab_Dgv_Name, "报损单", "")
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()

    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click

        Call Find_sp("sql")

    End Sub
    ''' <summary>
    ''' Stores the outside condition, requires at least one status box, then runs the builder whose
    ''' mode radio is checked; if none is checked, nothing runs. With "sql" the form's filters are
    ''' used. With "outform_in_sqlstr" the hz builder appends the string after FROM, while mx and tj
    ''' use it as a product condition.
    ''' </summary>
    Public Sub Find_sp(Find_Type As String, Optional Outform_in_Sqlstr As String = "")

        _Outform_in_Sqlstr = Outform_in_Sqlstr
        If Not Check_Start_Find_Condition() Then Exit Sub
        If Me.Optdispmode_dj.Checked Then
            Call Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_mx.Checked Then
            Call Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Me.Optdispmode_tj.Checked Then
            Call Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If
    End Sub

    ''' <summary>
    ''' Both boxes ticked means no 作废 filter. Exactly one ticked filters on that 作废 value, so
    ''' neither ticked would match nothing.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If Me.chkzt_YXDJ.Checked = False And Me.chkzt_ZFDJ.Checked = False Then
            System.Windows.Forms.MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so user text stays inside one '...' literal, e.g. A'B becomes A''B;
    ''' Nothing becomes "".
    ''' </summary>
    Private Function Sql_Txt(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Detail-line builder. The inner query sql1 joins detail lines to product info and applies the
    ''' approval flag, number fragment, type and product condition. The product condition belongs
    ''' there because it refers to product info columns. The outer query joins the header for date,
    ''' warehouse, handler and status filters, then 数量2 is computed row by row.
    ''' </summary>
    Private Sub Find_sp_mx(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim Field_tj_gs As String = "产品名称"
        Dim Field_hj() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim Sp_Condition_Str As String = ""
        Dim Sqlrd As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try

            ' Matched case-insensitively; any other Find_Type leaves the product condition empty.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then Sp_Condition_Str = UC_find_windows_sp1.Get_SQLstr
                Case "outform_in_sqlstr"
                    Sp_Condition_Str = Outform_in_Sqlstr
            End Select

            Dim sql1 As String
            sql1 = "select [mx].*,"
            sql1 += "[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位]," _
                    & "[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性"
            sql1 += " from 业务单据明细 mx"
            sql1 += " left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' IIf yields a Boolean concatenated as True or False text: 正式单 selected lists approved
            ' documents, otherwise unapproved ones.
            sql1 += " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            If Sp_Condition_Str <> "" Then
                sql1 = sql1 & " and (" & Sp_Condition_Str & ")"
            End If
            If Me.Txtdjbh.Text <> "" Then
                sql1 = sql1 & " and [单据编号] like '%" & Sql_Txt(Me.Txtdjbh.Text) & "%'"
            End If

            sql1 = sql1 & " and  业务类型='报损单'"

            '为何不做累加求和，因为规格等字段要单独处理
            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库 "
            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 as 数量2 only creates the column; the loop after loading overwrites it with the
            ' unit-2 quantity.
            SqlStr += ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr += ",单品重量,重量小计,成本单价,成本金额,批次 "
            SqlStr += ",备注"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & sql1 & ") as djmx  "
            SqlStr += " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "

            ' Inclusive range between the two pickers, both formatted with OC_format_DateTime.
            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Txt(Me.cmbdjbz.Text) & "%'"
            End If
            If Me.txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Txt(Me.txtscrwdh.Text) & "'"
            End If

            ' Empty and "所有仓库" both mean no warehouse filter.
            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Txt(Me.cmbck.Text) & "'"
            End If

            If Me.CmbJsr.GetGh <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Sql_Txt(Me.CmbJsr.GetGh) & "'"
            End If

            ' Check_Start_Find_Condition has already ruled out neither box being ticked, so here
            ' it is either both (no filter) or exactly one.
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

            Else
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr += " and dj.[作废]= " & False
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr += " and dj.[作废]= " & True
                End If
            End If
            ' "所有未完成" keeps everything except 已完成; any other non-empty text must match 单据状态
            ' exactly.
            If CmbDjState.Text <> "" Then

                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                End Select

            End If

            ' Sorting by document number, then detail id, keeps each document's lines together in
            ' entry order.
            SqlStr += " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString, Sqlrd)
            Dt = New DataTable
            ' Load reads the whole reader, so it can be closed right after; Finally closes it
            ' again if it is still set.
            Dt.Load(Sqlrd)

            Sqlrd.Close()

            ' Converts each row's 数量 into the second unit through Cmp_DwSL_To_Dw2SL, using the
            ' product number, unit 2 name and conversion text.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            '放在最后才加汇总行，不然前面循环计算出错！
            DGV.DataSource = Nothing

            ' Sets the label column, the totalled columns, numbering, row headers and the layout
            ' name, then adds the sum row, binds DGV and colours rows by 作废.
            With CLass_Dgv
                .T_Dt = Dt
                .T_Dgv = DGV
                .T_Sumcol_Text = Field_tj_gs
                .T_Sumcol_hjcols = Field_hj
                .T_Add_NO = True
                .T_RowHeadersVisible = True
                .T_table_Name = Get_Tab_Dgv_Name()

                .OC_DT_Add_SumRow("作废", "true", "", "")

                .OC_Dt_To_Dgv()
                .Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            End With
            ' Runs after every bind so the column rules apply to the newly bound columns.
            Call Check_Qx()

        Catch ex As Exception

            ' Errors are shown rather than rethrown; Finally restores the cursor and closes the
            ' progress prompt on every path.
            MsgBox("查找【报损单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(Sqlrd) Then Sqlrd.Close()

            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Product-total builder. The inner query groups detail lines by product, after joining headers
    ''' for all header filters, and sums 数量, 成本金额 and 重量小计. For example, quantities 3 and 5 of one
    ''' product become a single row with 8. The outer query adds product info, and the product
    ''' condition goes in its WHERE because product fields exist only after that join.
    ''' </summary>
    Private Sub Find_sp_tj(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim Field_tj_gs As String = "产品名称"
        Dim Field_hj() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim Sp_Condition_Str As String = ""
        Dim Sqlrd As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor

        Try

            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.成本金额) AS 成本金额,SUM(djmx.重量小计) AS 重量小计"
            SqlStr += " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"


            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Txt(Me.cmbck.Text) & "'"
            End If

            If Me.CmbJsr.GetGh <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Sql_Txt(Me.CmbJsr.GetGh) & "'"
            End If

            If Me.Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Txt(Me.Txtdjbh.Text) & "%'"
            End If

            ' Approval and type are tested on the header here, unlike mx, which tests them on the
            ' detail table.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='报损单'"

            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

            Else
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr += " and [作废]= " & False
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr += " and [作废]= " & True
                End If
            End If
            If CmbDjState.Text <> "" Then

                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                End Select

            End If
            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Txt(Me.cmbdjbz.Text) & "%'"
            End If
            If Me.txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Txt(Me.txtscrwdh.Text) & "'"
            End If


            SqlStr += " GROUP by [djmx].[产品编号]  "

            Dim sql1 As String
            ' 单位2_换算 as 数量2 only reserves the column; the loop below replaces it.
            sql1 = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计" _
                    & "  from (" & SqlStr.ToString & ")   mx left join 产品信息" _
                    & " on mx.产品编号=产品信息.产品编号"

            '缺省为sql
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then Sp_Condition_Str = UC_find_windows_sp1.Get_SQLstr
                Case "outform_in_sqlstr"
                    Sp_Condition_Str = Outform_in_Sqlstr
            End Select

            ' Applied to the outer query, after the product join.
            If Sp_Condition_Str <> "" Then
                sql1 = sql1 & " where (" & Sp_Condition_Str & ")"
            End If

            sql1 = sql1 & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Mdl_数据库相关.CNmain.RunSql(sql1, Sqlrd)
            Dt = New DataTable
            Dt.Load(Sqlrd)

            ' Converts each summed quantity into the second unit, as in the detail builder.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, Dt.Rows(i).Item("数量"), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            '放在最后才加汇总行，不然前面循环计算出错！
            DGV.DataSource = Nothing
            With CLass_Dgv
                .T_Dt = Dt
                .T_Dgv = DGV
                .T_Sumcol_Text = Field_tj_gs
                .T_Sumcol_hjcols = Field_hj
                .T_Add_NO = True
                .T_RowHeadersVisible = True
                .T_table_Name = Get_Tab_Dgv_Name()
                ' Passes empty arguments because these rows carry no 作废 column.
                .OC_DT_Add_SumRow("", "", "", "")

                .OC_Dt_To_Dgv()

            End With
            Call Check_Qx()

        Catch ex As Exception

            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(Sqlrd) Then Sqlrd.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Passes the cost and amount column names to Set_DGV_YgQx with an empty forbidden-value list,
    ''' then applies Set_DGV_Hide_Dw2_XLH_PC for 报损单.
    ''' </summary>
    Private Sub Check_Qx()

        Dim Dgvcolumn_Qx() As String = {"成本单价", "成本金额", "合计成本金额", "合计金额"}
        Dim Dgvcolumn_Qx_Forbid_vlaue() As String = {}

        Call Set_DGV_YgQx(DGV, Dgvcolumn_Qx, Dgvcolumn_Qx_Forbid_vlaue)
        Call Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "报损单")
    End Sub
    ''' <summary>
    ''' Hides the filter panel and leaves only the view, print, multi-print, close and change
    ''' buttons visible. Every other Button in Pan_btn is hidden; non-button controls are left
    ''' alone.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Me.Pan_find.Visible = False
        For Each _Control As Object In Me.Pan_btn.Controls
            If TypeOf _Control Is Button Then
                Dim Cur_Button As Button = DirectCast(_Control, Button)
                Select Case Cur_Button.Name
                    ' The empty Case branches fall through to the Visible = True line below.
                    Case Me.btnlook.Name, Me.BtnPrn.Name, Me.btnprn_mult.Name
                    Case Me.Btnclose.Name, Me.BtnChg.Name
                    Case Else
                        Cur_Button.Visible = False
                        Continue For
                End Select
                Cur_Button.Visible = True

            End If
        Next

    End Sub

    ''' <summary>
    ''' Header builder. With "sql", the WHERE is built from the form filters. The product condition
    ''' is applied through nested IN: product numbers matching it, then 报损单 detail documents holding
    ''' those products, then their headers. Otherwise the outside string is appended right after
    ''' FROM, so it must supply its own WHERE; no date, type or status filters are added. It also
    ''' stores _Outform_in_Sqlstr because it is public and can be called directly.
    ''' </summary>
    Public Sub Find_sp_hz(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Field_tj_gs As String = "单据编号"
        Dim Field_hj() As String = {"合计数量", "合计重量", "合计成本金额"}
        Dim Sql_sp As String
        Dim Sp_Condition_Str As String = ""
        Dim Sqlrd As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try

            SqlStr = "select  单据编号, 日期, 仓库,生产任务单_单据编号"
            SqlStr += " ,合计数量,合计重量,合计成本金额,单据备注,经手人,制单人"
            SqlStr += ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr += " from 业务单据   "

            ' Compared case-insensitively; any other Find_Type takes the outside-string branch.
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"

                If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [仓库]='" & Sql_Txt(Me.cmbck.Text) & "'"
                End If

                If Me.CmbJsr.GetGh <> "" Then
                    SqlStr = SqlStr & " and  [经手人]='" & Sql_Txt(Me.CmbJsr.GetGh) & "'"
                End If

                If Me.Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Txt(Me.Txtdjbh.Text) & "%'"
                End If


                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)

                SqlStr = SqlStr & " and 业务类型='报损单'"

                If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

                Else
                    If Me.chkzt_YXDJ.Checked Then
                        SqlStr += " and [作废]= " & False
                    End If
                    If Me.chkzt_ZFDJ.Checked Then
                        SqlStr += " and [作废]= " & True
                    End If
                End If
                If CmbDjState.Text <> "" Then

                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                    End Select

                End If
                If Me.cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Txt(Me.cmbdjbz.Text) & "%'"
                End If
                If Me.txtscrwdh.Text <> "" Then
                    SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Txt(Me.txtscrwdh.Text) & "'"
                End If

                If Find_SP_Window_FLag = True Then Sp_Condition_Str = UC_find_windows_sp1.Get_SQLstr
                If Sp_Condition_Str <> "" Then
                    Sql_sp = "select [产品编号] from [产品信息] where " & Sp_Condition_Str
                    Dim sql1 As String
                    sql1 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sql_sp & ") and 业务类型='报损单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & sql1 & ")"
                End If

            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString, Sqlrd)
            ' Here the reader is handed to CLass_Dgv through T_SQLreader, and OC_SQLreader_fill_DT
            ' fills Dt instead of Dt.Load; Finally still closes the reader.
            Dt = New DataTable

            '放在最后才加汇总行，不然前面循环计算出错！
            DGV.DataSource = Nothing
            With CLass_Dgv
                .T_Dt = Dt
                .T_SQLreader = Sqlrd
                .T_Dgv = DGV
                .T_Sumcol_Text = Field_tj_gs
                .T_Sumcol_hjcols = Field_hj
                .T_Add_NO = True
                .T_RowHeadersVisible = True
                .T_table_Name = Get_Tab_Dgv_Name()
                .OC_SQLreader_fill_DT()
                .OC_DT_Add_SumRow("作废", "true", "", "")

                .OC_Dt_To_Dgv()
                .Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            End With
            Call Check_Qx()
        Catch ex As Exception
            MsgBox("查找【报损单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(Sqlrd) Then Sqlrd.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Forwards the clicked column index to the shared grid helper.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' Opens the grid settings dialog at the mouse position for the current mode's layout.
        Dim frmsetDgv As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        frmsetDgv.Left = Control.MousePosition.X
        frmsetDgv.Top = Control.MousePosition.Y
        frmsetDgv.ShowDialog()
        frmsetDgv.Dispose()

        ' Re-applies Check_Qx so its column rules still hold after the settings dialog changes the
        ' grid.
        Call Check_Qx()
    End Sub
    ''' <summary>
    ''' Opens the current row's document for viewing; it needs a current row and refuses in
    ''' product-total mode.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click

        If Not Check_Btn_Allow() Then Exit Sub

        Dim djbh As String = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString()

        Ywdj_Look_DJ(djbh, "报损单", False, "", False)
    End Sub

    ''' <summary>
    ''' Both type handlers recompute the type, but only the newly checked radio re-queries, so one
    ''' switch runs one query. The Visible check stops queries while the form is still loading.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Me.Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked = True Then Call Find_sp("sql")
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Me.Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked = True Then Call Find_sp("sql")
    End Sub


    ''' <summary>
    ''' The display-mode radios follow the same pattern: only the newly checked mode re-queries, and
    ''' only once the form is visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then Call Find_sp("sql")
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then Call Find_sp("sql")
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then Call Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Asks for confirmation, collects 单据编号 from the selected rows through Select_Dgv_Rows, deletes
    ''' them with Ywdj_Del, renumbers the grid and re-queries.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click

        If Not Check_Btn_Allow() Then Exit Sub

        If MsgBox("您确认要删除这些选中的单据吗？", vbYesNo) = MsgBoxResult.No Then Exit Sub

        Dim Mul_Djbh(-1) As String
        If Select_Dgv_Rows(DGV, "单据编号", Mul_Djbh, False, False, True, False) Then

            Ywdj_Del(Mul_Djbh, "报损单", False, True, True)
            Call CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub
    ''' <summary>
    ''' Undo-void acts on the first chosen document only. Its date must pass Check_JZ_Date; then a
    ''' frmyw_bsd created with True runs Dj_CXZF. The list refreshes only on success, and the helper
    ''' form is disposed either way.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click

        If Not Check_Btn_Allow() Then Exit Sub

        If Not Ret_djbh() Then Exit Sub

        If Not Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(0)) Then Exit Sub


        Dim frm1 As frmyw_bsd = New frmyw_bsd(True)
        If frm1 Is Nothing OrElse frm1.IsDisposed Then Exit Sub
        If frm1.Dj_CXZF(Me.Select_djbh(0)) Then
            Call Find_sp("sql")
        End If

        frm1.Dispose()

    End Sub

    ''' <summary>
    ''' Void uses the same flow as undo-void, with Dj_ZF on the first chosen document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click

        If Not Check_Btn_Allow() Then Exit Sub

        If Not Ret_djbh() Then Exit Sub

        If Not Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(0)) Then Exit Sub


        Dim frm1 As frmyw_bsd = New frmyw_bsd(True)
        If frm1 Is Nothing OrElse frm1.IsDisposed Then Exit Sub
        If frm1.Dj_ZF(Me.Select_djbh(0)) Then
            Call Find_sp("sql")
        End If

        frm1.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the layout key from the form name, grid name and mode, e.g. frmyw_bsd_find.DGV.明细 in
    ''' detail mode; returns "" when no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String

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
    ''' <summary>
    ''' Product-total rows carry no document number, so document actions are refused in that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Me.Optdispmode_tj.Checked Then MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！") : Return False
        Return True
    End Function

    ''' <summary>
    ''' Opens the multi-document print dialog for 报损单 and disposes it after it closes.
    ''' </summary>
    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim f As New Frmprndj_mult("报损单")
        f.ShowDialog()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Approves the selected documents one by one, each with a new frmyw_bsd. The loop stops at the
    ''' first failure, earlier approvals remain, and the list is re-queried either way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click

        If Not Check_Btn_Allow() Then Exit Sub

        Dim Mul_Djbh(-1) As String
        If Select_Dgv_Rows(DGV, "单据编号", Mul_Djbh, False, False, True, False) Then
            For i = 0 To Mul_Djbh.GetUpperBound(0)
                Dim frm1 As frmyw_bsd = New frmyw_bsd(True)
                If frm1.DJ_SH(Mul_Djbh(i), True, True) = False Then frm1.Dispose() : Exit For
                frm1.Dispose()

            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub
    ''' <summary>
    ''' Reverts approval with the same loop: it stops at the first DJ_CxSH failure, then re-queries.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click

        If Not Check_Btn_Allow() Then Exit Sub


        Dim Mul_Djbh(-1) As String
        If Select_Dgv_Rows(DGV, "单据编号", Mul_Djbh, False, False, True, False) Then
            For i = 0 To Mul_Djbh.GetUpperBound(0)
                Dim frm1 As frmyw_bsd = New frmyw_bsd(True)
                If frm1.DJ_CxSH(Mul_Djbh(i), False) = False Then frm1.Dispose() : Exit For
                frm1.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If


    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' Opens the change menu at the cursor; its items handle remark and state changes.
        Call ContextMenuStrip更改.Show(Control.MousePosition)
    End Sub

    ''' <summary>
    ''' Every chosen document's date must pass Check_JZ_Date, otherwise nothing is changed. After a
    ''' change, the query is re-run with the stored outside condition if there is one, or with the
    ''' form filters if not.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub

        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next

        If Chg_Djbz_Window(Select_djbh, "报损单") Then
            If _Outform_in_Sqlstr = "" Then Call Find_sp("sql") : Exit Sub

            Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr) : Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Uses the same checks and refresh rule as the remark change, but opens the state-change
    ''' window.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click

        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub

        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next

        If Chg_DjZT_Window(Select_djbh, "报损单") Then
            If _Outform_in_Sqlstr = "" Then Call Find_sp("sql") : Exit Sub

            Call Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr) : Exit Sub

        End If

    End Sub

    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' Fills the production task number from the document picker for 生产任务单.
        Me.txtscrwdh.Text = Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub
    ''' <summary>
    ''' Only right-clicks are forwarded to the shared grid menu handler.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mdl_公共子程序.proc_dgv_mouse_right(sender, e, Control.MousePosition, "报损单")
        End If

    End Sub

    ''' <summary>
    ''' Opens the 报损单 entry screen through MainWindow_Menu.
    ''' </summary>
    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        MainWindow_Menu.Menu_库存报损()
    End Sub
End Class
