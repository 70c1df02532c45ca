' Searches 外加工入库单 records in 业务单据 and 业务单据明细 by date range, warehouse, supplier, handler, state,
' remark, task number and an optional product filter, and shows them in DGV in one of three modes:
' one row per document (Find_sp_hz), one row per detail line (Find_sp_mx) or per-product totals
' (Find_sp_tj). Within this form, the search button, every mode or type switch and every refresh
' after an action go through Find_sp. Each search rebuilds the shared SqlStr and Dt, then hands
' the table to CLass_Dgv for the sum row, row numbers and colouring, and finally Check_Qx. Row
' actions read document numbers through Ret_djbh or Select_Dgv_Rows, and Check_Btn_Allow blocks
' them in totals mode. Set_Window_Work_State turns the form into a picker that returns its choices
' in Select_djbh together with DialogResult OK.
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单

Public Class frmyw_wjgrkd_find
    ''' <summary>
    ''' One helper is reused for every search; each search method sets all of its T_ properties
    ''' again before binding, so no settings carry over between modes.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV

    ''' <summary>
    ''' Shared by all three search methods and overwritten on each run; Find_sp_tj also uses it for
    ''' its UPDATE statements before building its SELECT.
    ''' </summary>
    Dim SqlStr As String  '查询SQL语句
    ''' <summary>
    ''' Replaced with a new DataTable on each search, so the grid is always bound to the latest
    ''' result only.
    ''' </summary>
    Dim Dt As New DataTable


    ''' <summary>
    ''' Filled by Ret_djbh; in picker mode the caller reads it after the form returns
    ''' DialogResult.OK. Select_rq holds the 日期 value at the same index for each entry.
    ''' </summary>
    Public Select_djbh() As String '用于返回选择单据后的单据编号
    Dim Select_rq() As Date
    '关于快捷按钮的显示方式

    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' "单选" is set by Set_Window_Work_State; the Cur_Find_DJ_TYPE setter reads it to hide every
    ''' document action button.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' The viewing permission is checked while the form is being built; without it, Close is called
    ''' and construction ends early.
    ''' </summary>
    Sub New()
        MyBase.New()
        MyClass.InitializeComponent() '初始化组件

        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_查看单据", True, "") Then Me.Close() : Exit Sub

    End Sub
    ''' <summary>
    ''' Assigning the property its own value runs the setter, so Find_SP_Windows_Disp reapplies the
    ''' panel height and button text each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag


    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Toggles the product filter panel; the property setter handles layout.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    '设置产品筛选窗体是否显示
    Dim Find_SP_Window_FLag As Boolean = False '查找商品窗体未显示，隐藏
    ''' <summary>
    ''' Outside condition saved by Find_sp_hz (empty on an ordinary "sql" search); the remark and
    ''' state change handlers use it to repeat the same outside query.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' The setter always calls Find_SP_Windows_Disp, so every change of the flag also updates the
    ''' panel at once.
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
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps Pan_find tall enough to reach the filter control's bottom edge when that control
        ' changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' Open: the panel grows down to the bottom of UC_find_windows_sp1. Closed: it shrinks back to
    ''' the height of Pandj. The button text shows the next action.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()

        If Find_SP_Window_FLag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            Me.UC_find_windows_sp1.Visible = False
            Pan_find.Height = Pandj.Height
        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            Me.UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub

    '设置快捷按钮的显示方式
    Public Property Cur_Find_DJ_TYPE() As String
        Set(value As String)
            ' The value is compared with control Names, so callers pass optdjtype_zsd.Name or
            ' optdjtype_ydd.Name, as the radio handlers do.
            _Cur_Find_DJ_TYPE = value
            ' optdjtype_zsd lists documents with 已审核 = True. The void and undo-void buttons show,
            ' but each permission check decides whether it is enabled. The delete and approve
            ' buttons are hidden.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_正式单_作废", False, "")

                ' The undo-approval button shows only if the staff member may save documents as
                ' pending again.
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_存为待审核单", False, "")
            Else

                ' For unapproved documents, delete and approve are offered instead, each gated by
                ' its own permission, and the void buttons are hidden.
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("外加工入库单_待审核单_删除", False, "")

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False

                BtnCxsh.Visible = False

            End If

            ' Runs after the type branch so that picker mode always wins: whatever the branch
            ' above made visible, these actions are hidden while the form is only used to pick
            ' documents.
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

        Get
            Return _Cur_Find_DJ_TYPE
        End Get

    End Property

    '设置窗体工作状态，可以单选
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        ' Must be stored before Cur_Find_DJ_TYPE is set at the end, because that setter reads
        ' Work_State_str to decide whether to hide the actions.
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                Me.BtnSelect_djbh.Visible = True
                ' Full-row selection fills DGV.SelectedRows, so Ret_djbh takes its multi-row path
                ' and can return several documents.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select

        ' Resets the type to optdjtype_zsd so the button visibility is worked out again under the
        ' new state.
        Me.Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    '通用点回车换焦点
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles txtscrwdh.KeyDown, cmbck.KeyDown, DTPrq1.KeyDown, cmbjsr.KeyDown, CmbDjState.KeyDown, Txtdjbh.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, cmbdjbz.KeyDown, chkTH_True.KeyDown, chkTH_False.KeyDown, DTPrq2.KeyDown
        ' Enter acts like Tab on the listed filter controls, moving focus to the next control in
        ' tab order.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    Private Sub my_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Sets the button layout first. The date range, product filter, warehouse, state,
        ' supplier, remark and handler lists are then filled from shared helpers before any search
        ' runs.
        Me.Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_Ck(cmbck, "外加工入库单", True, True)
        Fill_DjState(Me.CmbDjState, True)
        Me.Uc_Gys1.Fill_Val()
        Fill_Ywdjbz(cmbdjbz)

        txtscrwdh.Text = ""
        Me.cmbjsr.Fill_Val(SysVal_Yginfo, False)

    End Sub


    ''' <summary>
    ''' A double-click on the grid uses this same path. In picker mode it returns the selection;
    ''' otherwise it opens the current document. Both are refused in totals mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then Exit Sub

        If BtnSelect_djbh.Visible Then
            If Ret_djbh() Then

                Me.DialogResult = DialogResult.OK
            End If
        Else
            Me.btnlook_Click(DGV, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the grid confirms the choice only in picker mode; otherwise the key is left to the
    ''' grid.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then

                    Me.DialogResult = DialogResult.OK

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the chosen document numbers and dates. With no selected rows it uses the current
    ''' row; otherwise it walks SelectedRows and keeps only rows whose 日期 cell is a date. Example:
    ''' three rows are selected and the middle one has no date in 日期, so Select_djbh ends with two
    ''' entries at indexes 0 and 1. Returns False when nothing usable was found.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim Tmp_rowscount As Integer
        ' Select_djbh is first reset to a single empty string, so on the early returns below a
        ' caller never sees the previous selection.
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row whose 日期 is not a date returns False without a message, and
            ' Select_djbh stays as {""}.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False

            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString

            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value

        Else
            ' Starts at -1 so the first usable row goes to index 0; ReDim Preserve grows both
            ' arrays by one each time, keeping them the same length.
            Tmp_rowscount = -1
            For i As Integer = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then Continue For
                Tmp_rowscount = Tmp_rowscount + 1
                ReDim Preserve Select_djbh(Tmp_rowscount)
                Select_djbh(Tmp_rowscount) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString

                ReDim Preserve Select_rq(Tmp_rowscount)
                Select_rq(Tmp_rowscount) = DGV.SelectedRows(i).Cells("日期").Value

            Next
            ' Still -1 means every selected row was skipped for having no date.
            If Tmp_rowscount = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Prints the grid as shown now; Get_Tab_Dgv_Name gives the layout key of the current
        ' display mode.
        Dim frm As New frmprndgv(DGV, Get_Tab_Dgv_Name, "外加工入库单", "")
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()

    End Sub


    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' The three display-mode radios should leave exactly one checked, so one search method runs.
    ''' Find_Type "sql" builds the condition from the form controls; "outform_in_sqlstr" uses the
    ''' text in Outform_in_Sqlstr instead.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ' Stops before any SQL is built if a status group has no box ticked.
        If Not Check_Start_Find_Condition() Then Exit Sub
        If Optdispmode_dj.Checked Then Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_mx.Checked Then Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_tj.Checked Then Find_sp_tj(Find_Type, Outform_in_Sqlstr)
    End Sub
    Private Function Check_Start_Find_Condition() As Boolean
        ' The valid/void pair and the normal/return pair each need at least one tick. With both
        ' ticked, the searches add no condition for that pair, so an empty pair is refused here.
        If Not chkzt_YXDJ.Checked And Not chkzt_ZFDJ.Checked Then

            Dim Str1 As String = "至少需要选择一个单据状态（有效、作废)！"
            MessageBox.Show(Str1, "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False
        End If
        If Not chkTH_False.Checked And Not chkTH_True.Checked Then
            Dim Str1 As String = "至少需要选择一个退货状态（正常、退货)！"
            MessageBox.Show(Str1, "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False

        End If
        Return True
    End Function
    '把文本值中的单引号转义后再放入SQL语句
    Private Function Sql_Text(ByVal Str As String) As String
        ' Doubles each single quote, e.g. O'Neil becomes O''Neil, so text typed in the filters
        ' stays inside its quoted SQL literal.
        Return Replace(Str, "'", "''")
    End Function
    ''' <summary>
    ''' Lists one row per detail line. It filters the details with their joined product data in an
    ''' inner query, joins the document header (with supplier name) as a second inner query, then
    ''' adds the header filters from the form in the outer WHERE.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim sjrk_mx_Dr As OleDbDataReader = Nothing  '记录仓库进货单明细的DR
        ' The columns that get totalled in the sum row; 重量小计 is summed only in this mode.
        Dim Dgv_hjcols() As String = {"数量", "数量2", "金额", "重量小计"}

        Dim SumCol_Text As String = "产品名称"
        Dim SqlStr_wj As String = ""
        Cursor = Cursors.WaitCursor

        Try
            ' Any other Find_Type leaves SqlStr_wj empty, so no product condition is added in this
            ' mode.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        SqlStr_wj = UC_find_windows_sp1.Get_SQLstr
                    End If
                ' Here the outside condition is placed inside the detail subquery, so it can use
                ' only the detail and product columns selected there.
                Case "outform_in_sqlstr"
                    SqlStr_wj = Outform_in_Sqlstr
            End Select

            Dim Str_zb As String = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"

            ' Joining 产品信息 inside the detail subquery lets the product filter refer to product
            ' fields such as 材质 or 品牌 directly.
            Dim Str_djmx As String = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 " _
                                     & "from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' IIf gives a Boolean, and concatenating it adds the text True or False to the SQL, so
            ' approved and unapproved documents are never mixed.
            Str_djmx = Str_djmx & " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            If SqlStr_wj <> "" Then
                Str_djmx = Str_djmx & " and (" & SqlStr_wj & ")"
            End If
            If Txtdjbh.Text <> "" Then
                Str_djmx = Str_djmx & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            End If
            Str_djmx = Str_djmx & " and  业务类型='外加工入库单'"

            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.仓库, dj.已审核,dj.作废,dj.退货,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is copied as 数量2 only to make room for the column; the loop after loading
            ' overwrites each value with the converted quantity.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单价 as 加工单价,折扣,折后单价,税率,税后单价,金额,单品重量,重量小计,批次 "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Str_djmx & ") as djmx  "
            ' Left join from details to headers. The WHERE below tests dj columns, so detail lines
            ' with no matching header drop out.
            SqlStr = SqlStr & " left join (" & Str_zb & ") as dj on djmx.[单据编号]=dj.单据编号 "

            ' The two DateTimePicker values are formatted with OC_format_DateTime and placed
            ' between the literal delimiters used in this query text.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            ' An empty box or "所有仓库" means no warehouse condition.
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Text(Me.cmbck.Text) & "'"
            If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
            If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"
            If Uc_Gys1.Getmc <> "" Then SqlStr = SqlStr & " and dj.[供应商]='" & Sql_Text(Uc_Gys1.Getmc) & "'"
            ' Both ticked adds nothing (all documents); one ticked adds the matching 作废 test.
            ' Check_Start_Find_Condition has already ruled out the case where neither is ticked.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
            ElseIf chkzt_YXDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            If chkTH_False.Checked And chkTH_True.Checked Then
            ElseIf chkTH_False.Checked Then
                SqlStr = SqlStr & " and dj.[退货]= " & False
            ElseIf chkTH_True.Checked Then
                SqlStr = SqlStr & " and dj.[退货]= " & True
            End If
            If Me.cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and dj.[经手人]= '" & Sql_Text(cmbjsr.GetGh) & "'"
            ' "所有未完成" matches every state except 已完成; any other text must match the state exactly.
            If Me.CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Text(Me.CmbDjState.Text) & "'"
                End Select
            End If
            ' Keeps each document's lines together and in 业务单据明细 id order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, sjrk_mx_Dr)
            Dt = New DataTable
            ' The table is loaded fully here, so the reader can be closed before the rows are
            ' processed.
            Dt.Load(sjrk_mx_Dr)
            sjrk_mx_Dr.Close()
            ' For each row, Cmp_DwSL_To_Dw2SL converts 数量 into the second unit using the product's
            ' 单位2 and 单位2_换算 values.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)

            Next
            ' The old binding is cleared before CLass_Dgv binds the new table.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The arguments name the 作废 and 退货 columns together with the value "true".
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            ' Column permissions are applied after binding, since rebinding recreates the grid
            ' columns.
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【外加工入库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(sjrk_mx_Dr) Then sjrk_mx_Dr.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Totals quantity and amount per product. It first writes a weight into tempval on every
    ''' 外加工入库单 header, then sums 数量*tempval and 金额*tempval per 产品编号 and joins product data onto the
    ''' totals. Example: a normal document with 10 units gives +10, a return with 4 gives -4 and a
    ''' voided document gives 0, so the product total is 6.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim sjrk_mx_Dr As OleDbDataReader = Nothing  '记录仓库进货单明细的DR
        Dim Dgv_hjcols() As String = {"数量", "数量2", "金额"}

        Dim SumCol_Text As String = "产品名称"
        Dim SqlStr_wj As String = ""
        Cursor = Cursors.WaitCursor

        Try

            ' The three UPDATEs cover separate groups (valid normal = 1, valid return = -1, void =
            ' 0) and change stored rows for every document of this type, not just those in the
            ' date range, before the SELECT reads them.
            SqlStr = "update 业务单据 set tempval=1 where 作废=false and 退货=false and 业务类型='外加工入库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=-1 where 作废=false and 退货=true and 业务类型='外加工入库单'"
            CNmain.RunSql(SqlStr)
            SqlStr = "update 业务单据 set tempval=0 where 作废=true  and 业务类型='外加工入库单'"
            CNmain.RunSql(SqlStr)

            SqlStr = "select djmx.产品编号,SUM(djmx.数量*dj.tempval) AS 数量  ,SUM(djmx.金额*dj.tempval) AS 金额"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr = SqlStr & " and dj.仓库 ='" & Sql_Text(Me.cmbck.Text) & "'"
            If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='外加工入库单'"

            ' This mode filters on the supplier number 单位编号, while Find_sp_mx compares the
            ' supplier name.
            If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Sql_Text(Uc_Gys1.GetBh) & "'"
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
            ElseIf chkzt_YXDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If chkTH_False.Checked And chkTH_True.Checked Then
            ElseIf chkTH_False.Checked Then
                SqlStr = SqlStr & " and [退货]= " & False
            ElseIf chkTH_True.Checked Then
                SqlStr = SqlStr & " and [退货]= " & True
            End If
            If Me.cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and [经手人]= '" & Sql_Text(cmbjsr.GetGh) & "'"
            If Me.CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(Me.CmbDjState.Text) & "'"
                End Select
            End If
            If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
            If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"

            ' One row per product; the header filters above decide which detail lines go into each
            ' sum.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "


            ' Product data is joined after grouping. 单位2_换算 is copied as 数量2 only to make room for
            ' the column, which the loop below fills.
            Dim sqlstr_tj As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.金额  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        SqlStr_wj = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    SqlStr_wj = Outform_in_Sqlstr
            End Select
            ' The product condition is applied to the grouped result joined with 产品信息, so it can
            ' use product fields but not document fields.
            If SqlStr_wj <> "" Then
                sqlstr_tj = sqlstr_tj & " where (" & SqlStr_wj & ")"
            End If
            sqlstr_tj = sqlstr_tj & " order by mx.[产品编号]"


            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(sqlstr_tj, sjrk_mx_Dr)
            Dt = New DataTable
            ' The reader stays open until the Finally block closes it.
            Dt.Load(sjrk_mx_Dr)

            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)

            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments are passed for the status columns, because totals rows have no 作废 or
            ' 退货 column; for the same reason no status colouring is applied in this mode.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(sjrk_mx_Dr) Then sjrk_mx_Dr.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    '根据权限，确定一些列是否显示
    Private Sub Check_Qx()
        ' The price and amount columns whose visibility depends on staff permission; the second
        ' call also hides second-unit, serial and batch columns for this document type.
        Dim neddyg_col() As String = {"成本单价", "金额", "合计金额"}

        Set_DGV_YgQx(DGV, neddyg_col, {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工入库单")
    End Sub
    ''' <summary>
    ''' Used when another part of the program shows this form as a read-only list: it hides the
    ''' search panel and all buttons in Pan_btn except view, print, multi-print, close and change.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Me.Pan_find.Visible = False
        For Each m_btn In Me.Pan_btn.Controls

            If TypeOf (m_btn) Is Button Then
                Dim tmp_button As Button = CType(m_btn, Button)

                Select Case tmp_button.Name
                    Case Me.btnlook.Name, Me.BtnPrn.Name, Me.btnprn_mult.Name, Me.Btnclose.Name, BtnChg.Name
                        tmp_button.Visible = True
                    Case Else
                        tmp_button.Visible = False
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists one row per document header. For "sql" it builds the filters from the form; otherwise
    ''' it appends the given text after the FROM clause.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ' Saved each time, even when empty, so that the remark and state change handlers repeat
        ' the search that produced the current grid.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim sjrk_mx_Dr As OleDbDataReader = Nothing  '记录仓库进货单明细的DR
        Dim Dgv_hjcols() As String = {"合计数量", "合计金额"}
        Dim SumCol_Text As String = "单据编号"
        Dim SqlStr_wj As String = ""
        Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,仓库, 已审核,作废,退货,单据状态,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量,合计金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "

            ' Only the "sql" path reads the form controls. On the other path the text of
            ' Outform_in_Sqlstr follows the join directly, so it must carry its own WHERE clause.
            If Find_Type.ToLower = "sql" Then

                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If Me.cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then SqlStr = SqlStr & " and 仓库='" & Sql_Text(Me.cmbck.Text) & "'"
                If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='外加工入库单'"

                If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Sql_Text(Uc_Gys1.GetBh) & "'"
                If cmbdjbz.Text <> "" Then SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Text(cmbdjbz.Text) & "%'"
                If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Text(txtscrwdh.Text) & "'"

                If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                ElseIf chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
                If chkTH_False.Checked And chkTH_True.Checked Then
                ElseIf chkTH_False.Checked Then
                    SqlStr = SqlStr & " and [退货]= " & False
                ElseIf chkTH_True.Checked Then
                    SqlStr = SqlStr & " and [退货]= " & True
                End If
                If Me.cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and [经手人]= '" & Sql_Text(cmbjsr.GetGh) & "'"
                If Me.CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(Me.CmbDjState.Text) & "'"
                    End Select
                End If
                ' The product filter becomes nested IN subqueries: matching products give the
                ' numbers of the detail lines that use them, which give the documents. A document
                ' shows if any of its lines matches.
                If Find_SP_Window_FLag Then SqlStr_wj = UC_find_windows_sp1.Get_SQLstr
                If SqlStr_wj <> "" Then

                    Dim str_sqlstr_sp As String = "select [产品编号] from [产品信息] where " & SqlStr_wj


                    Dim sqlstr_sp1 As String = "select [单据编号] from 业务单据明细 where [产品编号] in " & "(" & str_sqlstr_sp & ") and 业务类型='外加工入库单'"

                    SqlStr = SqlStr & " and [单据编号] in " & "(" & sqlstr_sp1 & ")"
                End If
            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If
            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, sjrk_mx_Dr)


            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' This mode passes the open reader to CLass_Dgv, and OC_SQLreader_fill_DT loads it
            ' into Dt instead of loading it here.
            CLass_Dgv.T_SQLreader = sjrk_mx_Dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "退货", "true")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "退货")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【外加工入库单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the reader whichever path ended the search, including after an exception.
            If Not IsNothing(sjrk_mx_Dr) Then sjrk_mx_Dr.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' Opens the column settings at the mouse position for the current mode's layout key;
        ' Check_Qx runs afterwards so hidden permission columns do not reappear.
        Dim dgvmenu As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        dgvmenu.Left = MousePosition.X
        dgvmenu.Top = MousePosition.Y
        dgvmenu.ShowDialog()
        dgvmenu.Dispose()
        Check_Qx()

    End Sub
    ''' <summary>
    ''' Opens the current row's document read-only. It needs a current row and refuses totals mode.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' A 单据编号 that contains "合计" is treated as a total line, not a document.
        If Djbh.IndexOf("合计") >= 0 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Ywdj_Look_DJ(Djbh, "外加工入库单", False, "", False)

    End Sub
    ''' <summary>
    ''' Both radio handlers fire when the type switches, but only the newly checked one searches, so
    ''' a switch runs one search. The Visible test skips searching while the form loads.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked Then
            Find_sp("sql")
        End If
    End Sub


    ''' <summary>
    ''' Changing the display mode re-runs the search right away, so the grid always matches the
    ''' chosen mode.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then Find_sp("sql")
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then Find_sp("sql")
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then Find_sp("sql")
    End Sub

    Private Sub btndelydd_Click(sender As Object, e As System.EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub
        ' Asks for confirmation before checking whether any rows are selected.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim select_billnos() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", select_billnos, False, False, True, False) Then
            ' Deletes the selected pending documents through the shared Ywdj_Del routine, then
            ' renumbers the rows and searches again.
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(select_billnos, "外加工入库单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()

            MsgBox("删除操作完成！", MsgBoxStyle.Information)

            Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub


    ''' <summary>
    ''' Undoes the void of the first selected document only; Check_JZ_Date on its date can stop the
    ''' action.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        ' A new document form is created only to run its Dj_CXZF method and is disposed
        ' afterwards; the grid refreshes only when the call reports success.
        Dim frm As New frmyw_wjgrkd(True)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        If frm.Dj_CXZF(Select_djbh(0)) Then Find_sp("sql")
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Voids the first selected document under the same date check, refreshing only on success.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim frm As New frmyw_wjgrkd(True)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        If frm.Dj_ZF(Select_djbh(0)) Then
            Find_sp("sql")
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a layout key per display mode, e.g. Me.Name &amp; "." &amp; DGV.Name &amp; ".明细" for
    ''' detail mode, so each mode keeps its own saved columns for printing and settings. Returns an
    ''' empty string if no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Totals rows stand for products, not documents, so every document action is refused in that
    ''' mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Multi-document printing for this type opens its own dialog and does not use the grid
    ''' selection.
    ''' </summary>
    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim FRM As New Frmprndj_mult("外加工入库单")
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub

    ''' <summary>
    ''' Approves the selected documents one at a time, each through a new document form. The loop
    ''' stops at the first failure; documents approved before it stay approved, and the grid is
    ''' refreshed in every case.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim select_billnos() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", select_billnos, False, False, True, False) Then
            For i As Integer = 0 To select_billnos.GetUpperBound(0)
                Dim frm As New frmyw_wjgrkd(True)

                If Not frm.DJ_SH(select_billnos(i), True, True, True) Then
                    frm.Dispose()
                    Exit For
                End If
                frm.Dispose()


            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Undoes approval for each selected document in turn, with the same stop-at-first-failure rule
    ''' and a refresh afterwards.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim select_billnos() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", select_billnos, False, False, True, False) Then
            For i As Integer = 0 To select_billnos.GetUpperBound(0)
                Dim frm As New frmyw_wjgrkd(True)

                If Not frm.DJ_CxSH(select_billnos(i), False) Then
                    frm.Dispose()
                    Exit For
                End If
                frm.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' The change actions are offered as a context menu at the mouse position.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Every selected document's date must pass Check_JZ_Date; one failure cancels the change for
    ''' all of them.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next

        If Chg_Djbz_Window(Select_djbh, "外加工入库单") Then
            ' The saved outside condition is reused only in document mode, where Find_sp_hz stored
            ' it; otherwise the form's own filters are used.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the remark change, but it opens the state change window for the selected
    ''' documents.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next

        If Chg_DjZT_Window(Select_djbh, "外加工入库单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If

    End Sub

    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        ' Fills the task number filter from the picker for 生产任务单.
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' Opens the staff picker starting from the current handler and writes the chosen number
        ' back into cmbjsr.
        cmbjsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh))

    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-click handling for the grid is passed to the shared routine along with this
            ' document type.
            proc_dgv_mouse_right(sender, e, MousePosition, "外加工入库单")
        End If
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Column header clicks go to CLass_Dgv, which keeps the sort together with its data table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' Opens the main window's entry form for a new 外加工入库单.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库()
    End Sub

    Private Sub btnaddth_Click(sender As Object, e As EventArgs) Handles btnaddth.Click
        ' Opens the main window's entry form for a return of this document type.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库退货()
    End Sub
End Class
