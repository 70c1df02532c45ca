' Searches the stored '生产验收单' business documents and shows them in DGV in one of three layouts:
' one row per document, one row per detail line, or totals per product. Find_sp first requires at
' least one void-state box to be ticked, then runs the search matching whichever display-mode
' radio is checked. Each search builds SQL text from the filter controls, runs it through
' CNmain.RunSql and passes the resulting DataTable to the shared CLass_Dgv, which adds a sum row
' and binds the grid; Check_Qx then adjusts columns. Cur_Find_DJ_TYPE and Set_Window_Work_State
' decide which action buttons appear, and in "单选" mode the picked numbers are returned through
' Select_djbh with DialogResult OK. Each action button collects rows through Ret_djbh or
' Select_Dgv_Rows, calls a helper, and then searches again.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

Public Class frmyw_scrkys_find
    ''' <summary>
    ''' Shared by all three searches and by header-click sorting; each search sets every property it
    ''' needs before binding, so the most recent search decides its state.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the most recently built query text; in the per-product search it is the inner grouped
    ''' query that M_SqlStr wraps.
    ''' </summary>
    Dim SqlStr As String
    ''' <summary>
    ''' A new DataTable replaces this one on every search, so nothing from an earlier result remains
    ''' in it.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh; a caller using "单选" mode reads it after the dialog returns OK. Select_rq
    ''' below is kept index-aligned with it.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Document dates matching Select_djbh by index; the void and change actions pass them to
    ''' Check_JZ_Date before they modify anything.
    ''' </summary>
    Dim Select_rq() As DateTime
    ''' <summary>
    ''' Holds the Name of one of the two document-type radios and is compared against
    ''' optdjtype_zsd.Name, never against the Checked state.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Written by Set_Window_Work_State; the Cur_Find_DJ_TYPE setter reads it, so it must be
    ''' assigned before that setter runs.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' True while the product filter panel is shown; in "sql" searches only a true value lets the
    ''' panel's SQL condition into the query.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Find_sp_hz overwrites this on every call, so an ordinary "sql" search resets it to empty.
    ''' The two change-menu handlers use it to repeat an outside filter.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("生产验收单_查看单据", True, "") = False Then
            Me.Close()
        Else

        End If
    End Sub
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Assigning the flag to itself through the property reruns Find_SP_Windows_Disp, so the
        ' button text and panel height are reapplied each time the form is activated.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Going through the property rather than the field makes the toggle redraw the panel
        ' immediately.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            ' The setter always redraws, even when the new value equals the old one; Activated
            ' relies on this.
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Stretches Pan_find down to the filter control's bottom edge, e.g. Top 40 and Height 120
        ' give a height of 160.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    Private Sub Find_SP_Windows_Disp()
        ' Collapsed, the search panel takes Pandj's height; expanded, it reaches the bottom of the
        ' product filter control.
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
    ''' Setting this re-derives button visibility and enablement from the type and from
    ''' OC_Check_Ygqx results. The 正式单 branch shows void/unvoid and the 存为待审核单 button, and the other
    ''' branch shows delete and approve.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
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
                ' Both void buttons use the same permission key, so they are enabled or disabled
                ' together.
                btndj_cxzf.Enabled = OC_Check_Ygqx("生产验收单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("生产验收单_正式单_作废", False, "")
                BtnCxsh.Visible = OC_Check_Ygqx("生产验收单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("生产验收单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("生产验收单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            ' This runs after the type branch so that in "单选" mode every action button is hidden
            ' whichever type is chosen; moving it above would let the branch show them again.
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
    ''' Call this before the form is shown. It always returns True, and it re-applies
    ''' Cur_Find_DJ_TYPE as the 正式单 type so that the button rules take the new state into account;
    ''' it does not change the radios.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Full-row selection fills DGV.SelectedRows, which Ret_djbh reads first.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False

        End Select
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles Txtdjbh.KeyDown, CmbDjState.KeyDown,
                chkyxrq.KeyDown,
    DTPrq1.KeyDown, DTPrq2.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown,
    Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown,
    chkzt_YXDJ.KeyDown,
    chkzt_ZFDJ.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown
        ' Enter behaves like Tab: it moves forward to the next tab-stop control, searching nested
        ' controls and wrapping at the end.
        If e.KeyCode = Keys.Enter Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The type is set before any search can run; loading itself does not search, because the
        ' radio handlers search only while the form is visible.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        dtpjhrq1.Value = Get_ReportFind_Start_Date()
        dtpjhrq2.Value = Get_ReportFind_End_Date()
        Fill_DjState(CmbDjState, True)
        Uc_Gys1.Fill_Val()
        cmbjsr.Fill_Val(SysVal_Yginfo, False)
    End Sub


    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' Passes the current 工号 to Select_gh and writes back whatever it returns.
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh()))
    End Sub
    ''' <summary>
    ''' Grid double-click shares this handler. In "单选" mode it returns the selection and ends the
    ''' dialog by setting DialogResult; otherwise it opens the current row. Check_Btn_Allow blocks
    ''' both in per-product mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub

    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the grid does something only in "单选" mode; otherwise the key is left to the
            ' grid.
            If BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the selected rows when there are any, and otherwise falls back to the current row. Rows
    ''' whose 日期 cell is not a date are skipped. Example: of three selected rows, if the second has
    ''' no date, j ends at 1 and both arrays get two entries.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim i, j As Integer
        If DGV.SelectedRows.Count = 0 Then
            ' Reset to one empty entry before the checks, so an early False leaves Select_djbh as
            ' {""} while Select_rq keeps its earlier contents.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row without a valid date is rejected silently, with no message.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then
                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' j is the index of the last accepted row. ReDim Preserve grows both arrays in step,
            ' and the first ReDim to (0) also cuts off any longer earlier contents.
            j = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then
                    Continue For
                End If
                j = j + 1
                ReDim Preserve Select_djbh(j)
                Select_djbh(j) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(j)
                Select_rq(j) = DGV.SelectedRows(i).Cells("日期").Value
            Next
            ' Every selected row was skipped, so nothing usable was picked.
            If j = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print form receives the grid and the layout key for the current display mode.
        Dim frmPrn As New frmPrndgv(DGV, Get_Tab_Dgv_Name(), "生产验收单", "")
        ' Covers a print form that disposed itself while being constructed.
        If frmPrn Is Nothing OrElse frmPrn.IsDisposed = True Then
            Exit Sub
        End If
        frmPrn.ShowDialog()
        frmPrn.Dispose()
    End Sub
    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub
    ''' <summary>
    ''' With "sql" the filters come from the on-screen controls; with "outform_in_sqlstr" the
    ''' caller's text is used instead. If no display-mode radio is checked, nothing runs.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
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
        ' Both boxes unticked could match no document, so the search stops here; the builders
        ' below therefore only have to handle one or both boxes ticked.
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The detail-line search. The inner selectsql filters detail rows by 已审核, product condition,
    ''' document number and business type; the outer query joins a header subquery and applies the
    ''' date, handler, supplier, void, state and order filters to it.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim MyDR As OleDb.OleDbDataReader
        Dim i As Integer
        Dim SumCol_Text As String = "产品名称"
        Dim Sumcol_hjcols() As String = {"总数量", "总数量2", "不合格数量", "不合格数量2", "合格数量", "合格数量2", "金额"}
        Dim Main_Find_sql_wh As String = ""
        MyDR = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            ' ToLower makes the mode name case-insensitive; any other value leaves the product
            ' condition empty.
            Select Case Find_Type.ToLower()
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Main_Find_sql_wh = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Main_Find_sql_wh = Outform_in_Sqlstr
            End Select
            Dim selectstr_zb As String
            selectstr_zb = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"
            Dim selectsql As String
            selectsql = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' The Boolean chosen by IIf is concatenated as its text, "True" or "False".
            selectsql = selectsql & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            If Main_Find_sql_wh <> "" Then
                selectsql = selectsql & " and (" & Main_Find_sql_wh & ")"
            End If
            If Txtdjbh.Text <> "" Then
                ' Single quotes in the typed number are doubled, and the % wildcards make it a
                ' substring match.
                selectsql = selectsql & " and [单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
            End If
            selectsql = selectsql & " and  业务类型='生产验收单'"

            ' The three "2" columns start as copies of the base quantities and are overwritten
            ' after loading. 不合格 comes from 盘点前数量 and 合格 from 盈亏数量, the same mapping the
            ' per-product search uses.
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.有效日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr = SqlStr & ",数量 as 总数量,单位2,单位2_换算,数量 as 总数量2 "
            SqlStr = SqlStr & ",盘点前数量 as 不合格数量,盘点前数量 as 不合格数量2 "
            SqlStr = SqlStr & ",盈亏数量 as 合格数量,盈亏数量 as 合格数量2,单价,折扣,折后单价,税率,税后单价,金额 "
            SqlStr = SqlStr & ",djmx.订单单据编号 as 采购订单单号,备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & selectsql & ") as djmx  "
            SqlStr = SqlStr & " left join (" & selectstr_zb & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' Date bounds are formatted with OC_format_DateTime and wrapped in "###" markers. In
            ' this layout the date range applies even when an outside filter is passed.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Not cmbjsr.GetGh() = "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Replace(cmbjsr.GetGh(), "'", "''") & "'"
            End If
            If chkyxrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            ' This layout matches the supplier by name against the joined 供应商 column; the other
            ' two layouts compare the supplier code with 单位编号.
            If Not Uc_Gys1.Getmc() = "" Then
                SqlStr = SqlStr & " and dj.[供应商]='" & Replace(Uc_Gys1.Getmc(), "'", "''") & "'"
            End If
            ' Both boxes ticked adds no 作废 clause; exactly one adds the matching condition.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and dj.[作废]= " & False
                End If
                If chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & True
                End If
            End If

            ''单据状态
            If Not CmbDjState.Text = "" Then
                ' "所有未完成" means any state other than '已完成'; any other text must match exactly.
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                End Select
            End If
            ' Here the order number is matched on the line itself, so only matching lines are
            ' listed.
            If Not txtcgdd_djbh.Text = "" Then
                SqlStr = SqlStr & " and djmx.[订单单据编号] ='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"
            End If
            ' Sorting by document and then by detail id keeps each document's lines together in
            ' their stored order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, MyDR)
            Dt = New DataTable
            ' Load drains the reader, which is closed here and again in Finally.
            Dt.Load(MyDR)
            MyDR.Close()
            ' Each row's three second-unit quantities are computed by Cmp_DwSL_To_Dw2SL from the
            ' product code, the base quantity, 单位2 and 单位2_换算. A null quantity makes CDec throw,
            ' so the Catch reports it and the grid keeps its previous data.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("总数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("总数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("不合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("不合格数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("合格数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next
            ' Unbinding before CLass_Dgv rebinds avoids carrying over the old binding.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The sum row is added to Dt before OC_Dt_To_Dgv binds it, and the colouring by the 作废
            ' column runs only after binding.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Runs last because it works on the columns of the newly bound grid.
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【生产验收单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(MyDR) = False Then
                MyDR.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' The per-product search. The inner query groups detail rows joined to their headers by 产品编号
    ''' and sums four quantities; the outer query adds 产品信息 fields. For example, a product with 数量 5
    ''' in one document and 3 in another gives one row with 总数量 8.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim MyDR As OleDb.OleDbDataReader
        Dim i As Integer
        Dim SumCol_Text As String = "产品名称"
        Dim Sumcol_hjcols() As String = {"总数量", "总数量2", "不合格数量", "不合格数量2", "合格数量", "合格数量2", "金额"}
        Dim M_SqlStr, Main_Find_sql_wh, N_SqlStr As String
        Main_Find_sql_wh = ""
        MyDR = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 总数量,SUM(djmx.盘点前数量) AS 不合格数量,SUM(djmx.盈亏数量) AS 合格数量 ,SUM(djmx.金额) AS 金额 "
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If Not cmbjsr.GetGh() = "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Replace(cmbjsr.GetGh(), "'", "''") & "'"
            End If
            If chkyxrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            If Not Txtdjbh.Text = "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
            End If
            ' The document type, business type and filters here sit on the inner grouped query, so
            ' they limit which lines are summed.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='生产验收单'"
            If Not Uc_Gys1.GetBh() = "" Then
                ' [单位编号] is unqualified; within this join it resolves to the header column.
                SqlStr = SqlStr & " and [单位编号]='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            End If
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then
                    SqlStr = SqlStr & " and [作废]= " & False
                End If
                If chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
            End If
            ''单据状态
            If Not CmbDjState.Text = "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                End Select
            End If
            If Not txtcgdd_djbh.Text = "" Then
                ' This keeps documents having any line with the order number, and then sums all of
                ' their lines, not only the lines that match.
                N_SqlStr = "select [单据编号] from 业务单据明细 where  业务类型='生产验收单' and [订单单据编号]='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"
                SqlStr = SqlStr & " and dj.[单据编号] in (" & N_SqlStr & ")"
            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "
            ' The "2" columns start as 单位2_换算 only to reserve columns; the loop below replaces
            ' their values.
            M_SqlStr = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.总数量,单位2,单位2_换算,单位2_换算 as 总数量2,mx.不合格数量,单位2_换算 as 不合格数量2 ,mx.合格数量,单位2_换算 as 合格数量2,mx.金额   from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower()
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Main_Find_sql_wh = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Main_Find_sql_wh = Outform_in_Sqlstr
            End Select
            ' The product condition applies to the outer query after grouping, so it filters
            ' totals by 产品信息 fields. The date and other control filters still apply with an
            ' outside filter.
            If Not Main_Find_sql_wh = "" Then
                M_SqlStr = M_SqlStr & " where (" & Main_Find_sql_wh & ")"
            End If
            M_SqlStr = M_SqlStr & " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(M_SqlStr, MyDR)
            Dt = New DataTable
            Dt.Load(MyDR)
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("总数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("总数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("不合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("不合格数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
                Dt.Rows(i).Item("合格数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i).Item("产品编号").ToString, CDec(Dt.Rows(i).Item("合格数量")), Dt.Rows(i).Item("单位2").ToString, Dt.Rows(i).Item("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments because this layout has no 作废 column, which is also why no colouring
            ' call follows.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(MyDR) = False Then
                MyDR.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        ' Passes the cost and amount column names to Set_DGV_YgQx and the business type to
        ' Set_DGV_Hide_Dw2_XLH_PC. It must rerun after every rebind or column reset.
        Call Set_DGV_YgQx(DGV, {"成本单价", "金额", "合计金额"}, {})
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产验收单")
    End Sub

    Public Sub close_Fun_Btn()
        Dim ctrl As Object
        Pan_find.Visible = False
        ' Only direct children of Pan_btn are considered. Every button there other than the five
        ' listed is hidden, along with the search panel.
        For Each ctrl In Pan_btn.Controls
            If TypeOf ctrl Is Button Then
                Select Case CType(ctrl, Button).Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        CType(ctrl, Button).Visible = True
                    Case Else
                        CType(ctrl, Button).Visible = False
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' The per-document search. In "sql" mode it builds a WHERE clause from the controls. Otherwise
    ''' the caller's text is appended directly after the FROM clause, so it must carry its own
    ''' WHERE; in that case no type or date filter is added.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored even when empty, which is what clears the repeat filter after an ordinary search.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim MyDR As OleDb.OleDbDataReader
        Dim SumCol_Text As String = "单据编号"
        Dim SumCol_hjcols() As String = {"合计总数量", "合计不合格数量", "合计合格数量", "合计金额"}
        Dim M_SqlStr, Main_Find_sql_wh, N_SqlStr, N_Sqlstr2 As String
        Main_Find_sql_wh = ""
        MyDR = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,有效日期"
            SqlStr = SqlStr & " ,合计数量 as 合计总数量,合计盘点前数量 as 合计不合格数量,合计盈亏数量 as 合计合格数量, 合计金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            If Find_Type.ToLower() = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If Not cmbjsr.GetGh() = "" Then
                    SqlStr = SqlStr & " and  [经手人]='" & Replace(cmbjsr.GetGh(), "'", "''") & "'"
                End If
                If chkyxrq.Checked = True Then
                    SqlStr = SqlStr & " and  [有效日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
                End If
                If Not Txtdjbh.Text = "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='生产验收单'"
                If Not Uc_Gys1.GetBh() = "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
                End If
                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                Else
                    If chkzt_YXDJ.Checked = True Then
                        SqlStr = SqlStr & " and [作废]= " & False
                    End If
                    If chkzt_ZFDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & True
                    End If
                End If
                ''单据状态
                If Not CmbDjState.Text = "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"
                    End Select
                End If
                If Find_SP_Window_FLag Then
                    Main_Find_sql_wh = UC_find_windows_sp1.Get_SQLstr()
                End If
                If Not Main_Find_sql_wh = "" Then
                    ' Product conditions select product codes, then the documents of this type
                    ' that contain any of them; the document row itself is not otherwise
                    ' restricted by product.
                    N_SqlStr = "select [产品编号] from [产品信息] where " & Main_Find_sql_wh
                    M_SqlStr = "select [单据编号] from 业务单据明细 where [产品编号] in (" & N_SqlStr & ") and 业务类型='生产验收单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & M_SqlStr & ")"
                End If
                If Not txtcgdd_djbh.Text = "" Then
                    N_Sqlstr2 = "select [单据编号] from 业务单据明细 where  业务类型='生产验收单' and [订单单据编号]='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"
                    SqlStr = SqlStr & " and [单据编号] in (" & N_Sqlstr2 & ")"
                End If
            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If
            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, MyDR)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' Unlike the other two layouts, CLass_Dgv reads the reader itself through
            ' OC_SQLreader_fill_DT, and no second-unit quantities are recomputed.
            CLass_Dgv.T_SQLreader = MyDR
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【生产验收单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(MyDR) = False Then
                MyDR.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting is delegated because CLass_Dgv holds the data bound to the grid.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' The settings dialog opens at the mouse position; Check_Qx afterwards re-applies the
        ' column rules that a settings change may undo.
        Dim FDgvMenu As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        FDgvMenu.Left = MousePosition.X
        FDgvMenu.Top = MousePosition.Y
        FDgvMenu.ShowDialog()
        FDgvMenu.Dispose()
        Check_Qx()
    End Sub

    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim djbh As String = ""
        ' Uses the current row, not the selection, so only one document opens.
        If IsNothing(DGV.CurrentRow) = True Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        End If
        Ywdj_Look_DJ(djbh, "生产验收单", False, "", False)
    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Both radio handlers recompute the type, but only the one whose radio became checked
        ' searches, so switching type runs a single search; the visibility test blocks searches
        ' during loading.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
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
        ' Unchecking a mode radio also raises this event; only the radio that becomes checked
        ' searches.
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
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click

        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        ' Only an explicit No cancels the deletion.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If


        Dim DJBH() As String = {}
        ' Select_Dgv_Rows fills DJBH with 单据编号 values; a False result means nothing usable was
        ' selected.
        If Select_Dgv_Rows(DGV, "单据编号", DJBH, False, False, True, False) = True Then
            Ywdj_Del(DJBH, "生产验收单", False, True, True)
            ' Rows are renumbered before the message and the reload that follows.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        ' Only the first picked document, Select_djbh(0), is handled, even when several rows are
        ' selected; its date goes through Check_JZ_Date first.
        If Ret_djbh() = False Then
            Exit Sub
        End If
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If
        ' A window is created without being shown only to run Dj_CXZF; the list reloads only when
        ' that returns True.
        Dim FBillwindow As New frmyw_scrkys(True)
        If FBillwindow Is Nothing OrElse FBillwindow.IsDisposed = True Then
            Exit Sub
        End If
        If FBillwindow.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        FBillwindow.Dispose()
    End Sub
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If
        ' Same sequence as the unvoid action, using Dj_ZF.
        Dim FBillwindow As New frmyw_scrkys(True)
        If FBillwindow Is Nothing OrElse FBillwindow.IsDisposed = True Then
            Exit Sub
        End If
        If FBillwindow.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        FBillwindow.Dispose()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        ' Gives each display mode its own key, e.g. with Me.Name "F" and DGV.Name "G" the detail
        ' layout gives "F.G.明细"; if no mode is checked it returns an empty string.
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
    Private Function Check_Btn_Allow() As Boolean
        ' Per-product rows have no 单据编号 column, so every document action is refused in that
        ' layout.
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim FPrn_Mult_dj As New Frmprndj_mult("生产验收单")
        FPrn_Mult_dj.ShowDialog()
        FPrn_Mult_dj.Dispose()
    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim DJBH() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", DJBH, False, False, True, False) = True Then
            Dim FBillwindow As frmyw_scrkys
            ' Documents are approved one by one in order. The first failure stops the loop while
            ' earlier approvals remain, and the list reloads in either case.
            For i As Integer = 0 To DJBH.GetUpperBound(0)
                FBillwindow = New frmyw_scrkys(True)
                If FBillwindow.DJ_SH(DJBH(i), True, True, True) = False Then
                    FBillwindow.Dispose()
                    Exit For
                End If
                FBillwindow.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        Dim DJBH() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", DJBH, False, False, True, False) = True Then
            Dim FBillwindow As frmyw_scrkys
            ' Same loop as approval, using DJ_CxSH; the list reloads whether or not all succeed.
            For i As Integer = 0 To DJBH.GetUpperBound(0)
                FBillwindow = New frmyw_scrkys(True)
                If FBillwindow.DJ_CxSH(DJBH(i), False) = False Then
                    FBillwindow.Dispose()
                    Exit For
                End If
                FBillwindow.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ' The change menu opens at the cursor; its items carry the actual actions.
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        ' Every picked date must pass Check_JZ_Date, and a single failure cancels the whole
        ' change.
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then
                Exit Sub
            End If
        Next
        If Chg_Djbz_Window(Select_djbh, "生产验收单") = True Then
            ' In document mode the refresh repeats the last search, including any filter passed in
            ' from outside.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then
            Exit Sub
        End If
        If Ret_djbh() = False Then
            Exit Sub
        End If
        ' Same date rule as the remark change: any one failing date cancels the state change for
        ' all picked documents.
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then
                Exit Sub
            End If
        Next
        If Chg_DjZT_Window(Select_djbh, "生产验收单") = True Then
            ' Same refresh rule as the remark change: only the per-document layout can repeat an
            ' outside filter.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    Private Sub btnselect_cgdd_djbh_Click(sender As Object, e As EventArgs) Handles btnselect_cgdd_djbh.Click
        ' Replaces the order-number box with whatever Select_Djbh returns for "采购订单".
        txtcgdd_djbh.Text = MyProg.Mdl_公共子程序.Select_Djbh("采购订单")
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Only the right button is handled; the business type goes with the grid to
            ' proc_dgv_mouse_right.
            proc_dgv_mouse_right(sender, e, MousePosition, "生产验收单")
        End If
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        Call Menu_生产验收()
    End Sub

End Class
