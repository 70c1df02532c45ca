' A search window over stored 形态转换单 documents. The user sets dates, warehouse, number, status,
' remark, staff and optional product filters. Find_sp turns these into an OleDb SQL string and
' fills DGV in one of three layouts, chosen by the Optdispmode radio buttons: document headers,
' detail lines, or per-product totals. Every result passes through CLass_Dgv, which loads the
' DataTable, appends a sum row and binds the grid. Cur_Find_DJ_TYPE and Set_Window_Work_State
' decide which action buttons appear; in the "单选" state the window works as a picker that fills
' Select_djbh and Select_rq and closes with OK. Delete, audit, void and change actions work on the
' selected rows and then rerun the search.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu
Public Class frmyw_xtzhd_find
    ''' <summary>
    ''' One helper instance serves every search. Each Find_sp_* reassigns its T_ settings before
    ''' binding, and header clicks send sorting back to it, so it always holds the state of the last
    ''' result shown.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Shared by the search methods. In Find_sp_tj it holds the inner grouped query that Sqlstr_dj
    ''' wraps.
    ''' </summary>
    Private SqlStr As String
    ''' <summary>
    ''' Replaced by a new DataTable on every search before it is handed to CLass_Dgv.
    ''' </summary>
    Dim Dt As New DataTable
    '66666设置可用的 bindingsource,dgv,sumcol_text,sumcol_hjcols
    Public Select_djbh() As String
    ''' <summary>
    ''' Dates parallel to Select_djbh. They are passed to Check_JZ_Date before a document is voided
    ''' or changed.
    ''' </summary>
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd. The setter compares it only against
    ''' optdjtype_zsd.Name, so any other value gets the second button set.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State. While it is "单选", every assignment to Cur_Find_DJ_TYPE hides
    ''' the editing buttons. The empty default means normal browsing.
    ''' </summary>
    Private Work_State_str As String = ""
    ''' <summary>
    ''' Controls whether the product filter panel is visible and, on the "sql" path, whether its
    ''' condition joins the query. Change it through Find_SP_Window_FLag_SetAndRet so the layout
    ''' follows.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' The external condition last passed to Find_sp_hz. Every call to Find_sp_hz overwrites it,
    ''' and a plain "sql" search resets it to "". The change handlers use it to rerun an externally
    ''' filtered list with the same condition.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' The view permission is checked before any setup. On failure Close is called and the
    ''' constructor stops.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        '先检查权限，再进行窗体设置
        If Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Assigns the flag to itself through the property, which reapplies the filter panel layout
    ''' each time the window is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Find_SP_Window_FLag_SetAndRet = Me.Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Toggles the product filter panel. Going through the property updates the button text and
    ''' panel height in one step.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Me.Find_SP_Window_FLag_SetAndRet = Not Me.Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' The setter stores the flag and then calls Find_SP_Windows_Disp, so the button caption,
    ''' control visibility and Pan_find height always match the flag.
    ''' </summary>
    Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Me.Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Me.Find_SP_Window_FLag = value
            Me.Find_SP_Windows_Disp()
        End Set
    End Property
    ''' <summary>
    ''' Keeps Pan_find tall enough to show the whole product filter control whenever that control
    ''' changes size. This runs even while the control is hidden.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Me.Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' When hidden, Pan_find shrinks to the height of Pandj. When shown, it reaches the bottom edge
    ''' of the filter control.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Me.Find_SP_Window_FLag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Me.Pan_find.Height = Me.Pandj.Height
        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub
    ''' <summary>
    ''' The setter arranges the action buttons for the chosen document kind. optdjtype_zsd offers
    ''' void and undo-void, each enabled by the 作废 permission, plus undo-audit when permitted; the
    ''' other kind offers delete and audit. The picker-state override at the end runs last, so
    ''' Work_State_str must be set before this property is assigned.
    ''' </summary>
    Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                Me.btndelydd.Visible = False
                Me.BtnDjsh.Visible = False
                Me.btndj_cxzf.Visible = True
                Me.btndj_zf.Visible = True
                Me.btndj_cxzf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_正式单_作废", False, "")
                Me.btndj_zf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_正式单_作废", False, "")
                Me.BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_存为待审核单", False, "")
            Else
                Me.btndelydd.Visible = True
                Me.BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_存为正式单", False, "")
                Me.btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_待审核单_删除", False, "")
                Me.btndj_cxzf.Visible = False
                Me.btndj_zf.Visible = False
                Me.BtnCxsh.Visible = False
            End If
            ' Picker mode hides every editing button, whichever document kind was chosen above.
            If Me.Work_State_str = "单选" Then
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
    ''' Called by the opener to pick a mode. "单选" shows the select button and turns on full-row
    ''' selection so that SelectedRows is filled for Ret_djbh. It then reassigns Cur_Find_DJ_TYPE so
    ''' the button visibility reflects the new state. It returns True in every case.
    ''' </summary>
    Function Set_Window_Work_State(_Work_State_str As String) As Boolean
        Me.Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                Me.BtnSelect_djbh.Visible = True
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                Me.BtnSelect_djbh.Visible = False
        End Select
        Me.Cur_Find_DJ_TYPE = optdjtype_zsd.Name  '默认正式单，表格右键菜单
        Return True
    End Function
    ''' <summary>
    ''' Enter moves focus to the next control in tab order, wrapping at the end, so the filters can
    ''' be filled from the keyboard.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles Txtdjbh.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, cmbck.KeyDown, CmbDjState.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, cmbdjbz.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Sets the default document kind and the shared report date range, then fills the warehouse,
    ''' product-filter, status, remark, department and employee lists.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Cur_Find_DJ_TYPE = optdjtype_zsd.Name '默认正式单，表格右键菜单
        Me.DTPrq1.Value = Get_ReportFind_Start_Date()
        Me.DTPrq2.Value = Get_ReportFind_End_Date()
        Call Fill_Ck(cmbck, "形态转换单", True, True)
        Call Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
        Call Fill_DjState(Me.CmbDjState, True)
        Call Fill_Ywdjbz(Me.cmbdjbz)
        '填充员工部门
        cmbyg_type.Items.Add("经手人")
        cmbyg_type.Items.Add("制单人")
        cmbyg_type.Items.Add("审核人")
        cmbyg_type.Text = "制单人"
        Call Fill_Bm(cmbyg_bm, True)
        cmbyg_gh.Fill_Val(SysVal_Yginfo, False)

    End Sub
    
    ''' <summary>
    ''' The select button and a grid double-click share this handler. Picker mode returns the
    ''' selection with OK; otherwise the current document is opened. Both are refused in the totals
    ''' layout.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub
        '单选模式，检查单据权限
        If Me.BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then Me.DialogResult = DialogResult.OK
        Else
            '查看模式
            btnlook_Click(Me.DGV, e)
        End If
    End Sub
    ''' <summary>
    ''' Enter returns the selection only in picker mode; otherwise the key is ignored here.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid. With no selected rows it uses the current
    ''' row. Otherwise it collects each selected row whose 日期 holds a date and skips the rest.
    ''' Example: three rows selected and one has no date, so m ends at 1 and both arrays hold 2
    ''' entries. It returns False with a message when nothing usable is found.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim i, m As Integer
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row without a valid date returns False without a message. Select_djbh is
            ' left as a single "" and Select_rq keeps its earlier contents.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then Return False
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString()
            ReDim Select_rq(0)
            Select_rq(0) = CDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)
        Else
            m = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then
                    m = m + 1
                    ReDim Preserve Select_djbh(m)
                    Select_djbh(m) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString()
                    ReDim Preserve Select_rq(m)
                    Select_rq(m) = CDate(DGV.SelectedRows(i).Cells("日期").Value)
                End If
            Next
            If m = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True

    End Function
    ''' <summary>
    ''' Prints the grid, with a layout-specific name taken from Get_Tab_Dgv_Name.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim frmprndgv As New frmprndgv(Me.DGV, Me.Get_Tab_Dgv_Name, "形态转换单", "")
        If frmprndgv Is Nothing OrElse frmprndgv.IsDisposed = True Then Exit Sub
        frmprndgv.ShowDialog()
        frmprndgv.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Me.Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" builds the filters from the window's controls. "outform_in_sqlstr" uses the
    ''' supplied condition instead. The checked layout radio button chooses which search runs; if
    ''' none is checked, no search runs.
    ''' </summary>
    Sub Find_sp(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        If Check_Start_Find_Condition() = False Then Exit Sub
        If Optdispmode_dj.Checked = True Then Call Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_mx.Checked = True Then Call Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_tj.Checked = True Then Call Find_sp_tj(Find_Type, Outform_in_Sqlstr)
    End Sub
    ''' <summary>
    ''' Requires at least one of the valid and void boxes. When both are ticked, no 作废 filter is
    ''' added.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If Me.chkzt_YXDJ.Checked = False And Me.chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Detail layout. An inner query selects the detail lines joined to 产品信息, filtered by audited
    ''' flag, product condition, number and type. The outer query joins each line to its header for
    ''' date, warehouse, status, remark and staff filters. Any Find_Type other than the two known
    ''' values leaves the product condition empty.
    ''' </summary>
    Private Sub Find_sp_mx(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim Col_HjXj_Text As String = "产品名称"
        Dim Col_HjXj_hjcols() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim Sqlstr_sp As String = "", Sqlstr_dj As String
        Dim i As Integer
        Dim reader As OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Sqlstr_sp = Me.UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sqlstr_sp = Outform_in_Sqlstr
            End Select

            Sqlstr_dj = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" _
                       & " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' Concatenating the Boolean from IIf writes the literal True or False, which picks
            ' audited or pending documents according to the document-kind radio button.
            Sqlstr_dj = Sqlstr_dj & " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            ' The product condition refers to 产品信息 columns, which exist only inside this inner
            ' query, so it is applied here rather than outside.
            If Sqlstr_sp <> "" Then Sqlstr_dj = Sqlstr_dj & " and (" & Sqlstr_sp & ")"
            If Me.Txtdjbh.Text <> "" Then Sqlstr_dj = Sqlstr_dj & " and [单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'"
            Sqlstr_dj = Sqlstr_dj & " and  业务类型='形态转换单'"

            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 as 数量2 only creates a column to hold the second-unit quantity, which the loop
            ' below overwrites.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单品重量,重量小计,成本单价,成本金额,批次 "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Sqlstr_dj & ") as djmx  "
            SqlStr = SqlStr & " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "

            ' The date range comes from the two pickers, formatted with OC_format_DateTime, and
            ' between includes both ends.
            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Replace(Me.cmbdjbz.Text, "'", "''") & "%'"
            End If
            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Replace(Me.cmbck.Text, "'", "''") & "'"
            End If
            ' The empty first branch means that with both boxes ticked, rows are not filtered on
            ' 作废.
            If Me.chkzt_YXDJ.Checked = True And Me.chkzt_ZFDJ.Checked = True Then
            ElseIf Me.chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & CStr(False)
            ElseIf Me.chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & CStr(True)
            End If

            '用户选择
            If Me.cmbyg_gh.GetGh <> "" Then
                SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "]= '" & Replace(Me.cmbyg_gh.GetGh, "'", "''") & "'"
            ElseIf Me.cmbyg_bm.Text <> "" And Me.cmbyg_bm.Text <> "所有" Then
                SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & Replace(Me.cmbyg_bm.Text, "'", "''") & "')"
            End If

            ' "所有未完成" keeps every state except 已完成; any other text must match the state exactly.
            If Me.CmbDjState.Text <> "" Then
                Select Case Me.CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Replace(Me.CmbDjState.Text, "'", "''") & "'"
                End Select
            End If

            ' Sorting by document number and then line id keeps each document's lines together in
            ' entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, reader)
            Dt = New DataTable

            ' The reader is drained into Dt and closed at once; the Finally block closes it again
            ' if it is still set.
            Dt.Load(reader)
            reader.Close()

            ' Replaces the 数量2 placeholder with the quantity converted to the second unit for each
            ' row. A null 数量 makes CDec throw, and the Catch block reports it.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            ' The old binding is cleared before the helper rebinds the grid to the new table.
            Me.DGV.DataSource = Nothing
            ' The helper receives the table, the grid, the 产品名称 column and the columns to total,
            ' then adds the sum row, binds the grid and colours rows by 作废.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = Col_HjXj_Text
            CLass_Dgv.T_Sumcol_hjcols = Col_HjXj_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Runs after binding because it hides columns of the grid that was just bound.
            Call Check_Qx()
            Exit Sub
        Catch ex As Exception
            MsgBox("查找【形态转换单】出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly)
        Finally
            If IsNothing(reader) = False Then reader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try

    End Sub
    ''' <summary>
    ''' Totals layout, one row per product. The inner query sums quantity, cost and weight per 产品编号
    ''' under the header filters. The outer query joins 产品信息 and applies the product condition,
    ''' because those columns exist only there. The rows carry no document numbers, which is why
    ''' Check_Btn_Allow refuses document actions in this layout.
    ''' </summary>
    Private Sub Find_sp_tj(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim Col_HjXj_Text As String = "产品名称"
        Dim Col_HjXj_hjcols() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim Sqlstr_sp As String = "", Sqlstr_dj As String
        Dim i As Integer
        Dim reader As OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.成本金额) AS 成本金额,SUM(djmx.重量小计) AS 重量小计"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Replace(Me.cmbck.Text, "'", "''") & "'"
            End If
            If Me.Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'"
            End If
            ' The audited-flag filter is the same as in the other layouts, so the totals cover the
            ' same documents the header layout would list.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='形态转换单'"
            If Me.chkzt_YXDJ.Checked = True And Me.chkzt_ZFDJ.Checked = True Then
            ElseIf Me.chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and [作废]= " & CStr(False)
            ElseIf Me.chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and [作废]= " & CStr(True)
            End If
            If Me.cmbyg_gh.GetGh <> "" Then
                SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "]= '" & Replace(Me.cmbyg_gh.GetGh, "'", "''") & "'"
            ElseIf Me.cmbyg_bm.Text <> "" And Me.cmbyg_bm.Text <> "所有" Then
                SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & Replace(Me.cmbyg_bm.Text, "'", "''") & "')"
            End If
            If Me.CmbDjState.Text <> "" Then
                Select Case Me.CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Replace(Me.CmbDjState.Text, "'", "''") & "'"
                End Select
            End If
            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Replace(Me.cmbdjbz.Text, "'", "''") & "%'"
            End If
            ' Grouping on 产品编号 alone merges every matching document into one total per product.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 as 数量2 only reserves the column; the loop below fills it with the converted
            ' quantity.
            Sqlstr_dj = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计  from (" & SqlStr.ToString & ")  " _
                & " mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Sqlstr_sp = Me.UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sqlstr_sp = Outform_in_Sqlstr
            End Select
            ' A WHERE clause is added only when a product condition exists, because the outer
            ' query has no other filters.
            If Sqlstr_sp <> "" Then Sqlstr_dj = Sqlstr_dj & " where (" & Sqlstr_sp & ")"
            Sqlstr_dj = Sqlstr_dj & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Sqlstr_dj.ToString, reader)
            Dt = New DataTable

            Dt.Load(reader)
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next

            Me.DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = Col_HjXj_Text
            CLass_Dgv.T_Sumcol_hjcols = Col_HjXj_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name()
            ' No 作废 column exists in this layout, so the sum row gets empty arguments and no void
            ' colouring is applied.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Call Check_Qx()

            Exit Sub

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly)
        Finally
            If IsNothing(reader) = False Then reader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Hides cost columns according to employee permissions and the second-unit, serial and batch
    ''' columns according to settings for this document type. It runs after every bind and after the
    ''' grid settings dialog.
    ''' </summary>
    Private Sub Check_Qx()
        Call Set_DGV_YgQx(Me.DGV, {"成本单价", "成本金额", "合计成本金额", "合计金额"}, New String() {})
        Call Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "形态转换单")
    End Sub

    ''' <summary>
    ''' Switches the window to a browse-only state: the filter panel is hidden, and in Pan_btn only
    ''' look, print, multi-print, close and change stay visible. The empty Case arms fall through to
    ''' the line that shows the button.
    ''' </summary>
    Sub close_Fun_Btn()
        Me.Pan_find.Visible = False
        For Each con In Me.Pan_btn.Controls
            If TypeOf con Is Button Then
                Dim bt = DirectCast(con, Button)
                Dim btname As String
                btname = bt.Name
                Select Case btname
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name
                    Case Btnclose.Name, BtnChg.Name
                    Case Else
                        bt.Visible = False
                        Continue For
                End Select

                bt.Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Header layout, one row per document. On the "sql" path the WHERE clause is built from the
    ''' controls. Otherwise Outform_in_Sqlstr is appended straight after FROM, so the caller's text
    ''' must begin with its own where.
    ''' </summary>
    Sub Find_sp_hz(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Me._Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Sqlstr_sp As String = "", sqlstr_dj, sqlstr_kc As String
        Dim Col_HjXj_Text As String = "单据编号"
        Dim Col_HjXj_hjcols() As String = {"合计数量", "合计重量", "合计成本金额"}
        Dim reader As OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try

            '查询控件条件
            SqlStr = "select  单据编号, 日期,已审核,作废,单据状态,仓库"
            SqlStr = SqlStr & " ,合计数量,合计重量,合计成本金额,单据备注,经手人,制单人,审核人,审核日期,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据   "

            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If Me.cmbck.Text <> "" And Me.cmbck.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [仓库]='" & Replace(Me.cmbck.Text, "'", "''") & "'"
                End If
                If Me.Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Replace(Me.Txtdjbh.Text, "'", "''") & "%'"
                End If

                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='形态转换单'"
                If Me.chkzt_YXDJ.Checked = True And Me.chkzt_ZFDJ.Checked = True Then
                ElseIf Me.chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(False)
                ElseIf Me.chkzt_ZFDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & CStr(True)
                End If

                If Me.cmbyg_gh.GetGh <> "" Then
                    SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "]= '" & Replace(Me.cmbyg_gh.GetGh, "'", "''") & "'"
                ElseIf Me.cmbyg_bm.Text <> "" And Me.cmbyg_bm.Text <> "所有" Then
                    SqlStr = SqlStr & " and [" & Me.cmbyg_type.Text & "] in (select 工号 from 员工信息 where 学历='" & Replace(Me.cmbyg_bm.Text, "'", "''") & "')"
                End If

                If Me.CmbDjState.Text <> "" Then
                    Select Case Me.CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Replace(Me.CmbDjState.Text, "'", "''") & "'"
                    End Select
                End If
                If Me.cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & Replace(Me.cmbdjbz.Text, "'", "''") & "%'"
                End If

                If Me.Find_SP_Window_FLag Then
                    Sqlstr_sp = Me.UC_find_windows_sp1.Get_SQLstr()
                End If
                If Sqlstr_sp <> "" Then
                    ' The product condition becomes nested subqueries: matching product numbers,
                    ' then the document numbers whose detail lines contain them, so a document is
                    ' listed if any of its lines matches.
                    sqlstr_kc = "select [产品编号] from [产品信息] where " & Sqlstr_sp
                    sqlstr_dj = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sqlstr_kc & ") and 业务类型='形态转换单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & sqlstr_dj & ")"

                End If
            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If
            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, reader)
            Dt = New DataTable

            ' Unlike the other layouts, this one hands the open reader to the helper, and
            ' OC_SQLreader_fill_DT loads Dt before the sum row is added.
            Me.DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = reader
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = Col_HjXj_Text
            CLass_Dgv.T_Sumcol_hjcols = Col_HjXj_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Call Check_Qx()
            Exit Sub

        Catch ex As Exception
            MsgBox("查找【形态转换单】出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly)
        Finally
            If IsNothing(reader) = False Then reader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try

    End Sub
    ''' <summary>
    ''' Sorting is left to the helper, which owns the bound table and its sum row.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the grid settings dialog at the mouse, keyed by the current layout name. Check_Qx runs
    ''' afterwards so permission-hidden columns stay hidden.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim frm As New frmDgvMenu(Me, Me.DGV, Me.Get_Tab_Dgv_Name, Nothing, Nothing)
        frm.Left = MousePosition.X
        frm.Top = MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()
        Call Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens the document in the current row by its 单据编号. Refused in the totals layout.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim djbh As String
        djbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Call Ywdj_Look_DJ(djbh, "形态转换单", False, "", False)

    End Sub

    ''' <summary>
    ''' Both radio handlers fire when the choice moves. Each searches only when its own button
    ''' became checked and the form is visible, so one switch runs one search and the defaults set
    ''' while loading run none.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Me.Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_zsd.Checked = True Then Call Find_sp("sql")
    End Sub
    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Me.Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_ydd.Checked = True Then Call Find_sp("sql")
    End Sub

    ''' <summary>
    ''' The layout handlers follow the same rule: one search per switch, and none before the form is
    ''' visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = True And Optdispmode_dj.Checked = True Then Call Find_sp("sql")
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked = True Then Call Find_sp("sql")
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked = True Then Call Find_sp("sql")
    End Sub


    ''' <summary>
    ''' Asks for confirmation before reading the selection, so the "nothing selected" message can
    ''' come after the user confirms. After deleting, the row numbers are rewritten and the search
    ''' runs again.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        Dim djbh() As String
        Dim t As Boolean
        If Check_Btn_Allow() = False Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", vbYesNo) = vbNo Then Exit Sub
        ' Starts with an empty array for Select_Dgv_Rows to fill.
        ReDim djbh(-1)
        t = Select_Dgv_Rows(Me.DGV, "单据编号", djbh, False, False, True, False)
        If t = True Then
            Call Ywdj_Del(djbh, "形态转换单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", vbInformation)
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If

    End Sub

    ''' <summary>
    ''' Undoes a void for the first selected document only. The closing-date check runs first, a
    ''' hidden frmyw_xtzhd performs the undo, and the list refreshes on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim frm As New frmyw_xtzhd(True)
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub

        If frm.Dj_CXZF(Select_djbh(0)) = True Then
            Call Find_sp("sql")
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Voids the first selected document in the same way: closing-date check, a hidden editor
    ''' instance, then a refresh on success.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim frm As New frmyw_xtzhd(True)
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub

        If frm.Dj_ZF(Select_djbh(0)) = True Then
            Call Find_sp("sql")
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Key used for saved column settings, printing and the settings dialog, one per layout.
    ''' Example: a form named F with grid G in the detail layout gives "F.G.明细"; with no layout
    ''' checked it returns "".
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
    ''' Rows in the totals layout are products, not documents, so every document action calls this
    ''' first and stops here.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        ''汇总状态不能做操作
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function
    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim frm As New Frmprndj_mult("形态转换单")
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Audits each selected document with a fresh hidden editor. It stops at the first failure, and
    ''' documents audited before it stay audited. The list refreshes afterwards either way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        Dim djbh() As String
        Dim i As Integer
        Dim frm As frmyw_xtzhd
        If Check_Btn_Allow() = False Then Exit Sub
        ReDim djbh(-1)
        If Select_Dgv_Rows(Me.DGV, "单据编号", djbh, False, False, True, False) = True Then
            For i = 0 To djbh.GetUpperBound(0)
                frm = New frmyw_xtzhd(True)
                If frm.DJ_SH(djbh(i), True, True, True) = False Then frm.Dispose() : Exit For
                frm.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")

        End If
    End Sub
    ''' <summary>
    ''' Undoes the audit of each selected document, stopping at the first failure, then refreshes
    ''' the list.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        Dim djbh() As String
        Dim i As Integer
        Dim frm As frmyw_xtzhd
        If Check_Btn_Allow() = False Then Exit Sub
        ReDim djbh(-1)
        If Select_Dgv_Rows(Me.DGV, "单据编号", djbh, False, False, True, False) = True Then
            For i = 0 To djbh.GetUpperBound(0)
                frm = New frmyw_xtzhd(True)
                If frm.DJ_CxSH(djbh(i), False) = False Then frm.Dispose() : Exit For
                frm.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")

        End If

    End Sub
    ''' <summary>
    ''' Shows the change menu at the mouse position.
    ''' </summary>
    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        Me.ContextMenuStrip更改.Show(MousePosition)
    End Sub
    ''' <summary>
    ''' Every selected date must pass the closing check, or nothing is changed. After a change, the
    ''' saved external condition is reused only in the header layout when one exists; otherwise a
    ''' normal search runs.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim i As Integer
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next
        If Chg_Djbz_Window(Me.Select_djbh, "形态转换单") = True Then If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then Call Find_sp("sql") Else Call Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
    End Sub
    ''' <summary>
    ''' Same flow as the remark change, applied to document state.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim i As Integer
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next
        If Chg_DjZT_Window(Me.Select_djbh, "形态转换单") = True Then If Me._Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then Call Find_sp("sql") Else Call Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
    End Sub

    ''' <summary>
    ''' Opens the employee picker seeded with the current number and stores the result.
    ''' </summary>
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        cmbyg_gh.SetGh(Select_gh(cmbyg_gh.GetGh))
    End Sub

    ''' <summary>
    ''' Right-click passes the grid and mouse position to the shared context-menu handler for this
    ''' document type.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call proc_dgv_mouse_right(sender, e, MousePosition, "形态转换单")
        End If
    End Sub

    ''' <summary>
    ''' Opens a new 形态转换单 entry through the main menu routine.
    ''' </summary>
    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        Menu_产品形态转换()
    End Sub
End Class
