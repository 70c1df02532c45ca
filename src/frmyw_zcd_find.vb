''' <summary>
''' Provides a search window for 转仓单 documents that can show whole documents, their detail lines, or
''' per-product totals, and can also serve as a picker that hands chosen document numbers back to a
''' caller. Filter controls feed one of three query builders (Find_sp_hz, Find_sp_mx, Find_sp_tj),
''' chosen by the display-mode radio buttons through Find_sp. Each builder writes SqlStr, runs it on
''' CNmain and binds the result to DGV through the shared CLass_Dgv helper. Ret_djbh turns the grid
''' selection into the parallel Select_djbh and Select_rq arrays, which the void, status, remark and
''' picker actions then read. Callers that use picker mode must call Set_Window_Work_State, which
''' stores Work_State_str before Cur_Find_DJ_TYPE rebuilds button visibility.
''' </summary>
Public Class frmyw_zcd_find
    ''' <summary>
    ''' Grid-binding helper reused by every search mode; each run overwrites its table, grid,
    ''' summary and naming settings before it rebinds.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Holds the last query text built by whichever Find_sp_* ran most recently.
    ''' </summary>
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Output of Ret_djbh for callers of picker mode: one document number per valid selected row,
    ''' index-aligned with Select_rq.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Dates of the rows in Select_djbh at the same indexes, used by Check_JZ_Date before any edit
    ''' or void.
    ''' </summary>
    Dim Select_rq() As Date
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set only by Set_Window_Work_State; the value "单选" makes the Cur_Find_DJ_TYPE setter hide
    ''' every editing button.
    ''' </summary>
    Dim Work_State_str As String = ""
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Remembers the external filter from the last Find_sp_hz call so the remark and status change
    ''' menus can repeat that same search; a normal "sql" search resets it to "".
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""

    Public Sub New()
        '此调用
        InitializeComponent()

        ' When OC_Check_Ygqx returns False for "转仓单_查看单据", Close is called and the rest of
        ' construction is skipped.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Writes the current flag back through the property so the layout of the product-filter
        ' area is reapplied each time the window is activated.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        ' Flips the flag through the property, so the button text, control visibility and panel
        ' height all change together.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag

    End Sub

    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get

        Set(ByVal value As Boolean)
            ' The field must change before Find_SP_Windows_Disp runs, because that method reads
            ' the field rather than the value.
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()

        End Set
    End Property

    Private Sub UC_find_windows_sp1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize


        ' Keeps the filter panel tall enough to end at the bottom edge of the product-filter
        ' control when that control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    Private Sub Find_SP_Windows_Disp()

        If Not Find_SP_Window_FLag Then
            btnfind_sp.Text = "增加产品筛选条件▼"

            UC_find_windows_sp1.Visible = False


            ' With the product filters hidden, the panel shrinks to the height of Pandj.
            Pan_find.Height = Pandj.Height

        Else

            btnfind_sp.Text = "隐藏产品筛选条件▲"

            UC_find_windows_sp1.Visible = True

            ' With the product filters shown, the panel grows to the bottom edge of the
            ' product-filter control.
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height

        End If

    End Sub

    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get


        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value

            ' The stored value is a control name, and only optdjtype_zsd.Name selects the first
            ' layout; any other value, including optdjtype_ydd.Name, gets the delete and 存为正式单
            ' layout.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                ' Both void buttons depend on the same permission key, so they are always enabled
                ' or disabled together.
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_正式单_作废", False, "")
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False

            End If

            ' Runs after the type-specific block on purpose, so in picker mode these buttons stay
            ' hidden whatever the document type or permissions.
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
    ''' The state must be stored before Cur_Find_DJ_TYPE is assigned below, because the setter reads
    ''' Work_State_str; the function always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        Work_State_str = _Work_State_str

        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                ' Full-row selection in picker mode lets SelectedRows be used by Ret_djbh instead
                ' of relying only on the current cell.
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Else
                BtnSelect_djbh.Visible = False

        End Select
        ' Reassigning the type reruns the setter so that picker mode hides the editing buttons at
        ' once.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        Return True
    End Function


    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbck_out.KeyDown, cmbck_in.KeyDown, CmbDjState.KeyDown, cmbdjbz.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, Optdispmode_tj.KeyDown, Optdispmode_mx.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, Txtdjbh.KeyDown, Optdispmode_dj.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next tab stop, searching nested containers and wrapping
            ' around at the end, so the filters can be filled in from the keyboard.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub my_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Applies the default button layout before any search has run.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date


        ' Both warehouse lists are filled the same way; "所有仓库" or an empty entry is later treated
        ' as no warehouse filter.
        Mdl_填充.Fill_Ck(cmbck_out, "转仓单", True, True)
        Mdl_填充.Fill_Ck(cmbck_in, "转仓单", True, True)
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Mdl_填充.Fill_DjState(CmbDjState, True)
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)

    End Sub


    ''' <summary>
    ''' Serves both the picker button and grid double-click; the button is visible only in picker
    ''' mode, so a double-click outside that mode opens the clicked document instead of returning
    ''' it.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DGV.DoubleClick, BtnSelect_djbh.Click
        '查找已有单号

        If Not Check_Btn_Allow() Then Exit Sub

        If BtnSelect_djbh.Visible Then

            ' Setting DialogResult closes a window shown with ShowDialog and returns OK, with the
            ' choice left in Select_djbh and Select_rq.
            If Ret_djbh() Then Me.DialogResult = DialogResult.OK

        Else

            btnlook_Click(DGV, e)

        End If

    End Sub

    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the grid only returns a selection in picker mode; otherwise it does nothing
            ' here.
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Function Ret_djbh() As Boolean
        '找到Select_djbh（）

        Dim ix As Integer
        ' With no whole row selected, the current cell's row is used and both arrays end up with
        ' exactly one element.
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""

            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Exit Function
            End If

            ' A row whose 日期 cell is not a date ends the function with False and no message,
            ' leaving Select_djbh(0) as "".
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Exit Function


            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString()


            ReDim Select_rq(0)

            Select_rq(0) = CDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)

        Else
            ' ix counts accepted rows from -1, so after the loop the arrays hold ix+1 entries.
            ix = -1
            For i As Integer = 0 To DGV.SelectedRows.Count - 1
                ' Rows without a date are skipped. For example, with three selected rows where the
                ' second has no date, ix ends at 1 and both arrays hold two entries in
                ' SelectedRows order.
                If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then Continue For


                ix = ix + 1
                ' ReDim Preserve on the first accepted row cuts any longer earlier array down to
                ' one element, so stale entries from a previous selection do not survive.
                ReDim Preserve Select_djbh(ix), Select_rq(ix)


                Select_djbh(ix) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString()
                Select_rq(ix) = CDate(DGV.SelectedRows(i).Cells("日期").Value)


            Next
            ' ix still -1 means every selected row was skipped, and that is reported like an empty
            ' selection.
            If ix = -1 Then

                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Exit Function

            End If

        End If


        Return True
    End Function

    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrn.Click
        ' The mode-specific name from Get_Tab_Dgv_Name lets each display mode keep its own print
        ' settings.
        Dim Frm As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "转仓单", "") '给DATAGRIDVIEW所在的窗体的名称，在打印模板中加“窗体名.DGV对象名”可以修改列宽  
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub


        Frm.ShowDialog()

        Frm.Dispose()

    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFind.Click

        Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Dispatches on the display mode; "outform_in_sqlstr" lets an outside caller supply the
    ''' product or document condition text in place of the built-in filter control.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        '对于Find_Type="sql",不带入"单据编号"，默认用UC_find_windows_sp1.Get_SQLstr构造查询条件
        '对于Find_Type="outform_in_sqlstr",不带入"单据编号"的英文名，外部用UC_find_windows_sp1.Get_SQLstr取得对应的筛选条件，然后带入

        '检查查询条件是否合规
        If Not Check_Start_Find_Condition() Then Exit Sub

        ' The three checks are independent; normally only one display-mode radio button is
        ' checked, so one query runs.
        If Optdispmode_dj.Checked Then Find_sp_hz(Find_Type, Outform_in_Sqlstr)

        If Optdispmode_mx.Checked Then Find_sp_mx(Find_Type, Outform_in_Sqlstr)

        If Optdispmode_tj.Checked Then Find_sp_tj(Find_Type, Outform_in_Sqlstr)

    End Sub

    ''' <summary>
    ''' Rejects a search when neither the valid nor the voided status is ticked, because the query
    ''' builders only skip the 作废 filter when both are ticked.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        '检查查询条件是否合规

        If Not chkzt_YXDJ.Checked And Not chkzt_ZFDJ.Checked Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Builds the detail-line view: an inner query picks 转仓单 detail rows and their product data,
    ''' and an outer query joins the document headers for the date, warehouse, remark, task and
    ''' state filters.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        Dim ZHJ_TXT As String = "产品名称"
        Dim HJ_Cols() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim SqlTempStr As String = ""

        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try

            Select Case Find_Type.ToLower
                Case "sql"
                    ' In "sql" mode the product condition is read only while the product-filter
                    ' area is shown; otherwise no product condition applies.
                    If Find_SP_Window_FLag Then SqlTempStr = UC_find_windows_sp1.Get_SQLstr()

                Case "outform_in_sqlstr"
                    SqlTempStr = Outform_in_Sqlstr
            End Select

            Dim MX_Sql_Str As String = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" & _
                    " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' IIf returns a Boolean, which becomes "True" or "False" in the concatenated SQL, so
            ' confirmed and unconfirmed documents are never mixed in one result.
            MX_Sql_Str = MX_Sql_Str & " where " & _
                        " 已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            If SqlTempStr <> "" Then
                ' The product condition goes into the inner query because it refers to 产品信息
                ' columns joined there.
                MX_Sql_Str = MX_Sql_Str & " and (" & SqlTempStr & ")"
            End If

            If Txtdjbh.Text <> "" Then MX_Sql_Str = MX_Sql_Str & " and [单据编号] like '%" & Sql_Txt(Txtdjbh.Text) & "%'"

            MX_Sql_Str = MX_Sql_Str & " and  业务类型='转仓单'"

            '转仓单中，因为增加了数量2，所以不可以直接用select  * from -----
            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库 as 转出仓库,dj.转入仓库"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量 is selected again as 数量2 only to create the column; the loop after loading
            ' overwrites it for every row.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",单品重量,重量小计,成本单价,成本金额,批次 "
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            SqlStr = SqlStr & " from (" & MX_Sql_Str & ") as djmx  "
            SqlStr = SqlStr & " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & _
                "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Txt(cmbdjbz.Text) & "%'"
            End If

            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Txt(txtscrwdh.Text) & "'"
            End If

            If cmbck_out.Text <> "" And cmbck_out.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Txt(cmbck_out.Text) & "'"
            End If
            If cmbck_in.Text <> "" And cmbck_in.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[转入仓库]='" & Sql_Txt(cmbck_in.Text) & "'"
            End If


            ' Both states ticked means no 作废 condition; exactly one ticked adds the matching
            ' condition. Check_Start_Find_Condition has already ruled out neither.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                '什么也不做，相当于不选择筛选
            Else
                If chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & False
                End If

                If chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & True
                End If

            End If

            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" is a special entry meaning any state other than '已完成'; any other
                    ' text must match 单据状态 exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"

                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"

                End Select
            End If

            ' Sorting by document number and then detail id keeps each document's lines together
            ' and in entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, dr)

            Dt = New DataTable
            ' Load consumes the reader into a fresh DataTable, so the earlier table is replaced
            ' and not merged.
            Dt.Load(dr)

            dr.Close()

            For i As Integer = 0 To Dt.Rows.Count - 1

                ' Recomputes 数量2 from each row's product number, 数量, 单位2 and 单位2_换算; a null 数量
                ' makes CDec throw, which ends in the error message below.
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            ' Unbinding first stops the grid from holding the old table while CLass_Dgv is
            ' reconfigured.
            DGV.DataSource = Nothing

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ZHJ_TXT
            CLass_Dgv.T_Sumcol_hjcols = HJ_Cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' The summary and colouring settings are assigned first, then the summary row is added
            ' and the table is bound.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()


            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            ' Runs after binding because it hides columns by name, which only exist once the new
            ' columns are in the grid.
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【转仓单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The Finally block closes the reader and restores the cursor and progress prompt
            ' whether the query succeeded or threw.
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the per-product totals view: an inner GROUP BY sums quantity, cost and weight per
    ''' 产品编号 over the filtered headers, and an outer query adds product details.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        Dim ZHJ_TXT As String = "产品名称"
        Dim HJ_Cols() As String = {"数量", "数量2", "成本金额", "重量小计"}

        Dim SqlTempStr As String = ""
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            ' No 单据编号 is returned in this mode, which is why Check_Btn_Allow blocks every document
            ' action while it is selected.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.成本金额) AS 成本金额,SUM(djmx.重量小计) AS 重量小计"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & _
                    "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If cmbck_out.Text <> "" And cmbck_out.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Txt(cmbck_out.Text) & "'"
            End If
            If cmbck_in.Text <> "" And cmbck_in.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[转入仓库]='" & Sql_Txt(cmbck_in.Text) & "'"
            End If

            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Txt(Txtdjbh.Text) & "%'"
            End If

            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)

            SqlStr = SqlStr & " and dj.业务类型='转仓单'"

            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                '什么也不做，相当于不选择筛选
            Else
                If chkzt_YXDJ.Checked Then
                    ' These unqualified columns are resolved against the joined tables of the
                    ' inner query, unlike the mx view where every header column is prefixed with
                    ' dj.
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
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                End Select
            End If


            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Txt(cmbdjbz.Text) & "%'"
            End If

            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Txt(txtscrwdh.Text) & "'"
            End If

            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 as 数量2 only reserves the column; it is replaced row by row after loading.
            Dim CPXX_Sql_Str As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计" & _
                                         "  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"


            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then SqlTempStr = UC_find_windows_sp1.Get_SQLstr

                Case "outform_in_sqlstr"
                    SqlTempStr = Outform_in_Sqlstr
            End Select

            If SqlTempStr <> "" Then
                ' The product condition filters the grouped rows through the outer join with 产品信息,
                ' so it can only narrow whole product totals.
                CPXX_Sql_Str = CPXX_Sql_Str & " where (" & SqlTempStr & ")"
            End If

            CPXX_Sql_Str = CPXX_Sql_Str & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(CPXX_Sql_Str.ToString, dr)

            Dt = New DataTable
            Dt.Load(dr)

            For i As Integer = 0 To Dt.Rows.Count - 1

                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next


            DGV.DataSource = Nothing


            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ZHJ_TXT
            CLass_Dgv.T_Sumcol_hjcols = HJ_Cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' Empty arguments here, unlike the other two modes which pass "作废" and "true"; the
            ' totals view has no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

            CLass_Dgv.OC_Dt_To_Dgv()


            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub
    Private Sub Check_Qx()

        ' Column names hidden by Set_DGV_YgQx depending on the employee's permissions; names
        ' absent from the current mode's columns are passed along as well.
        Dim YgQX_cols() As String = {"成本单价", "成本金额", "合计成本金额", "合计金额"}  '根据员工权限隐藏的列名
        Dim CZQX_cols() As String = {}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, YgQX_cols, CZQX_cols)
        ' Applies the second hiding rule for 转仓单 after the permission rule.
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "转仓单")

    End Sub

    ''' <summary>
    ''' Doubles single quotes so user text stays inside the quoted SQL literal; Nothing becomes "".
    ''' </summary>
    Private Function Sql_Txt(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns the window into a view-only list by hiding the filter panel and every button in
    ''' Pan_btn except view, print, multi-print, close and change; only direct children of Pan_btn
    ''' are checked.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False

        For Each ctl As Object In Pan_btn.Controls
            If TypeOf ctl Is Button Then
                Dim btn As Button = CType(ctl, Button)
                Select Case btn.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        btn.Visible = True

                    Case Else
                        btn.Visible = False

                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the one-row-per-document view; the reader is handed to CLass_Dgv, which fills Dt
    ''' itself through OC_SQLreader_fill_DT.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        ' Stored on every call, so a normal search from BtnFind clears any external filter
        ' remembered from an earlier call.
        _Outform_in_Sqlstr = Outform_in_Sqlstr

        Dim ZHJ_TXT As String = "单据编号"
        Dim HJ_Cols() As String = {"合计数量", "合计重量", "合计成本金额"}

        Dim SqlTempStr As String = ""
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = "select  单据编号, 日期,已审核,作废,单据状态,仓库 as 转出仓库,转入仓库,生产任务单_单据编号 "
            SqlStr = SqlStr & " ,合计数量,合计重量,合计成本金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & " from 业务单据   "

            ' Only "sql" mode adds the form's filters; any other Find_Type skips them, including
            ' the date range.
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & _
                        "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

                If cmbck_out.Text <> "" And cmbck_out.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [仓库]='" & Sql_Txt(cmbck_out.Text) & "'"
                End If

                If cmbck_in.Text <> "" And cmbck_in.Text <> "所有仓库" Then
                    SqlStr = SqlStr & " and [转入仓库]='" & Sql_Txt(cmbck_in.Text) & "'"
                End If

                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Txt(Txtdjbh.Text) & "%'"
                End If

                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)

                SqlStr = SqlStr & " and 业务类型='转仓单'"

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
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                    End Select
                End If


                If cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Txt(cmbdjbz.Text) & "%'"
                End If

                If txtscrwdh.Text <> "" Then
                    SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Txt(txtscrwdh.Text) & "'"
                End If


                If Find_SP_Window_FLag Then SqlTempStr = UC_find_windows_sp1.Get_SQLstr

                If SqlTempStr <> "" Then
                    Dim Sql_Str_in As String
                    Dim Sql_Str As String

                    ' Product filtering in this mode nests two IN subqueries: matching product
                    ' numbers, then the 转仓单 documents that contain any of those products.
                    Sql_Str_in = "select [产品编号] from [产品信息] where " & SqlTempStr
                    Sql_Str = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sql_Str_in & ") and 业务类型='转仓单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & Sql_Str & ")"

                End If

            Else
                ' The external text is appended straight after "from 业务单据", so it must start with
                ' its own where clause and supply every filter it needs.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If


            ' The ordering goes after the external text too, so that text must not end with its
            ' own order by.
            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, dr)

            Dt = New DataTable

            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' Unlike the other modes, the open reader is given to CLass_Dgv and read there in
            ' OC_SQLreader_fill_DT.
            CLass_Dgv.T_SQLreader = dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = ZHJ_TXT
            CLass_Dgv.T_Sumcol_hjcols = HJ_Cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()


            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【转仓单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frm As frmDgvMenu
        Frm = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y
        Frm.ShowDialog()
        Frm.Dispose()

        ' The grid-settings dialog can change the columns, so the permission-based hiding is
        ' applied again after it closes.
        Check_Qx()


    End Sub

    Private Sub btnlook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnlook.Click
        Dim _DJ_bh As String
        ' In the totals mode there are no document rows, so this ends early with a message.
        If Not Check_Btn_Allow() Then Exit Sub

        _DJ_bh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            ' A Nothing value in the 单据编号 cell of the current row makes ToString throw.
            _DJ_bh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        End If

        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(_DJ_bh, "转仓单", False, "", False)

    End Sub

    Private Sub btncopydj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btncopydj.Click

        Dim _DJ_bh As String
        If Not Check_Btn_Allow() Then Exit Sub

        _DJ_bh = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            _DJ_bh = DGV.CurrentRow.Cells("单据编号").Value.ToString
            ' Rows whose 单据编号 text contains 合计 are refused, so only a real document is opened; the
            ' final True argument is the only difference from btnlook.
            If _DJ_bh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
        End If

        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(_DJ_bh, "转仓单", False, "", True)

    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Both type handlers fire when the pair of radio buttons switches; each reads which one is
        ' checked, so the stored type is right whichever runs first.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        ' Searching only when this button becomes checked, and only once the form is visible,
        ' gives exactly one search per switch and none during loading.
        If Me.Visible And optdjtype_zsd.Checked Then Find_sp("sql")
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked Then Find_sp("sql")
    End Sub


    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Switching display mode reruns the search at once, so the grid always matches the
        ' selected mode once the form is shown.
        If Me.Visible And Optdispmode_dj.Checked Then Find_sp("sql")

    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then Find_sp("sql")
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then Find_sp("sql")
    End Sub

    Private Sub btndelydd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub

        ' Confirmation comes before the selection check, so the question is asked even when
        ' nothing is selected.
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim dj_bh() As String = {}


        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", dj_bh, False, False, True, False) Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(dj_bh, "转仓单", False, True, True)

            ' Row numbers are renumbered before the search below reloads the grid.
            CLass_Dgv.OC_Dgv_XH_rewrite()

            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
            Exit Sub
        End If


    End Sub

    Private Sub btndj_cxzf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndj_cxzf.Click

        If Not Check_Btn_Allow() Then Exit Sub
        ' Ret_djbh may collect several rows, but only the first selected document and its date are
        ' checked and voided.
        If Not Ret_djbh() Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub


        Dim Frm As New frmyw_zcd(True) '传入一个参数，说明此单据是调用过来的
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        If Frm.Dj_CXZF(Select_djbh(0)) Then Find_sp("sql")

        Frm.Dispose()

    End Sub

    Private Sub btndj_zf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndj_zf.Click

        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub
        Dim Frm As New frmyw_zcd(True) '传入一个参数，说明此单据是调用过来的
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        ' The grid is only reloaded when Dj_ZF reports success.
        If Frm.Dj_ZF(Select_djbh(0)) Then Find_sp("sql")

        Frm.Dispose()


    End Sub


    Private Function Get_Tab_Dgv_Name() As String

        ' The key has the form "<form name>.<grid name>.<mode>", for example ending in ".明细" for
        ' the detail view, so layouts, sums and print settings are kept per mode; "" comes back
        ' when no mode is checked.
        If Optdispmode_dj.Checked Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        End If

        Return ""

    End Function

    Private Function Check_Btn_Allow() As Boolean

        ' Only the totals mode is blocked, because its rows carry no 单据编号 for the actions to use.
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")

            Return False
        End If

        Return True
    End Function

    Private Sub btnprn_mult_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnprn_mult.Click
        Dim Frm As Frmprndj_mult = New Frmprndj_mult("转仓单")
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub BtnDjsh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        '先察看是否选择了单据
        Dim dj_bh() As String = {}
        ' Each selected document is confirmed in its own frmyw_zcd instance; the first failure
        ' stops the loop, and the grid is still reloaded so already changed documents show their
        ' new state.
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", dj_bh, False, False, True, False) Then

            For i As Integer = 0 To dj_bh.GetUpperBound(0)

                Dim Frm As frmyw_zcd = New frmyw_zcd(True)

                If Not Frm.DJ_SH(dj_bh(i), True, True) Then Frm.Dispose() : Exit For

                Frm.Dispose()

            Next
            Find_sp("sql")

        Else

            MsgBox("您还没有选中单据，请点击表格选择单据")

            Exit Sub

        End If

    End Sub

    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        '先察看是否选择了单据


        Dim dj_bh() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", dj_bh, False, False, True, False) Then
            For i As Integer = 0 To dj_bh.GetUpperBound(0)

                Dim Frm As frmyw_zcd = New frmyw_zcd(True)


                ' Same pattern as BtnDjsh_Click: the loop stops at the first document that fails,
                ' and the search still reruns.
                If Not Frm.DJ_CxSH(dj_bh(i), False) Then Frm.Dispose() : Exit For
                Frm.Dispose()

            Next

            Find_sp("sql")

        Else

            MsgBox("您还没有选中单据，请点击表格选择单据")

            Exit Sub

        End If


    End Sub
    Private Sub btnchg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)

    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click

        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub


        ' Every selected document's date must pass Check_JZ_Date; if any one fails, none of the
        ' remarks are changed.
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next


        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Select_djbh, "转仓单") Then
            ' A document-view result produced by an external filter is refreshed with that same
            ' filter; every other case reruns the normal search.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else

                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If

    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        '检查是否在记帐日期内

        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            ' The same date check as the remark change: one failing date cancels the state change
            ' for all selected documents.
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next

        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Select_djbh, "转仓单") Then
            ' Refresh rule shared with the remark change, so a grid produced by an external filter
            ' keeps showing that subset.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else

                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If


    End Sub

    Private Sub DGV_MouseUp(sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp

        ' Right-clicks are handed to proc_dgv_mouse_right together with the current document type,
        ' so the context actions can match confirmed or unconfirmed documents.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '单击鼠标右键时的响应事件
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, Cur_Find_DJ_TYPE)
        End If

    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' Opens the 转仓单 entry window through the main menu module instead of from this form.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存转仓()
    End Sub

    ''' <summary>
    ''' Whatever Select_Djbh returns replaces the task-number filter text, which the next search
    ''' then matches exactly.
    ''' </summary>
    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        '查找已有单号
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")

    End Sub
End Class
