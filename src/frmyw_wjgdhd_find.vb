' Drives a search window over the "外加工到货单" records in the 业务单据 and 业务单据明细 tables, with three
' display modes: one row per document, one row per detail line, or quantities summed per product.
' Find_sp reads the filter controls, builds an OleDb SQL string for the checked mode, runs it
' through CNmain.RunSql and hands the resulting DataTable to the shared CLass_Dgv helper, which
' adds a sum row and binds it to DGV. The grid selection feeds Ret_djbh, which fills Select_djbh
' and Select_rq. The action buttons read those arrays or the grid's current row, and then search
' again. Set_Window_Work_State must be called with "单选" before the form is shown to turn it into a
' picker: the action buttons are hidden, and double-click or Enter closes the form with
' DialogResult.OK and the chosen numbers in Select_djbh.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ

Public Class frmyw_wjgdhd_find
    ''' <summary>
    ''' One helper instance serves every search; each search overwrites its table, grid, sum columns
    ''' and layout key before binding, so no setting from a previous mode carries over.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the last SQL text built by a search. Each Find_sp_* method rebuilds it from scratch.
    ''' </summary>
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh with one document number per selected row that has a date. Callers in
    ''' "单选" mode read it after the dialog returns OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Kept index-for-index with Select_djbh. It supplies the dates that Check_JZ_Date checks
    ''' before a void, un-void or change operation.
    ''' </summary>
    Dim Select_rq() As Date
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set only by Set_Window_Work_State. The Cur_Find_DJ_TYPE setter reads it, so the picker-mode
    ''' button hiding is applied again whenever the document type changes.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' True while the product filter panel UC_find_windows_sp1 is open. Only then is its SQL
    ''' fragment added to a search started from the form.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Remembers the outside WHERE tail passed to Find_sp_hz, so the change-remark and
    ''' change-status actions can repeat the same outside query after editing.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""

    ''' <summary>
    ''' Checks the view permission right after the designer setup. If it is refused, the form closes
    ''' and the rest of the constructor is skipped.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Mdl_相关函数_员工.OC_Check_Ygqx("外加工到货单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each time the form is activated, the flag is written back through the property, so the
    ''' button text and panel heights are applied again to match the flag.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Toggles through the property rather than the field, so the layout is refreshed together
        ' with the flag.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' The setter always calls Find_SP_Windows_Disp, even when the value does not change; writing
    ''' the same value is therefore a way to force a relayout.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value
            Me.Find_SP_Windows_Disp()
        End Set
    End Property

    ''' <summary>
    ''' Keeps the search panel tall enough to show the whole product filter control whenever that
    ''' control changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    ''' <summary>
    ''' When the panel is hidden, the search area shrinks to the height of Pandj. When it is shown,
    ''' the search area stretches down to the bottom edge of the filter control.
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
    ''' The value is compared to the Name of optdjtype_zsd, not to a fixed string, so callers pass a
    ''' radio button's Name. Any other value is treated as the optdjtype_ydd case.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(value As String)
            _Cur_Find_DJ_TYPE = value
            ' For the optdjtype_zsd type, delete and 存为正式单 are hidden. Void and un-void are shown,
            ' but enabled only with the 作废 permission. The 存为待审核单 button appears only with its
            ' permission.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                btndj_cxzf.Enabled = OC_Check_Ygqx("外加工到货单_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("外加工到货单_正式单_作废", False, "")

                BtnCxsh.Visible = OC_Check_Ygqx("外加工到货单_存为待审核单", False, "")
            Else
                ' For the other type, the delete button is visible but enabled only with the
                ' delete permission. The approve button appears only if permitted, and the void
                ' buttons are hidden.
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("外加工到货单_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("外加工到货单_待审核单_删除", False, "")

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            ' Runs after the type branches on purpose, so in picker mode these buttons stay hidden
            ' whatever the permissions allowed above.
            If Work_State_str = "单选" Then ' "单选" 供查找单据用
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
    ''' Stores the state before assigning Cur_Find_DJ_TYPE, so the setter sees "单选" and hides the
    ''' action buttons. Swapping the two steps would leave those buttons visible in picker mode. Any
    ''' other state hides the select button and leaves the grid's selection mode unchanged. Always
    ''' returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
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
    ''' Makes Enter act like Tab across the filter controls listed here: it moves focus to the next
    ''' control in tab order and wraps around at the end.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles chkjhrq.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, Txtdjbh.KeyDown, CmbDjState.KeyDown, DTPrq2.KeyDown, DTPrq1.KeyDown, dtpjhrq2.KeyDown, dtpjhrq1.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Applies the optdjtype_zsd button layout first, then fills both date ranges with the shared
    ''' report defaults and loads the state, supplier and staff lists. It does not start a search.
    ''' </summary>
    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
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

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Also wired to the grid's double-click. In picker mode it returns the selection and closes
    ''' with OK. Otherwise it opens the current document through btnlook_Click. Both paths are
    ''' refused in product summary mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub
        If BtnSelect_djbh.Visible Then
            If Ret_djbh() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the grid acts only in picker mode. In other modes the key keeps its normal grid
    ''' behaviour.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False when nothing usable is selected. With no full-row selection, it falls back to
    ''' the current row and returns one number and one date. With rows selected, it collects only
    ''' rows whose 日期 cell holds a date. For example, if three rows are selected and one has no
    ''' date, both arrays end with upper bound 1.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim flagindex As Integer
        If DGV.SelectedRows.Count = 0 Then
            ' Clears any earlier result first, so a failed fallback does not leave numbers from an
            ' older selection in Select_djbh.
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A current row without a valid date returns False silently, with no message, unlike
            ' the no-row case above.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then
                Return False
            End If

            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = CDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)
        Else
            flagindex = -1
            For i As Integer = 0 To DGV.SelectedRows.Count - 1
                If IsDate(DGV.SelectedRows(i).Cells("日期").Value) = False Then
                    Continue For
                End If
                flagindex = flagindex + 1
                ' ReDim Preserve to flagindex sets each array to exactly the number of dated rows
                ' found so far. An array longer from an earlier call is therefore cut back to this
                ' selection's size.
                ReDim Preserve Select_djbh(flagindex)
                Select_djbh(flagindex) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(flagindex)
                Select_rq(flagindex) = CDate(DGV.SelectedRows(i).Cells("日期").Value)
            Next
            If flagindex = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print dialog gets the same layout key as the grid, so it follows the column setup of
        ' the current display mode.
        Dim Frm_print As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "外加工到货单", "")
        If Frm_print Is Nothing OrElse Frm_print.IsDisposed Then Exit Sub
        Frm_print.ShowDialog()
        Frm_print.Dispose()
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" uses the form's own controls. With "outform_in_sqlstr", the caller's text is
    ''' used instead: Find_sp_hz appends it as the whole tail after FROM, while the detail and
    ''' summary modes use it only as the product filter expression. The mode methods are tested
    ''' independently; with radio buttons only one of them is normally checked.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Check_Start_Find_Condition() = False Then Exit Sub

        If Optdispmode_dj.Checked Then Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_mx.Checked Then Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        If Optdispmode_tj.Checked Then Find_sp_tj(Find_Type, Outform_in_Sqlstr)
    End Sub

    ''' <summary>
    ''' Blocks a search when neither status box is checked, because the status filter below adds no
    ''' 作废 condition in that case.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs in two layers. The inner detail query joins product info and applies the approval flag,
    ''' product filter, document-number match and business type. The outer query joins the
    ''' header-plus-supplier query and applies the date range, staff member, delivery date range,
    ''' supplier name, void status and document state.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sum_Cols_Text As String = "产品名称"
        Dim Sum_cols() As String = {"数量", "数量2"}

        Dim find_sql As String = ""
        Dim SQLReader As OleDb.OleDbDataReader = Nothing

        Dim SqlStrdj As String, SqlStrmx As String

        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor
        Try
            Select Case Find_Type.ToLower
                Case "sql"
                    ' The product filter fragment is placed inside the detail subquery, where the
                    ' joined product columns are in scope.
                    If Find_SP_Window_FLag = True Then find_sql = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    find_sql = Outform_in_Sqlstr
            End Select

            SqlStrdj = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"

            SqlStrmx = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' The Boolean is concatenated as its string form, so the text ends with "已审核=True"
            ' when optdjtype_zsd is checked and "已审核=False" otherwise.
            SqlStrmx = SqlStrmx & " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            If find_sql <> "" Then
                SqlStrmx = SqlStrmx & " and (" & find_sql & ")"
            End If
            If Txtdjbh.Text <> "" Then
                SqlStrmx = SqlStrmx & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            End If

            SqlStrmx = SqlStrmx & " and  业务类型='外加工到货单'"

            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.交货日期 as 到货日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is selected a second time as 数量2 only to create the column. The loop after
            ' loading replaces every value with the quantity converted to the second unit.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & " ,备注 "
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            SqlStr = SqlStr & " from (" & SqlStrmx & ") as djmx  "
            SqlStr = SqlStr & " left join (" & SqlStrdj & ") as dj on djmx.[单据编号]=dj.单据编号 "

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If CmbJsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"
            End If
            If chkjhrq.Checked Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            ' This mode filters on the supplier's display name from the joined header query. The
            ' document and summary modes filter on the supplier code 单位编号 instead.
            If Uc_Gys1.Getmc() <> "" Then
                SqlStr = SqlStr & " and dj.[供应商]='" & Uc_Gys1.Getmc().Replace("'", "''") & "'"
            End If

            ' Both boxes checked adds no void condition. One box adds 作废=False or 作废=True.
            ' Check_Start_Find_Condition has already ruled out neither.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then

            Else
                If chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & False
                End If
                If chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & True
                End If
            End If
            If CmbDjState.Text <> "" Then
                ' "所有未完成" becomes a not-equal test against '已完成'. Any other non-empty text is
                ' matched exactly.
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            ' Ordering by document number and then detail id keeps each document's lines together,
            ' in the order they were stored.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, SQLReader)

            Dt = New DataTable
            Dt.Load(SQLReader)
            SQLReader.Close()

            For i = 0 To Dt.Rows.Count - 1
                ' CDec fails on a null 数量. Any exception here is caught below, and the grid keeps
                ' its previous data.
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            ' The grid is unbound first, so the helper can rebuild columns for the new table
            ' without the old binding interfering.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV

            CLass_Dgv.T_Sumcol_Text = Sum_Cols_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' Sums 数量 and 数量2 into a row labelled under 产品名称. The arguments "作废","true" are passed
            ' to the helper, which uses them when totalling.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()
            'END Dgv数据源显示
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            ' Permission-based column hiding must run after binding, because binding recreates the
            ' columns.
            Check_Qx()


        Catch ex As Exception
            MsgBox("查找【外加工到货单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing again in Finally covers the error path, where the reader may still be open
            ' when an exception is thrown.
            If IsNothing(SQLReader) = False Then
                SQLReader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' First sums 数量 per product code over every detail line whose header matches the date, staff,
    ''' number, approval, type, supplier, void and state filters. Then it joins product info, and
    ''' the product filter applies in an outer WHERE on that joined result. The rows have no
    ''' document number or date, so Check_Btn_Allow blocks document actions in this mode.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Sum_Cols_Text As String = "产品名称"
        Dim Sum_cols() As String = {"数量", "数量2"}

        Dim find_sql As String = ""
        Dim SQLReader As OleDb.OleDbDataReader = Nothing

        Dim sqlstr_tj As String
        Dim i As Integer


        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If chkjhrq.Checked Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            If CmbJsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"
            End If
            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
            End If
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='外加工到货单'"
            If Uc_Gys1.GetBh() <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh().Replace("'", "''") & "'"
            End If


            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then

            Else
                If chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & False
                End If
                If chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 is aliased as 数量2 only to reserve the column. The loop below overwrites it
            ' with the converted sum, for example the summed 数量 of one product converted by
            ' Cmp_DwSL_To_Dw2SL.
            sqlstr_tj = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2   from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag = True Then find_sql = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    find_sql = Outform_in_Sqlstr
            End Select
            If find_sql <> "" Then
                sqlstr_tj = sqlstr_tj & " where (" & find_sql & ")"
            End If
            sqlstr_tj = sqlstr_tj & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(sqlstr_tj, SQLReader)

            Dt = New DataTable
            ' The reader is left open after loading here and is closed in the Finally block.
            Dt.Load(SQLReader)

            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV

            CLass_Dgv.T_Sumcol_Text = Sum_Cols_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' Empty arguments mean the sum row here takes no 作废 setting, since the aggregated rows
            ' carry no void column.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(SQLReader) = False Then
                SQLReader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the 成本单价 column according to staff permission, then applies the "外加工到货单" rules for
    ''' second-unit and related columns. It is called after every bind and after the grid settings
    ''' dialog.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"成本单价"}, New String() {})

        Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工到货单")
    End Sub

    ''' <summary>
    ''' Turns the window into a read-only viewer: the filter panel is hidden and, among the buttons
    ''' in Pan_btn, only view, print, multi-print, close and change remain visible. Controls that
    ''' are not buttons are left as they are.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        Dim ctl As Object
        For Each ctl In Pan_btn.Controls
            Dim invoice As String
            If TypeOf ctl Is Button Then
                Dim btn As Button = DirectCast(ctl, Button)
                invoice = btn.Name
                Select Case invoice
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        btn.Visible = True
                    Case Else
                        btn.Visible = False
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the one-row-per-document query from the header table joined to supplier info. It
    ''' stores the outside tail first, so later refreshes after edits can reuse it.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        _Outform_in_Sqlstr = Outform_in_Sqlstr

        Dim Sum_Cols_Text As String = "单据编号"
        Dim Sum_cols() As String = {"合计数量"}

        Dim find_sql As String = ""
        Dim SQLReader As OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,交货日期 as 到货日期"
            SqlStr = SqlStr & " ,合计数量 ,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "


            ' Only in "sql" mode are the form's filters turned into a WHERE clause. Any other
            ' Find_Type appends Outform_in_Sqlstr right after the join, so that text has to bring
            ' its own WHERE keyword.
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If CmbJsr.GetGh() <> "" Then
                    SqlStr = SqlStr & " and  [经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"
                End If
                If chkjhrq.Checked Then
                    SqlStr = SqlStr & " and  [交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
                End If
                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"
                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr = SqlStr & " and 业务类型='外加工到货单'"
                If Uc_Gys1.GetBh() <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh().Replace("'", "''") & "'"
                End If

                If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then

                Else
                    If chkzt_YXDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & False
                    End If
                    If chkzt_ZFDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & True
                    End If
                End If

                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If

                ' The product filter is applied as two nested IN lists: product codes that match
                ' the filter, then the numbers of this business type's documents that contain any
                ' of those products. A document qualifies if at least one of its lines matches.
                If Find_SP_Window_FLag = True Then find_sql = UC_find_windows_sp1.Get_SQLstr()
                If find_sql <> "" Then
                    Dim sqlstrsp As String
                    sqlstrsp = "select [产品编号] from [产品信息] where " & find_sql
                    Dim sqlstr1 As String
                    sqlstr1 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sqlstrsp & ") and 业务类型='外加工到货单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & sqlstr1 & ")"
                End If
            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If
            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, SQLReader)

            Dt = New DataTable

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' Unlike the other modes, the reader itself is handed to the helper, and
            ' OC_SQLreader_fill_DT loads it into the empty Dt set just above.
            CLass_Dgv.T_SQLreader = SQLReader
            CLass_Dgv.T_Dgv = DGV

            CLass_Dgv.T_Sumcol_Text = Sum_Cols_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()


            CLass_Dgv.OC_SQLreader_fill_DT()

            ' Totals 合计数量 into a row labelled under 单据编号, passing "作废","true" to the helper.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()
            'END Dgv数据源显示

            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【外加工到货单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(SQLReader) = False Then
                SQLReader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Sorting on a header click is left to the helper, which holds the bound table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the column settings dialog at the mouse position for the current mode's layout key.
    ''' Check_Qx is then applied again, so the settings cannot bring back a column the user may not
    ''' see.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim Frmdgv As frmDgvMenu

        Frmdgv = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        Frmdgv.Left = Control.MousePosition.X
        Frmdgv.Top = Control.MousePosition.Y
        Frmdgv.ShowDialog()
        Frmdgv.Dispose()

        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens the current row's document by its 单据编号 in view mode. The last argument is False here;
    ''' btncopydj_Click passes True for the same call.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            Ywdj_Look_DJ(djbh, "外加工到货单", False, "", False)
        End If
    End Sub
    Private Sub btncopydj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopydj.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
        Else
            djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            ' Refuses a row whose number contains "合计", so the copy is never started from a total
            ' line.
            If djbh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
            Ywdj_Look_DJ(djbh, "外加工到货单", False, "", True)
        End If
    End Sub


    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Each type radio change updates the button layout. Toggling between the pair raises both
        ' handlers, but the Checked guard lets only the newly checked one start a search.
        ' Me.Visible skips the search while the form is still loading.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked = True Then Find_sp("sql")
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked = True Then Find_sp("sql")
    End Sub
    ''' <summary>
    ''' Switching display mode searches again at once, because each mode needs its own query and
    ''' columns.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked = True Then Find_sp("sql")
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked = True Then Find_sp("sql")
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked = True Then Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Deletes every selected document after confirmation, then renumbers the grid's sequence
    ''' column and runs the search again from the form's filters.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim r() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", r, False, False, True, False) = True Then
            Ywdj_Del(r, "外加工到货单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Works only on the first selected document, and only if Check_JZ_Date accepts its date. A
    ''' hidden document form created with True performs the un-void, and the list is refreshed only
    ''' when that call returns True.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click '撤消作废
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim Frm As frmyw_wjgdhd
        Frm = New frmyw_wjgdhd(True)
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub

        If Frm.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as btndj_cxzf_Click, but calls Dj_ZF on the first selected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        Dim Frm As frmyw_wjgdhd
        Frm = New frmyw_wjgdhd(True)
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub

        If Frm.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        Frm.Dispose()
    End Sub

    ''' <summary>
    ''' Gives each display mode its own layout key for the grid helper, print and column settings.
    ''' For example, with the document mode checked it returns Me.Name &amp; ".DGV.单据". If no mode
    ''' is checked, it returns an empty string.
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
    ''' Product summary rows have no document number or date, so every document action starts with
    ''' this check and is refused in that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim frm_prn As New Frmprndj_mult("外加工到货单")
        frm_prn.ShowDialog()
        frm_prn.Dispose()
    End Sub

    ''' <summary>
    ''' Approves the selected documents one by one, each through its own hidden document form. The
    ''' first failure stops the loop, so later documents are left untouched. The list is searched
    ''' again either way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim r() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", r, False, False, True, False) = True Then


            For i = 0 To r.GetUpperBound(0)
                Dim Frm_cgdh As New frmyw_wjgdhd(True)
                If Frm_cgdh.DJ_SH(r(i), True, True, True) = False Then Frm_cgdh.Dispose() : Exit For
                Frm_cgdh.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Same loop for withdrawing approval. It stops at the first document whose DJ_CxSH returns
    ''' False.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim r() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", r, False, False, True, False) = True Then
            For i = 0 To r.GetUpperBound(0)
                Dim Frm_pfsh As New frmyw_wjgdhd(True)
                If Frm_pfsh.DJ_CxSH(r(i), False) = False Then Frm_pfsh.Dispose() : Exit For
                Frm_pfsh.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)
    End Sub


    ''' <summary>
    ''' Every selected document's date must pass Check_JZ_Date; one failure cancels the whole edit.
    ''' After a successful change, the outside query is reused only when one was stored and document
    ''' mode is checked; otherwise the form's own filters are used.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        For flagindex = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(flagindex)) = False Then Exit Sub
        Next
        If Chg_Djbz_Window(Select_djbh, "外加工到货单") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same checks and refresh rule as the remark change, but opens the status change window for
    ''' all selected numbers.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        For flagindex = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(flagindex)) = False Then Exit Sub
        Next
        If Chg_DjZT_Window(Select_djbh, "外加工到货单") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right-button release, the grid's context handling is passed to proc_dgv_mouse_right
    ''' with the current screen position.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "外加工到货单")
        End If
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        MainWindow_Menu.Menu_采购到货()
    End Sub
End Class
