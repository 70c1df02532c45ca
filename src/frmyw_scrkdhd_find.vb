' Searches 业务单据 records whose 业务类型 is '生产到货单' and shows them in DGV in one of three layouts: one
' row per document (Find_sp_hz), one row per detail line (Find_sp_mx), or quantities grouped by
' 产品编号 (Find_sp_tj). Find_sp checks the status checkboxes, then runs whichever layout's radio is
' checked; each builder turns the filter controls into a SQL string, runs it through CNmain.RunSql
' and hands the table to the shared CLass_Dgv helper for display. Set_Window_Work_State with "单选"
' turns the form into a picker: Ret_djbh fills the public Select_djbh array and the form closes
' with DialogResult.OK. The action buttons act on the selected rows and then run the search again
' so the grid shows the new state.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

Public Class frmyw_scrkdhd_find
    ''' <summary>
    ''' One helper serves all three layouts; each search sets its table, grid, sum columns and
    ''' layout key again before filling the grid, so no setting from an earlier layout carries over.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the text of the last query built; Find_sp_tj also reuses it as the inner grouped
    ''' query.
    ''' </summary>
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh with the 单据编号 of the chosen rows, in grid selection order; a caller reads
    ''' it after the form returns DialogResult.OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Runs parallel to Select_djbh, one 日期 value per entry, so the same index gives the document
    ''' and its date for Check_JZ_Date.
    ''' </summary>
    Dim Select_rq() As Date
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set only by Set_Window_Work_State; the Cur_Find_DJ_TYPE setter reads it, so it has to be set
    ''' before that property is assigned.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' True while the product filter panel UC_find_windows_sp1 is shown; only then do the searches
    ''' read its Get_SQLstr condition.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Last extra query text passed to Find_sp_hz; the two "更改" menu handlers reuse it to repeat
    ''' the same search after a change.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' When OC_Check_Ygqx returns False for this key, Close is called and the rest of the
        ' constructor is skipped.
        If OC_Check_Ygqx("生产到货单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        Else
        End If
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Assigning the flag to itself runs Find_SP_Windows_Disp again, so the panel layout is
    ''' reapplied each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag

    End Sub
    ''' <summary>
    ''' The setter both stores the flag and redraws the filter area, so code should assign through
    ''' this property rather than the field to keep button text, panel visibility and height in
    ''' step.
    ''' </summary>
    Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property

    ''' <summary>
    ''' Keeps Pan_find tall enough to reach the bottom of the product filter panel whenever that
    ''' panel changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top

    End Sub

    ''' <summary>
    ''' Hidden state shrinks Pan_find to the height of Pandj; shown state grows it to the bottom
    ''' edge of UC_find_windows_sp1, the same rule the Resize handler applies.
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
    ''' Setting this decides which action buttons are shown. When the value equals
    ''' optdjtype_zsd.Name, delete and audit are hidden and the two 作废 buttons are shown, enabled by
    ''' permission; any other value shows delete and audit and hides the 作废 buttons.
    ''' </summary>
    Property Cur_Find_DJ_TYPE() As String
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
                btndj_cxzf.Enabled = OC_Check_Ygqx("生产到货单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("生产到货单_正式单_作废", False, "")
                BtnCxsh.Visible = OC_Check_Ygqx("生产到货单_存为待审核单", False, "")

            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("生产到货单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("生产到货单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False

            End If

            ' In picker mode every action button is hidden whatever the branch above did, so the
            ' form can only return a selection.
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
    ''' Stores the mode, switches the grid to whole-row selection for "单选", and then assigns
    ''' Cur_Find_DJ_TYPE so its button rules see the new mode; any other string leaves the select
    ''' button hidden. Always returns True.
    ''' </summary>
    Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False


        End Select
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    ''' <summary>
    ''' Pressing Enter in any listed filter control moves focus forward to the next tab stop,
    ''' wrapping at the end, instead of doing nothing.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkjhrq.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, CmbDjState.KeyDown, Txtdjbh.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)

        End If
    End Sub
    ''' <summary>
    ''' Starts in the optdjtype_zsd document type and loads default date ranges for both date pairs
    ''' before filling the product filter, state list, supplier and handler lists. No search runs
    ''' here.
    ''' </summary>
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        dtpjhrq1.Value = Get_ReportFind_Start_Date()
        dtpjhrq2.Value = Get_ReportFind_End_Date()
        Fill_DjState(CmbDjState, True)

        Uc_Gys1.Fill_Val()
        CmbJsr.Fill_Val(SysVal_Yginfo, False)

    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Shared by the select button and grid double-click. In picker mode it returns the selection
    ''' and closes with OK; otherwise a double-click opens the current document through
    ''' btnlook_Click. Both paths are refused in the grouped layout.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub
    ''' <summary>
    ''' Enter in the grid acts as the select button, but only in picker mode; in other modes Enter
    ''' does nothing here.
    ''' </summary>
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when at least one chosen row has a date in its 日期 cell. Rows picked by
    ''' full-row selection take priority; with no selected rows it falls back to the current cell's
    ''' row.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim i, ii As Integer

        ' Select_djbh is first reset to a single empty entry, so a False return from this path
        ' leaves Select_djbh(0) as "".
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

            ' A current row whose 日期 is not a date ends the call with False and no message.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then Return False

            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' ii counts the kept rows from -1. Example: three selected rows where the second has
            ' no date give ii 0 then 1, so both arrays end with two entries taken from the first
            ' and third rows.
            ii = -1
            For i = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then
                    Continue For
                End If
                ii = ii + 1
                ReDim Preserve Select_djbh(0 To ii)
                Select_djbh(ii) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(0 To ii)
                Select_rq(ii) = DGV.SelectedRows(i).Cells("日期").Value

            Next
            If ii = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Prints the grid as shown, using the current layout key; returns early if the new print form
    ''' is already disposed.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim frm As frmprndgv
        frm = New frmprndgv(DGV, Get_Tab_Dgv_Name, "生产到货单", "")
        If frm Is Nothing OrElse frm.IsDisposed = True Then
            Exit Sub
        End If

        frm.ShowDialog()
        frm.Dispose()

    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Each checked layout radio runs its own builder; if none is checked, nothing is queried.
    ''' Find_Type "sql" reads the form's filter controls, "outform_in_sqlstr" uses the caller's text
    ''' instead of the product filter.
    ''' </summary>
    Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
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
    ''' <summary>
    ''' Both status boxes empty would filter out every document, so the search is stopped with a
    ''' message.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so typed text stays inside a SQL string literal; for example A'B
    ''' becomes A''B.
    ''' </summary>
    Private Function Sql_Text(ByVal Str_Value As String) As String
        Return Replace(Str_Value, "'", "''")
    End Function

    ''' <summary>
    ''' Detail layout: one grid row per 业务单据明细 line joined to its document header. Detail lines are
    ''' filtered first in an inner query, header fields are then joined in and filtered in the outer
    ''' query, and finally 数量2 is computed per row.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim dr As OleDb.OleDbDataReader
        Dim SumCol_Names() As String = {"数量", "数量2"}
        Dim SumCol_Text As String = "产品名称"
        Dim whsql, Sqlstr_mx, Sqlstr_dj As String
        Dim i As Integer

        whsql = ""
        dr = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' With "sql" the product condition comes from the filter panel only while it is shown;
            ' with "outform_in_sqlstr" the caller's text is placed in parentheses inside the
            ' detail query, so it must be a bare condition on the detail or 产品信息 columns.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then whsql = UC_find_windows_sp1.Get_SQLstr
                Case "outform_in_sqlstr"
                    whsql = Outform_in_Sqlstr
            End Select

            ' Header rows joined to their supplier name; used below as the dj side of the join.
            Sqlstr_dj = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"
            Sqlstr_mx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' The document-type radio becomes a literal True or False in the SQL text, selecting
            ' audited or not-yet-audited documents.
            Sqlstr_mx &= " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            If whsql <> "" Then Sqlstr_mx = Sqlstr_mx & " and (" & whsql & ")"
            If Txtdjbh.Text <> "" Then Sqlstr_mx = Sqlstr_mx & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            Sqlstr_mx &= " and  业务类型='生产到货单'"

            ' 数量 is selected a second time as 数量2 only to create the column; the loop after
            ' loading overwrites every value.
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.交货日期 as 到货日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr &= ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr &= ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr &= ",djmx.订单单据编号 as 采购订单单号,备注 "
            SqlStr &= ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Sqlstr_mx & ") as djmx  "
            SqlStr = SqlStr & " left join (" & Sqlstr_dj & ") as dj on djmx.[单据编号]=dj.单据编号 "

            ' The detail lines are left-joined to headers, but this WHERE tests dj.[日期], so any
            ' line without a matching header row is dropped by the date test.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & Sql_Text(CmbJsr.GetGh) & "'"

            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            ' Here the supplier filter compares the name from Uc_Gys1.Getmc with dj.[供应商]; the
            ' other two layouts compare the code from GetBh with [单位编号].
            If Uc_Gys1.Getmc <> "" Then SqlStr = SqlStr & " and dj.[供应商]='" & Sql_Text(Uc_Gys1.Getmc) & "'"
            ' Both boxes checked adds no 作废 condition; exactly one adds 作废=False or 作废=True.
            ' Check_Start_Find_Condition has already ruled out neither.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            ' "所有未完成" matches every state except '已完成'; any other non-empty text must match 单据状态
            ' exactly.
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                End Select
            End If
            If txtcgdd_djbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[订单单据编号] ='" & Sql_Text(txtcgdd_djbh.Text) & "'"
            End If

            ' Ordering by document number and then detail id keeps each document's lines together
            ' in stored order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, dr)
            Dt = New DataTable
            Dt.Load(dr)
            dr.Close()

            ' Replaces the placeholder 数量2 with Cmp_DwSL_To_Dw2SL's value computed from the
            ' product code, 数量 and the 单位2 columns; a DBNull 数量 makes CDec throw, which ends the
            ' search in the Catch block.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            ' Clearing DataSource before the helper rebinds avoids the grid keeping the previous
            ' layout's columns.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCol_Names
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()

            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            '隐藏单位行情
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【生产到货单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If IsNothing(dr) = False Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Grouped layout: the inner query sums 数量 per 产品编号 over detail lines of documents matching the
    ''' header filters, the outer query adds product details, and the product filter is applied to
    ''' that outer query.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim dr As OleDb.OleDbDataReader
        Dim SumCol_Names() As String = {"数量", "数量2"}
        Dim SumCol_Text As String = "产品名称"
        Dim whsql, Sqlstr1 As String
        Dim i As Integer

        whsql = ""
        dr = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The result has no 单据编号 column, which is why Check_Btn_Allow blocks the document
            ' actions in this layout.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & Sql_Text(CmbJsr.GetGh) & "'"

            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
            End If


            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='生产到货单'"
            ' Unqualified names such as [单位编号], [作废] and [单据状态] resolve to the dj header table in
            ' this join.
            If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Sql_Text(Uc_Gys1.GetBh) & "'"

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
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                End Select
            End If
            ' A document is kept when any of its detail lines carries the entered 订单单据编号, so all
            ' its products are summed, not only the lines from that order.
            If txtcgdd_djbh.Text <> "" Then
                Dim tmp_sql As String
                tmp_sql = "select [单据编号] from 业务单据明细 where  业务类型='生产到货单' and [订单单据编号]='" & Sql_Text(txtcgdd_djbh.Text) & "'"

                SqlStr = SqlStr & " and dj.[单据编号] in (" & tmp_sql & ")"
            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 is selected again as 数量2 only to create the column; the loop below overwrites
            ' it with the computed quantity.
            Sqlstr1 = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2   " _
                        & "from (" & SqlStr.ToString & ")" _
                        & "   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' Unlike the detail layout, the product condition or caller text goes into the outer
            ' WHERE, so it is tested against the grouped rows joined to 产品信息.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then whsql = UC_find_windows_sp1.Get_SQLstr
                Case "outform_in_sqlstr"
                    whsql = Outform_in_Sqlstr
            End Select

            '查询条件
            If whsql <> "" Then
                Sqlstr1 = Sqlstr1 & " where (" & whsql & ")"
            End If
            Sqlstr1 = Sqlstr1 & " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Sqlstr1, dr)
            Dt = New DataTable
            Dt.Load(dr)

            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCol_Names
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Called with empty arguments here, while the other two layouts pass the 作废 column and
            ' "true".
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If IsNothing(dr) = False Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Run after every fill and after the grid settings dialog, so its column rules apply to
    ''' whatever columns the grid then has.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, {"成本单价"}, New String() {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产到货单")

    End Sub
    ''' <summary>
    ''' Turns the form into a view-only list: the filter area is hidden and, among buttons in
    ''' Pan_btn, only the look, print, multi-print, close and change buttons stay visible.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        '隐藏下面的按钮
        For Each i In Pan_btn.Controls
            If TypeOf i Is Button Then
                Dim bn As Button
                Dim bn_nm As String
                bn = i
                bn_nm = bn.Name
                ' Matching cases fall out of the Select to the line that makes the button visible;
                ' every other button is hidden and skipped.
                Select Case bn_nm
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name

                    Case Btnclose.Name, BtnChg.Name
                    Case Else
                        bn.Visible = False
                        Continue For
                End Select
                bn.Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Document layout: one row per header with supplier name. Filters on detail contents, product
    ''' or purchase order, are expressed as IN subqueries on 单据编号, so each document still appears
    ''' once.
    ''' </summary>
    Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored on every call, so a plain "sql" search resets it to the empty default and later
        ' refreshes use the form's filters again.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim dr As OleDb.OleDbDataReader
        Dim SumCol_Names() As String = {"合计数量"}
        Dim SumCol_Text As String = "单据编号"
        Dim whsql_sp, whsql_djbh1, whsql_djbh2 As String

        whsql_sp = ""
        whsql_djbh1 = ""
        whsql_djbh2 = ""

        dr = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,交货日期 as 到货日期"
            SqlStr = SqlStr & " ,合计数量 ,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "

            ' Only "sql" applies the form's filters; any other Find_Type skips all of them.
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

                If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  [经手人]='" & Sql_Text(CmbJsr.GetGh) & "'"

                If chkjhrq.Checked = True Then
                    SqlStr = SqlStr & " and  [交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
                End If

                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Text(Txtdjbh.Text) & "%'"
                End If


                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='生产到货单'"
                If Uc_Gys1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Sql_Text(Uc_Gys1.GetBh) & "'"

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
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Text(CmbDjState.Text) & "'"
                    End Select
                End If

                ' The product condition picks 产品编号 values, those pick the 单据编号 of 生产到货单 detail
                ' lines, and the header is kept when its number is among them.
                If Find_SP_Window_FLag Then whsql_sp = UC_find_windows_sp1.Get_SQLstr

                If whsql_sp <> "" Then
                    whsql_djbh1 = "select [产品编号] from [产品信息] where " & whsql_sp

                    whsql_djbh2 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & whsql_djbh1 & ") and 业务类型='生产到货单'"

                    SqlStr = SqlStr & " and [单据编号] in (" & whsql_djbh2 & ")"
                End If

                If txtcgdd_djbh.Text <> "" Then
                    Dim tmp_sql As String
                    tmp_sql = "select [单据编号] from 业务单据明细 where  业务类型='生产到货单' and [订单单据编号]='" & Sql_Text(txtcgdd_djbh.Text) & "'"

                    SqlStr = SqlStr & " and [单据编号] in (" & tmp_sql & ")"
                End If
            Else
                ' The caller's text is appended right after the FROM and join with no WHERE added,
                ' so it has to carry its own WHERE keyword and conditions.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, dr)
            Dt = New DataTable

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' This layout hands the open reader to the helper, which loads it through
            ' OC_SQLreader_fill_DT; the Finally block closes the reader afterwards.
            CLass_Dgv.T_SQLreader = dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = SumCol_Names
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()


            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            '隐藏单位行情
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【生产到货单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        Finally
            If IsNothing(dr) = False Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked column index to CLass_Dgv, which holds the current table for the grid.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the grid settings dialog at the mouse position with the current layout key, then
    ''' reapplies Check_Qx after it closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim frm As frmDgvMenu
        frm = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        frm.Left = System.Windows.Forms.Control.MousePosition.X
        frm.Top = System.Windows.Forms.Control.MousePosition.Y
        frm.ShowDialog()
        frm.Dispose()
        Check_Qx()

    End Sub


    ''' <summary>
    ''' Opens the document in the current row by its 单据编号 through Ywdj_Look_DJ; blocked in the
    ''' grouped layout, whose rows have no document number.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim djbh As String
        djbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            Ywdj_Look_DJ(djbh, "生产到货单", False, "", False)
        End If
    End Sub
    ''' <summary>
    ''' Same as viewing but passes True as the last argument to Ywdj_Look_DJ; a row whose number
    ''' contains "合计" is refused with the same prompt as no selection.
    ''' </summary>
    Private Sub btncopydj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopydj.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim 单据编号 As String
        单据编号 = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            单据编号 = DGV.CurrentRow.Cells("单据编号").Value.ToString
            If 单据编号.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
            Else
                Ywdj_Look_DJ(单据编号, "生产到货单", False, "", True)
            End If
        End If


    End Sub


    ''' <summary>
    ''' Both type radios change together; each handler sets the type from whichever is checked, but
    ''' only the handler of the newly checked radio searches, so one switch runs one query.
    ''' Me.Visible keeps changes made before the form is shown from querying.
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
    ''' Switching layout re-runs the search only for the radio that became checked and only once the
    ''' form is visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then
            Find_sp("sql")
        End If
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then
            Find_sp("sql")
        End If
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then
            Find_sp("sql")
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, collects the 单据编号 of the selected rows, deletes them through
    ''' Ywdj_Del, renumbers the grid and then searches again.
    ''' </summary>
    Private Sub btndelydd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim tmp_id() As String
        ' Starts as an empty array, upper bound -1, so Select_Dgv_Rows can add entries.
        ReDim tmp_id(-1)
        If Select_Dgv_Rows(DGV, "单据编号", tmp_id, False, False, True, False) Then
            Ywdj_Del(tmp_id, "生产到货单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()

            MsgBox("删除操作完成！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub
    ''' <summary>
    ''' Only the first collected document is handled, and only when Check_JZ_Date accepts its date;
    ''' a hidden frmyw_scrkdhd instance performs Dj_CXZF and the grid is refreshed on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then
            Exit Sub
        End If
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If

        Dim frm As frmyw_scrkdhd
        frm = New frmyw_scrkdhd(True)
        If frm Is Nothing OrElse frm.IsDisposed = True Then
            Exit Sub
        End If
        If frm.Dj_CXZF(Select_djbh(0)) Then
            Find_sp("sql")
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as the button above but calls Dj_ZF on the first collected document.
    ''' </summary>
    Private Sub btndj_zf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then
            Exit Sub
        End If
        If Check_JZ_Date(Select_rq(0)) = False Then
            Exit Sub
        End If
        Dim frm As frmyw_scrkdhd
        frm = New frmyw_scrkdhd(True)
        If frm Is Nothing OrElse frm.IsDisposed = True Then
            Exit Sub
        End If
        If frm.Dj_ZF(Select_djbh(0)) Then
            Find_sp("sql")
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the layout key form name, grid name and layout word joined by dots; if Me.Name is
    ''' frmyw_scrkdhd_find and DGV.Name is DGV, the detail layout gives frmyw_scrkdhd_find.DGV.明细.
    ''' Returns "" when no layout radio is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        Dim dgv_type As String
        If Optdispmode_dj.Checked Then
            dgv_type = "单据"
            Return Me.Name & "." & DGV.Name & "." & dgv_type
        ElseIf Optdispmode_mx.Checked Then
            dgv_type = "明细"
            Return Me.Name & "." & DGV.Name & "." & dgv_type
        ElseIf Optdispmode_tj.Checked Then
            dgv_type = "汇总"
            Return Me.Name & "." & DGV.Name & "." & dgv_type

        End If

        Return ""

    End Function
    ''' <summary>
    ''' The grouped layout lists products, not documents, so every document action checks this first
    ''' and stops with a message there.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Opens the multi-document print dialog for 生产到货单; it does not read the grid selection.
    ''' </summary>
    Private Sub btnprn_mult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprn_mult.Click
        Dim frm As New Frmprndj_mult("生产到货单")
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Audits the selected documents one by one, each with its own frmyw_scrkdhd instance that is
    ''' disposed afterwards; the first failure stops the loop, and the grid is refreshed in either
    ''' case, so documents done before it remain audited.
    ''' </summary>
    Private Sub BtnDjsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim tmp_id() As String
        Dim i As Integer
        ReDim tmp_id(-1)
        If Select_Dgv_Rows(DGV, "单据编号", tmp_id, False, False, True, False) Then
            For i = 0 To tmp_id.GetUpperBound(0)
                Dim fr As frmyw_scrkdhd
                fr = New frmyw_scrkdhd(True)
                If fr.DJ_SH(tmp_id(i), True, True, True) = False Then fr.Dispose() : Exit For
                fr.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Reverses audit for the selected documents in order with the same stop-at-first-failure rule,
    ''' then refreshes.
    ''' </summary>
    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then Exit Sub
        Dim tmp_id() As String
        Dim i As Integer
        ReDim tmp_id(-1)
        If Select_Dgv_Rows(DGV, "单据编号", tmp_id, False, False, True, False) Then
            For i = 0 To tmp_id.GetUpperBound(0)
                Dim fr As frmyw_scrkdhd
                fr = New frmyw_scrkdhd(True)
                If fr.DJ_CxSH(tmp_id(i), False) = False Then fr.Dispose() : Exit For
                fr.Dispose()
            Next
            Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub



    ''' <summary>
    ''' Shows the change menu at the mouse position; the work is done by its two menu item handlers.
    ''' </summary>
    Private Sub btnchgdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        Me.ContextMenuStrip更改.Show(System.Windows.Forms.Control.MousePosition)
    End Sub

    ''' <summary>
    ''' Every chosen document's date must pass Check_JZ_Date before the note dialog opens; a single
    ''' failure cancels the whole change.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        Dim i As Integer
        For i = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next

        If Chg_Djbz_Window(Select_djbh, "生产到货单") Then
            ' The stored caller text is reused only in the document layout, the only layout that
            ' stores it; otherwise the form's own filters are used.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same date check over all chosen documents as the note change, then the state dialog and the
    ''' same refresh rule.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        Dim i As Integer

        For i = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next
        If Chg_DjZT_Window(Select_djbh, "生产到货单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the purchase-order filter box with the number returned by Select_Djbh for 采购订单; the
    ''' next search uses it.
    ''' </summary>
    Private Sub btnselect_cgdd_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_cgdd_djbh.Click
        txtcgdd_djbh.Text = Mdl_公共子程序.Select_Djbh("采购订单")

    End Sub

    ''' <summary>
    ''' Right-clicks on the grid are passed on with the screen mouse position and this document
    ''' type.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, System.Windows.Forms.Control.MousePosition, "生产到货单")
        End If

    End Sub

    ''' <summary>
    ''' Calls Menu_采购到货 from MainWindow_Menu.
    ''' </summary>
    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        Menu_采购到货()
    End Sub
End Class
