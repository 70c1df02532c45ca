''' <summary>
''' Search window for 采购订单 documents. It builds an OleDb SQL string from the filter controls, runs
''' it through CNmain.RunSql and shows the result in DGV through the shared CLass_Dgv helper.
''' Find_sp picks the query from the display mode: Find_sp_hz lists one row per document, Find_sp_mx
''' lists one row per detail line joined to its header, and Find_sp_tj sums detail lines per 产品编号.
''' Each fill replaces the field Dt, hands it to CLass_Dgv for a sum row and the grid, and then
''' calls Check_Qx. In "单选" mode Ret_djbh fills Select_djbh for the caller, and the other buttons
''' act on the selected rows and then run Find_sp again so the grid shows the change.
''' </summary>
Public Class frmyw_cgdd_find
    ''' <summary>
    ''' Grid helper shared by all three query methods; each fill reassigns its T_ properties before
    ''' calling its OC_ methods, and the column-header click handler forwards to it as well.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Last query built by a find method; because it is a field, each query method rebuilds it from
    ''' scratch rather than appending to an earlier query.
    ''' </summary>
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Document numbers collected by Ret_djbh, in selection order; public so a caller using "单选"
    ''' mode can read them once DialogResult is OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Dates of the same rows, index-aligned with Select_djbh, so the handlers can run
    ''' Check_JZ_Date for each chosen document.
    ''' </summary>
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of the checked document-type radio button, either optdjtype_zsd or
    ''' optdjtype_ydd.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State; the value "单选" makes the Cur_Find_DJ_TYPE setter hide the
    ''' action buttons.
    ''' </summary>
    Dim Work_State_str = ""
    ''' <summary>
    ''' True while UC_find_windows_sp1 is expanded; only then does its Get_SQLstr text take part in
    ''' a "sql" search.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Outform_in_Sqlstr from the last Find_sp_hz call, so the remark and status handlers can
    ''' repeat a search that came from another form; a later Find_sp("sql") through Find_sp_hz
    ''' stores an empty string here again.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""

    ''' <summary>
    ''' Runs the view permission check right after the designer setup; when OC_Check_Ygqx returns
    ''' False the form is closed and the constructor returns.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("采购订单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the product filter layout whenever the form is activated, by assigning the flag
    ''' to itself so the property setter redraws it.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Toggles the product filter panel; going through the property rather than the field is what
    ''' resizes Pan_find and relabels the button.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' The setter stores the flag and then calls Find_SP_Windows_Disp, so any assignment, even of
    ''' the same value, refreshes the layout.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Set(value As Boolean)
            '显示窗口
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
        Get
            Return Find_SP_Window_FLag
        End Get
    End Property

    ''' <summary>
    ''' Makes Pan_find end at the bottom edge of UC_find_windows_sp1 whenever that control resizes,
    ''' whether or not it is visible.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    ''' <summary>
    ''' Collapsed, Pan_find takes the height of Pandj so only the document filters show; expanded,
    ''' it reaches the bottom of UC_find_windows_sp1, and the button text switches to the opposite
    ''' action.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
            Me.btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Me.Pan_find.Height = Me.Pandj.Height
        Else
            Me.btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Me.Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub

    ''' <summary>
    ''' The setter shows or hides the action buttons for the chosen document type and enables
    ''' several of them from separate OC_Check_Ygqx permission checks.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Set(value As String)
            _Cur_Find_DJ_TYPE = value '保存

            ' For optdjtype_zsd documents, delete and 存为正式单 are hidden, and the void and undo-void
            ' buttons are shown but enabled only with the 采购订单_正式单_作废 right.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                btndj_cxzf.Enabled = OC_Check_Ygqx("采购订单_正式单_作废", False, "") '调整权限
                btndj_zf.Enabled = OC_Check_Ygqx("采购订单_正式单_作废", False, "") '调整权限

                更改实际到货日期ToolStripMenuItem.Enabled = OC_Check_Ygqx("采购订单_正式单_修改单据状态", False, "") '调整权限

                BtnCxsh.Visible = OC_Check_Ygqx("采购订单_存为待审核单", False, "") '调整权限
            Else
                ' For the other document type, delete and 存为正式单 depend on their own rights and all
                ' void-related buttons are hidden.
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("采购订单_存为正式单", False, "") '调整权限
                btndelydd.Enabled = OC_Check_Ygqx("采购订单_待审核单_删除", False, "") '调整权限

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            ' Runs after both branches so that in "单选" mode the action buttons stay hidden for
            ' either document type; Work_State_str therefore has to be set before this property,
            ' as Set_Window_Work_State does.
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

    ''' <summary>
    ''' Records the work state first and only then assigns Cur_Find_DJ_TYPE so the setter sees it;
    ''' in "单选" mode the select button appears and DGV selects whole rows. Returns True in every
    ''' case.
    ''' </summary>
    Public Function Set_Window_Work_State(_Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str '记录
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select
        Me.Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function

    ''' <summary>
    ''' Enter on any of these filter controls moves focus to the next tab stop, wrapping at the end.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, Txtdjbh.KeyDown, CmbDjState.KeyDown, chkjhrq.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, txtscrwdh.KeyDown, cmbcg_type.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets defaults in order: the document type and its buttons, both date ranges from
    ''' Get_ReportFind_Start_Date and Get_ReportFind_End_Date, then the lookup lists. No query runs
    ''' here, and the radio handlers search only once Me.Visible is True.
    ''' </summary>
    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        DTPrq1.Value = Get_ReportFind_Start_Date() '起始日期
        DTPrq2.Value = Get_ReportFind_End_Date() '截止日期

        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1) '填充控件
        dtpjhrq1.Value = Get_ReportFind_Start_Date() '起始日期
        dtpjhrq2.Value = Get_ReportFind_End_Date() '截止日期

        Fill_DjState(CmbDjState, True)

        Fill_cgtype(cmbcg_type, True)

        Uc_Gys1.Fill_Val()

        txtscrwdh.Text = ""

        CmbJsr.Fill_Val(SysVal_Yginfo, False)
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' Passes the current handler code into Select_gh and writes the returned code back into
        ' CmbJsr.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh())) '选择员工
    End Sub

    ''' <summary>
    ''' Button click and grid double-click share this handler: with BtnSelect_djbh visible (the "单选"
    ''' mode) the selection goes back to the caller, otherwise the current row's document opens
    ''' through btnlook_Click.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Check_Btn_Allow() = False Then Exit Sub

        If BtnSelect_djbh.Visible = True Then '单选
            If Ret_djbh() = True Then
                Me.DialogResult = DialogResult.OK
            End If
        Else '查看单据信息
            btnlook_Click(DGV, e)
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms the selection only in "单选" mode; in the other modes this handler does nothing
    ''' with it.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible = True Then '单选
                If Check_Btn_Allow() = False Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid and returns True when at least one document
    ''' row was found. Rows whose 日期 cell is not a date are total rows and are skipped.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim cols_id As Integer, ii As Integer

        ' With no full-row selection, the method falls back to the row of the current cell.
        If Me.DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' A total row here returns False without a message, leaving Select_djbh holding one
            ' empty string.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then '此行是总行，不能查看
                Return False
            Else
                ReDim Select_djbh(0)
                Select_djbh(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
                ReDim Select_rq(0)
                Select_rq(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
            End If

        Else
            ' cols_id is the last used index: for three selected rows where the second is the
            ' total row it goes -1, 0, 1, leaving both arrays with two entries.
            cols_id = -1
            For ii = 0 To Me.DGV.SelectedRows.Count - 1 '包含不连续区域的单元格
                If Not IsDate(DGV.SelectedRows(ii).Cells("日期").Value) Then
                Else
                    cols_id = cols_id + 1
                    ReDim Preserve Select_djbh(0 To cols_id)
                    Select_djbh(cols_id) = Me.DGV.SelectedRows(ii).Cells("单据编号").Value.ToString
                    ReDim Preserve Select_rq(0 To cols_id)
                    Select_rq(cols_id) = Me.DGV.SelectedRows(ii).Cells("日期").Value

                End If
            Next ii
            ' Every selected row was a total row, so nothing was collected.
            If cols_id = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If


        Return True

    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Opens the print form for the current grid with the same layout key that Get_Tab_Dgv_Name
        ' gives the grid.
        Dim JJJJF As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "采购订单", "")
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
        Else
            JJJJF.ShowDialog()
            JJJJF.Dispose()
        End If
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp(Find_Type:="sql")
    End Sub

    ''' <summary>
    ''' Entry point for every refresh. Find_Type "sql" builds the filters from this form's controls,
    ''' while "outform_in_sqlstr" uses caller text instead, whose role differs by mode (see each
    ''' query method). The query that runs is the one for each checked display-mode option.
    ''' </summary>
    Public Sub Find_sp(Find_Type As String, Optional Outform_in_Sqlstr As String = "")

        If Check_Start_Find_Condition() = False Then Exit Sub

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
    ''' Rejects a search with both status boxes cleared, because the 作废 filter in the queries
    ''' handles only both, only valid or only voided.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lists each detail line of matching documents. An inner query filters 业务单据明细 lines with
    ''' product data from 产品信息, and the outer query joins the header query on 单据编号 and applies the
    ''' header filters, so product and header conditions sit in different WHERE clauses.
    ''' </summary>
    Private Sub Find_sp_mx(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim SqlStr2 As String
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim ii As Integer
        Dim Find_Sp_Sqlstr = ""
        ' Columns handed to CLass_Dgv as the ones to total in the sum row.
        Dim strings_hj() As String = {"数量", "数量2", "含税金额", "不含税金额", "已采购入库数", "已采购入库数2", "到货数", "验收合格数", "验收不合格数"}

        Me.Cursor = Cursors.WaitCursor '鼠标等待状态

        Try
            ' In this mode the outside text is used as a product condition inside the inner detail
            ' query, in the same place as the product filter panel's text.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Find_Sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_Sp_Sqlstr = Outform_in_Sqlstr
            End Select

            ' Header rows with the supplier name joined in; used below as the derived table dj.
            Dim SqlStr3 = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"

            '查询语句
            SqlStr2 = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 " _
                     & " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' Concatenating a Boolean gives True or False, so with optdjtype_zsd checked the
            ' clause reads where 已审核=True.
            SqlStr2 = SqlStr2 & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

            If Find_Sp_Sqlstr <> "" Then SqlStr2 = SqlStr2 & " and (" & Find_Sp_Sqlstr & ")" '增加查询语句

            ' Partial match on the number; quotes are doubled, so ab'c is sent as ab''c.
            If Me.Txtdjbh.Text <> "" Then SqlStr2 = SqlStr2 & " and [单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'" '增加查询语句

            SqlStr2 = SqlStr2 & " and  业务类型='采购订单'"

            ' 数量2 and 已采购入库数2 are selected only as placeholder columns that the loop after loading
            ' overwrites; the other aliases rename stored columns to the captions the grid shows.
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.交货日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",盈亏金额 as 含税单价,金额 as 含税金额,税率,折扣,单价 as 不含税单价,已出库数量 as 不含税金额   "
            SqlStr = SqlStr & " , 盘点前数量 as 到货数,盘点前金额 as 验收合格数,盈亏数量 as 验收不合格数,已入库数量 as 已采购入库数,已入库数量 as 已采购入库数2"
            SqlStr = SqlStr & ",备注,要求到货日期,实际到货日期"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            SqlStr = SqlStr & " from (" & SqlStr2 & ") as djmx  "
            SqlStr = SqlStr & " left join (" & SqlStr3 & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' Document date range from DTPrq1 to DTPrq2, both ends included by between, each
            ' formatted with OC_format_DateTime.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"

            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If

            If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & txtscrwdh.Text.Replace("'", "''") & "'"

            ' The supplier is matched by name here, from Uc_Gys1.Getmc, while the other two modes
            ' match 单位编号 from GetBh.
            If Uc_Gys1.Getmc() <> "" Then SqlStr = SqlStr & " and dj.[供应商]='" & Uc_Gys1.Getmc().Replace("'", "''") & "'"

            ' Both boxes checked means no 作废 condition; Check_Start_Find_Condition has already
            ' ruled out neither being checked.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then SqlStr = SqlStr & " and dj.[作废]= " & False '只读取有效单据
                If chkzt_ZFDJ.Checked = True Then SqlStr = SqlStr & " and dj.[作废]= " & True  '只读取作废单据 
            End If

            ' "所有未完成" keeps any status other than 已完成; any other text must match exactly.
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            ' Empty or "所有" leaves the purchase type open; otherwise the text is matched against
            ' 转入仓库.
            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & cmbcg_type.Text.Replace("'", "''") & "'"
            End If

            ' Keeps the lines of one document together, in id order within it.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。") '打开进度条

            Call CNmain.RunSql(SqlStr.ToString, dr) '执行查询
            Dt = New DataTable '新建表
            Dt.Load(dr) '加载数据表
            dr.Close() '关闭记录集

            ' Replaces each placeholder with Cmp_DwSL_To_Dw2SL given the product code, the
            ' quantity, 单位2 and 单位2_换算, for both the ordered and the received quantity.
            For ii = 0 To Dt.Rows.Count - 1
                Dt.Rows(ii).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(ii).Item("产品编号").ToString, Dt.Rows(ii).Item("数量"), Dt.Rows(ii).Item("单位2").ToString, Dt.Rows(ii).Item("单位2_换算").ToString)

                Dt.Rows(ii).Item("已采购入库数2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(ii).Item("产品编号").ToString, Dt.Rows(ii).Item("已采购入库数"), Dt.Rows(ii).Item("单位2").ToString, Dt.Rows(ii).Item("单位2_换算").ToString)
            Next ii

            ' The old source is detached and all T_ properties are set first; only then is the sum
            ' row added and the table written to the grid.
            DGV.DataSource = Nothing '清空表格
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "产品名称"
            CLass_Dgv.T_Sumcol_hjcols = strings_hj
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '生成总行

            CLass_Dgv.OC_Dt_To_Dgv() '写入表格
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "") '设置作废和回单单据的单据颜色
            ' Column permission rules are applied after every fill.
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【采购订单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the reader even when the query or load failed, then restores the cursor and
            ' closes the progress prompt.
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default '鼠标默认状态
            Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sums matching detail lines per 产品编号. The inner query joins each line to its header, applies
    ''' the header filters and groups by 产品编号 with SUM on each quantity and amount; the outer query
    ''' adds product data and takes any product condition as its WHERE. For example, two orders with
    ''' 5 and 3 of one product give one row with 数量 8.
    ''' </summary>
    Private Sub Find_sp_tj(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        Dim SqlStr2 As String
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim ii As Integer
        Dim Find_Sp_Sqlstr = ""
        Dim strings_hj() As String = {"数量", "数量2", "含税金额", "不含税金额", "已采购入库数", "已采购入库数2", "到货数", "验收合格数", "验收不合格数"}

        Me.Cursor = Cursors.WaitCursor '鼠标等待状态

        Try

            '查询语句
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量, SUM(djmx.盘点前数量) as 到货数,SUM(djmx.盘点前金额) as 验收合格数,SUM(djmx.盈亏数量) as 验收不合格数,SUM(djmx.已入库数量) AS 已采购入库数 ,SUM(djmx.金额) AS 含税金额 ,SUM(djmx.已出库数量) AS 不含税金额"

            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
            End If
            If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  dj.[经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"
            ' Here the number match is on the detail line's own 单据编号.
            If Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Txtdjbh.Text.Replace("'", "''") & "%'"

            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='采购订单'"
            If Uc_Gys1.GetBh() <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh().Replace("'", "''") & "'"
            End If
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
            Else
                If chkzt_YXDJ.Checked = True Then SqlStr = SqlStr & " and [作废]= " & False '只读取有效单据
                If chkzt_ZFDJ.Checked = True Then SqlStr = SqlStr & " and [作废]= " & True  '只读取作废单据 
            End If
            If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & txtscrwdh.Text.Replace("'", "''") & "'"
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                SqlStr = SqlStr & " and [转入仓库]= '" & cmbcg_type.Text.Replace("'", "''") & "'"
            End If
            ' The grouped rows carry no 单据编号, which is why Check_Btn_Allow blocks document actions
            ' in this mode.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 数量2 and 已采购入库数2 start as copies of 单位2_换算 and are replaced in the loop below.
            SqlStr2 = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.含税金额,mx.不含税金额,mx.到货数,mx.验收合格数,mx.验收不合格数,mx.已采购入库数,单位2_换算 as 已采购入库数2" _
                     & "  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Me.Find_SP_Window_FLag Then
                        Find_Sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_Sp_Sqlstr = Outform_in_Sqlstr
            End Select
            ' The product condition applies to the grouped rows joined with 产品信息, not to
            ' individual lines.
            If Find_Sp_Sqlstr <> "" Then
                SqlStr2 = SqlStr2 & " where (" & Find_Sp_Sqlstr & ")" '增加查询语句
            End If


            SqlStr2 = SqlStr2 & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。") '打开进度条

            Call CNmain.RunSql(SqlStr2.ToString, dr) '执行查询
            Dt = New DataTable '新建表
            Dt.Load(dr) '加载数据表

            For ii = 0 To Dt.Rows.Count - 1
                Dt.Rows(ii).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(ii).Item("产品编号").ToString, Dt.Rows(ii).Item("数量"), Dt.Rows(ii).Item("单位2").ToString, Dt.Rows(ii).Item("单位2_换算").ToString)

                Dt.Rows(ii).Item("已采购入库数2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(ii).Item("产品编号").ToString, Dt.Rows(ii).Item("已采购入库数"), Dt.Rows(ii).Item("单位2").ToString, Dt.Rows(ii).Item("单位2_换算").ToString)
            Next ii
            DGV.DataSource = Nothing '清空表格

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "产品名称"
            CLass_Dgv.T_Sumcol_hjcols = strings_hj
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()

            ' This result has no 作废 column, so the sum row gets empty arguments and no void
            ' colouring is applied afterwards.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "") '生成总行
            CLass_Dgv.OC_Dt_To_Dgv() '写入表格
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default '鼠标默认状态
            Prompt_Proc_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Passes the named cost and amount columns to Set_DGV_YgQx and then runs
    ''' Set_DGV_Hide_Dw2_XLH_PC; called after every fill and after the column settings dialog, so
    ''' the rules hold whenever the grid changes.
    ''' </summary>
    Private Sub Check_Qx()
        Dim panel_array() As String = {"成本单价", "金额", "合计金额"}
        Dim dgv_array() As String = {}
        Set_DGV_YgQx(DGV, panel_array, dgv_array)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购订单")
    End Sub

    ''' <summary>
    ''' Hides the filter panel and every button placed directly in Pan_btn except the five named
    ''' here; buttons inside other containers are not touched.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        Dim Trol As Object
        For Each Trol In Pan_btn.Controls
            If TypeOf Trol Is Button Then
                With (CType(Trol, Button))
                    Select Case .Name
                        Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                            .Visible = True
                        Case Else
                            .Visible = False
                    End Select
                End With
            End If
        Next Trol
    End Sub

    ''' <summary>
    ''' Lists one row per document from 业务单据 with the supplier name. With Find_Type "sql" the WHERE
    ''' clause comes from the form's controls; with any other value Outform_in_Sqlstr is appended as
    ''' is right after the FROM clause, so it must bring its own where and fit before the trailing
    ''' order by.
    ''' </summary>
    Public Sub Find_sp_hz(Find_Type As String, Optional Outform_in_Sqlstr As String = "")
        ' Stored before anything else so the change handlers can repeat this exact search; a "sql"
        ' call stores an empty string.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim SqlStr2 As String
        Dim SqlStr3 As String
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Find_Sp_Sqlstr = ""
        Dim strings_hj() As String = {"合计数量", "合计含税金额", "合计不含税金额", "到货数", "验收合格数", "验收不合格数", "入库数"}

        Me.Cursor = Cursors.WaitCursor '鼠标等待状态

        Try

            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,交货日期,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量,合计金额 as 合计含税金额,合计成本金额 as 合计不含税金额"
            SqlStr = SqlStr & " , 合计盘点前数量 as 到货数,合计盘点前金额 as 验收合格数,合计盈亏数量 as 验收不合格数,合计盈亏金额 as 入库数,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期,转入仓库 as 采购类型"
            SqlStr = SqlStr & "  from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            If Find_Type.ToLower = "sql" Then
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                If CmbJsr.GetGh() <> "" Then SqlStr = SqlStr & " and  [经手人]='" & CmbJsr.GetGh().Replace("'", "''") & "'"

                If chkjhrq.Checked = True Then
                    SqlStr = SqlStr & " and  [交货日期] between ###" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"
                End If
                If Me.Txtdjbh.Text <> "" Then SqlStr = SqlStr & " and [单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'"

                If txtscrwdh.Text <> "" Then SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & txtscrwdh.Text.Replace("'", "''") & "'"

                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='采购订单'"
                If Uc_Gys1.GetBh() <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Uc_Gys1.GetBh().Replace("'", "''") & "'"
                End If
                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then
                Else
                    If chkzt_YXDJ.Checked = True Then SqlStr = SqlStr & " and [作废]= " & False '只读取有效单据
                    If chkzt_ZFDJ.Checked = True Then SqlStr = SqlStr & " and [作废]= " & True  '只读取作废单据 
                End If
                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If
                If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                    SqlStr = SqlStr & " and [转入仓库]= '" & cmbcg_type.Text.Replace("'", "''") & "'"
                End If

                If Find_SP_Window_FLag Then
                    Find_Sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr()
                End If

                ' A product condition keeps documents with at least one matching product: matching
                ' 产品编号 values give 单据编号 values from 采购订单 detail rows, and those limit the headers.
                If Find_Sp_Sqlstr <> "" Then '产品组合条件
                    SqlStr3 = "select [产品编号] from [产品信息] where " & Find_Sp_Sqlstr
                    SqlStr2 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & SqlStr3 & ") and 业务类型='采购订单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & SqlStr2 & ")" '增加查询语句
                End If

            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If



            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。") '打开进度条

            ' In this mode the reader goes to CLass_Dgv through T_SQLreader and is loaded by
            ' OC_SQLreader_fill_DT instead of DataTable.Load.
            Call CNmain.RunSql(SqlStr.ToString, dr) '执行查询
            Dt = New DataTable '新建表

            DGV.DataSource = Nothing '清空表格
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = "单据编号"
            CLass_Dgv.T_Sumcol_hjcols = strings_hj
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT() '加载数据表

            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '生成总行
            CLass_Dgv.OC_Dt_To_Dgv() '写入表格

            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "") '设置作废和回单单据的单据颜色
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【采购订单】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(dr) Then dr.Close()
            Me.Cursor = Cursors.Default '鼠标默认状态
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the column settings at the mouse position with the current mode's layout key, then
    ''' re-applies Check_Qx.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim frmset As frmDgvMenu
        frmset = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        frmset.Left = MousePosition.X
        frmset.Top = MousePosition.Y

        frmset.ShowDialog()
        frmset.Dispose()
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens the current row's document through Ywdj_Look_DJ; summary mode is refused first because
    ''' its rows have no 单据编号.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Ywdj_Look_DJ(Djbh, "采购订单", False, "", False)
    End Sub

    ''' <summary>
    ''' Same as viewing, but passes True as the last argument to Ywdj_Look_DJ and refuses a number
    ''' containing "合计" as a total row.
    ''' </summary>
    Private Sub btncopydj_Click(sender As Object, e As EventArgs) Handles btncopydj.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Djbh.IndexOf("合计") >= 0 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Call Ywdj_Look_DJ(Djbh, "采购订单", False, "", True)
    End Sub

    ''' <summary>
    ''' Both radio handlers fire on one switch; only the one whose button became checked searches,
    ''' so the grid is queried once, and Me.Visible keeps them from searching while the form is
    ''' still loading.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_zsd.Checked Then Find_sp("sql")
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible And optdjtype_ydd.Checked Then Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Switching display mode re-runs the search in the newly checked mode; the event of the option
    ''' being unchecked does nothing.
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

    ''' <summary>
    ''' After confirmation, collects 单据编号 from the selected rows through Select_Dgv_Rows and deletes
    ''' them in one call, then renumbers the grid and searches again.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim Djbh() As String = {}

        If Select_Dgv_Rows(DGV, "单据编号", Djbh, False, False, True, False) = True Then
            Ywdj_Del(Djbh, "采购订单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
            Exit Sub
        End If
        MsgBox("您还没有选中单据，请点击表格进行选择")
    End Sub

    ''' <summary>
    ''' Acts on the first collected document only, after Check_JZ_Date accepts its date; a
    ''' frmyw_cgdd is created with True to run Dj_CXZF and disposed afterwards, and the grid is
    ''' refreshed only on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Check_Btn_Allow() = False Then Exit Sub


        If Ret_djbh() = False Then Exit Sub '返回单据编号
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub

        Dim JJJJF As New frmyw_cgdd(True)
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
            Exit Sub
        End If

        If JJJJF.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        JJJJF.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as undoing a void, but runs Dj_ZF on the first collected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub '返回单据编号
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub

        Dim JJJJF As New frmyw_cgdd(True)
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
            Exit Sub
        End If

        If JJJJF.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If
        JJJJF.Dispose()
    End Sub

    ''' <summary>
    ''' Layout key per display mode, made of form name, grid name and a mode suffix, so form F and
    ''' grid G give F.G.明细 in detail mode; with no mode checked the result is an empty string.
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
    ''' Summary rows are per product with no 单据编号, so the document actions in this form call this
    ''' first.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim JJJJF As New Frmprndj_mult("采购订单")
        JJJJF.ShowDialog()
        JJJJF.Dispose()
    End Sub

    ''' <summary>
    ''' Processes the selected documents one at a time; the first DJ_SH that returns False stops the
    ''' loop and leaves later documents untouched, and the grid is refreshed in either case.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim ii As Integer
        Dim Djbh() As String = {}

        If Select_Dgv_Rows(DGV, "单据编号", Djbh, False, False, True, False) Then
            For ii = 0 To Djbh.GetUpperBound(0)
                Dim JJJJF As New frmyw_cgdd(True)
                If JJJJF.DJ_SH(Djbh(ii), True, True) = False Then
                    JJJJF.Dispose()
                    Exit For
                End If
                JJJJF.Dispose()
            Next ii
            Find_sp("sql")
            Exit Sub
        End If
        MsgBox("您还没有选中单据，请点击表格选择单据")
    End Sub

    ''' <summary>
    ''' Runs DJ_CxSH on each selected document under the same stop-at-first-failure rule, then
    ''' refreshes.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim ii As Integer
        Dim Djbh() As String = {}

        If Select_Dgv_Rows(DGV, "单据编号", Djbh, False, False, True, False) Then
            For ii = 0 To Djbh.GetUpperBound(0)
                Dim JJJJF As New frmyw_cgdd(True)
                If JJJJF.DJ_CxSH(Djbh(ii), False) = False Then
                    JJJJF.Dispose()
                    Exit For
                End If
                JJJJF.Dispose()
            Next ii
            Find_sp("sql")
            Exit Sub
        End If
        MsgBox("您还没有选中单据，请点击表格选择单据")
    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Each selected document date must pass Check_JZ_Date, and one failure cancels the whole
    ''' change. After a successful change the search is repeated as it was last run: with the stored
    ''' outside text if there is one, otherwise from the controls.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        Dim ii As Integer
        For ii = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(ii)) = False Then Exit Sub
        Next ii

        If Chg_Djbz_Window(Select_djbh, "采购订单") Then
            If _Outform_in_Sqlstr = "" Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the remark change, but through Chg_DjZT_Window.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub

        If Ret_djbh() = False Then Exit Sub
        Dim ii As Integer
        For ii = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(ii)) = False Then Exit Sub
        Next ii

        If Chg_DjZT_Window(Select_djbh, "采购订单") Then
            If _Outform_in_Sqlstr = "" Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the current row only and opens it through Ywdj_Look_DJ with the mode text for changing
    ''' the actual arrival date and received quantity; the Cur_Find_DJ_TYPE setter decides whether
    ''' this menu item is enabled.
    ''' </summary>
    Private Sub 更改实际到货日期ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改实际到货日期ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Call Ywdj_Look_DJ(Djbh, "采购订单", False, "更改实际到货日期和已入库数量", False)
    End Sub

    ''' <summary>
    ''' Opens the arrival search form for the current order. Values are set after Show, so they are
    ''' assigned after that form's Load has run, and its search then uses the range OC_Min_Date to
    ''' OC_Max_Date with this order number.
    ''' </summary>
    Private Sub btnlook_dhinfo_Click(sender As Object, e As EventArgs) Handles btnlook_dhinfo.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Djbh = "" Then
            MessageBox.Show("单据编号为空,请重新选择!")
            Exit Sub
        End If
        Dim JJJJF As New frmyw_cgdhd_find()
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
            Exit Sub
        End If
        JJJJF.Show()

        JJJJF.DTPrq1.Value = OC_Min_Date
        JJJJF.DTPrq2.Value = OC_Max_Date
        JJJJF.txtcgdd_djbh.Text = Djbh
        JJJJF.Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Same pattern, opening the acceptance search form for the current order.
    ''' </summary>
    Private Sub btnlook_ysinfo_Click(sender As Object, e As EventArgs) Handles btnlook_ysinfo.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Djbh = "" Then
            MessageBox.Show("单据编号为空,请重新选择!")
            Exit Sub
        End If
        Dim JJJJF As New frmyw_cgys_find()
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
            Exit Sub
        End If
        JJJJF.Show()

        JJJJF.DTPrq1.Value = OC_Min_Date
        JJJJF.DTPrq2.Value = OC_Max_Date
        JJJJF.txtcgdd_djbh.Text = Djbh
        JJJJF.Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Same pattern, opening the purchase receipt search form for the current order.
    ''' </summary>
    Private Sub btnlook_rkinfo_Click(sender As Object, e As EventArgs) Handles btnlook_rkinfo.Click
        If Check_Btn_Allow() = False Then Exit Sub

        Dim Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        If Djbh = "" Then
            MessageBox.Show("单据编号为空,请重新选择!")
            Exit Sub
        End If
        Dim JJJJF As New frmyw_cgrkd_Find()
        If JJJJF Is Nothing OrElse JJJJF.IsDisposed Then
            Exit Sub
        End If
        JJJJF.Show()

        JJJJF.DTPrq1.Value = OC_Min_Date
        JJJJF.DTPrq2.Value = OC_Max_Date
        JJJJF.txtcgdd_djbh.Text = Djbh
        JJJJF.Find_sp("sql", "")
    End Sub

    ''' <summary>
    ''' Right clicks are passed to proc_dgv_mouse_right with the screen mouse position and the
    ''' document kind.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then '判断你点的是不是右键
            proc_dgv_mouse_right(sender, e, MousePosition, "采购订单")
        End If
    End Sub

    ''' <summary>
    ''' Replaces the production task number filter with whatever Select_Djbh returns for "生产任务单".
    ''' </summary>
    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        Menu_采购订单()
    End Sub
End Class
