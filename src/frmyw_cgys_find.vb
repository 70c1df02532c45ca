' Implements a search window for 采购验收 documents. The grid can show one row per document header,
' one row per detail line joined to its header, or quantities grouped per product. The filter
' controls feed SQL strings that are sent through CNmain.RunSql. The rows are loaded into a
' DataTable and handed to the shared CLass_Dgv helper, which adds the totals row and binds the
' grid. The action buttons then work on the grid selection, which Ret_djbh or Select_Dgv_Rows turn
' into document numbers. After any change they re-run the search. Callers can also open the window
' for picking a single document and read Select_djbh once DialogResult is OK.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MainWindow_Menu

Public Class frmyw_cgys_find

    ''' <summary>
    ''' A single helper instance is reused by every search mode and by the column-header click. Each
    ''' search re-assigns its T_ properties before calling the fill methods, so nothing from an
    ''' earlier mode carries over.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV

    ''' <summary>
    ''' Holds the last statement built by a search. In the 单据 and 明细 views this is the full query.
    ''' In the 汇总 view it is only the inner grouped query, which is then wrapped by another
    ''' statement.
    ''' </summary>
    Dim SqlStr As String ''总的sql 语句
    ''' <summary>
    ''' Replaced with a new DataTable on every search, so it only ever holds the current result.
    ''' </summary>
    Dim Dt As New DataTable

    ''' <summary>
    ''' Filled by Ret_djbh with the document numbers of the chosen rows. An outside caller reads it
    ''' after a single-select dialog returns OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Runs in parallel with Select_djbh: the same index gives the 日期 value of the same row. The
    ''' void and edit actions pass these values to Check_JZ_Date.
    ''' </summary>
    Private Select_rq() As Date '选择的记录的时间


    ''' <summary>
    ''' Holds optdjtype_zsd.Name or optdjtype_ydd.Name. Any value other than optdjtype_zsd.Name is
    ''' handled like the second kind.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Set by Set_Window_Work_State. It must be set before Cur_Find_DJ_TYPE is assigned, because
    ''' that setter reads it to hide the action buttons.
    ''' </summary>
    Private Work_State_str As String = ""

    ''' <summary>
    ''' When True, the product filter control is shown and its condition is added to searches
    ''' started with "sql".
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Remembers the external filter passed to the last 单据-view search. A plain "sql" search passes
    ''' the empty default, so this is cleared again until a caller supplies a filter.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If OC_Check_Ygqx("采购验收_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If


    End Sub


    Private Sub frmpf_find_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Re-assigns the flag to itself only to run the property setter again, which rebuilds the
        ' button text and the panel height.
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag ''刷新一下窗口

    End Sub
    Private Sub btnfind_sp_Click(sender As Object, e As System.EventArgs) Handles btnfind_sp.Click
        ' Flips the flag through the property, so the layout change happens in the same step.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag


    End Sub

    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(ByVal value As Boolean)
            ' The field is stored first because Find_SP_Windows_Disp reads the field, not the
            ' value.
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp() ''调整窗口大小
        End Set
    End Property
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the search panel tall enough to reach the bottom of the product filter control
        ' whenever that control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top

    End Sub

    ''' <summary>
    ''' Collapsed, the panel shrinks to the height of Pandj. Expanded, it grows to the filter
    ''' control's bottom edge, and the button text shows which state a click would switch to.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Find_SP_Window_FLag = False Then
            btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Pan_find.Height = Pandj.Height

        Else
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height ''增加筛选窗口的高度
        End If

    End Sub
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            ' Approved documents get the void and undo-void buttons, each enabled by its own
            ' permission. Pending documents get delete and approve instead.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                btndj_cxzf.Enabled = OC_Check_Ygqx("采购验收_正式单_作废", False, "")
                btndj_zf.Enabled = OC_Check_Ygqx("采购验收_正式单_作废", False, "")
                BtnCxsh.Visible = OC_Check_Ygqx("采购验收_存为待审核单", False, "")
            Else
                ' For pending documents the void buttons and the undo-approve button are hidden
                ' whatever the permissions are.
                btndelydd.Visible = True
                BtnDjsh.Visible = OC_Check_Ygqx("采购验收_存为正式单", False, "")
                btndelydd.Enabled = OC_Check_Ygqx("采购验收_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False ''撤消审核键


            End If

            ' In single-select mode every action button is hidden after the checks above, so
            ' permissions cannot make any of them reappear.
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
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' The mode is stored before Cur_Find_DJ_TYPE is assigned below, so that the setter's
        ' single-select hiding takes effect.
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选" ''打开窗口是用于单选
                BtnSelect_djbh.Visible = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect ''整行选择
            Case Else
                BtnSelect_djbh.Visible = False

        End Select
        ' Re-assigning the document type re-runs the button visibility rules for the new mode.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name ''缺省正式单
        Return True
    End Function

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Txtdjbh.KeyDown, _
        optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown, _
       Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_tj.KeyDown, _
       chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, _
        DTPrq1.KeyDown, DTPrq2.KeyDown, _
        chkjhrq.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown, _
        CmbDjState.KeyDown, _
        cmbcg_type.KeyDown

        ' Enter moves focus to the next tab stop, wrapping around, instead of starting a search.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub


    Private Sub my_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Assigned again on load so the buttons match the default approved type even if
        ' Set_Window_Work_State was never called.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name ''缺省正式单

        ' Both date ranges start from the same report defaults. The delivery range only applies
        ' while chkjhrq is checked.
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        ''设置产品筛选窗口
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        dtpjhrq1.Value = Get_ReportFind_Start_Date()
        dtpjhrq2.Value = Get_ReportFind_End_Date()

        Fill_DjState(CmbDjState, True)
        Fill_cgtype(cmbcg_type, True)

        Uc_Gys1.Fill_Val()

        CmbJsr.Fill_Val(SysVal_Yginfo, False)


    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))

    End Sub

    ''' <summary>
    ''' A double-click on the grid shares this handler with the select button.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As System.EventArgs) Handles DGV.DoubleClick, BtnSelect_djbh.Click
        If Check_Btn_Allow() = False Then Exit Sub

        ' The visibility of BtnSelect_djbh stands for single-select mode. There the chosen rows
        ' are returned to the caller; otherwise the row is opened for viewing.
        If BtnSelect_djbh.Visible = True Then
            If Ret_djbh() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If
        Else
            btnlook_Click(DGV, e)

        End If

    End Sub
    Private Sub DGV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        ' Enter in the grid only returns a selection in single-select mode; otherwise it does
        ' nothing here.
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible = True Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                End If
            End If

        End If


    End Sub
    Private Function Ret_djbh() As Boolean
        ' With no whole-row selection, the current cell's row is used. The array is first reset to
        ' one empty entry, so a failure leaves a single empty number behind.
        If DGV.SelectedRows.Count = 0 Then ''只选择了一个单据
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

            ' A row whose 日期 cell is not a date is rejected silently: False is returned with no
            ' message.
            If IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) = False Then Return False
            ReDim Select_djbh(0)

            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' NoCount is the last filled index. Example: three selected rows of which one has no
            ' valid 日期 end with NoCount 1, so both arrays hold two entries.
            Dim NoCount As Integer = -1
            For I = 0 To DGV.SelectedRows.Count - 1
                ' Rows without a valid 日期 are skipped rather than rejected, so a mixed selection
                ' still returns the dated rows.
                If IsDate(DGV.SelectedRows(I).Cells("日期").Value) = False Then
                    Continue For
                End If
                NoCount = NoCount + 1
                ReDim Preserve Select_djbh(NoCount)
                Select_djbh(NoCount) = DGV.SelectedRows(I).Cells("单据编号").Value.ToString

                ReDim Preserve Select_rq(NoCount)
                Select_rq(NoCount) = DGV.SelectedRows(I).Cells("日期").Value


            Next

            ' A value of -1 means no selected row had a date.
            If NoCount = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If

        End If

        Return True

    End Function

    Private Sub BtnPrn_Click(sender As Object, e As System.EventArgs) Handles BtnPrn.Click

        ' The print form gets the same layout key as the grid, so it matches the current display
        ' mode.
        Dim MyFrom As New frmprndgv(DGV, Get_Tab_Dgv_Name, "采购验收", "")
        If MyFrom Is Nothing OrElse MyFrom.IsDisposed = True Then Exit Sub
        MyFrom.ShowDialog()
        MyFrom.Dispose()


    End Sub

    Private Sub BtnFind_Click(sender As Object, e As System.EventArgs) Handles BtnFind.Click

        Find_sp("sql")

    End Sub
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' The state checkboxes are validated once here, before any of the three query builders
        ' runs.
        If Check_Start_Find_Condition() = False Then Exit Sub

        ' Each display mode is tested separately, and every checked option runs its own query into
        ' the same grid.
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
        If chkzt_YXDJ.Checked = False And chkzt_ZFDJ.Checked = False Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Check_Start_Find_Condition = False
            Exit Function
        End If
        Return True
    End Function
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Total_hj_cols() As String = {"数量", "数量2"}
        Dim Sumcol_Text As String = "产品名称"  ''在合计行，此列显示"合计"二字。
        Dim SQLwhere As String = "" '查询产品的sqlstr
        Dim Sql, SqlZb As String

        Dim MyDataReader As OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try

            Select Case Find_Type.ToLower
                Case "sql"
                    ' With "sql" the product filter is only used while its panel is open. With
                    ' "outform_in_sqlstr" the caller's text replaces it. Any other Find_Type value
                    ' leaves the filter empty.
                    If Find_SP_Window_FLag Then
                        SQLwhere = UC_find_windows_sp1.Get_SQLstr ''获得过滤的sqlstr
                    End If
                Case "outform_in_sqlstr"
                    SQLwhere = Outform_in_Sqlstr
            End Select

            ' Header subquery with the supplier name attached. It is joined to the detail rows by
            ' 单据编号 further down.
            SqlZb = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"

            ' The inner detail query joins product attributes. The product filter and the
            ' document-number filter are applied here, inside the subquery.
            Sql = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算]," & _
                  "[货架号],材质,品牌,[产地],产品状态,其它属性 " & _
                   "from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' IIf returns a Boolean that is concatenated as True or False, which selects approved
            ' or pending rows.
            Sql = Sql & " where  已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

            If SQLwhere <> "" Then
                Sql = Sql & " and (" & SQLwhere & ")"
            End If

            If Txtdjbh.Text <> "" Then
                Sql = Sql & " and [单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
            End If

            Sql = Sql & " and  业务类型='采购验收'"

            ' The outer select renames several header and detail fields. 交货日期 becomes 到货日期, 盈亏数量
            ' and 盘点前数量 become 合格数量 and 不合格数量, and 订单单据编号 becomes 采购订单单号.
            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.交货日期 as 到货日期, dj.已审核,dj.作废,dj.单据状态"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量2 starts as a copy of 数量 and is overwritten row by row after loading.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            SqlStr = SqlStr & ",盈亏数量 as 合格数量,盘点前数量 as 不合格数量,djmx.订单单据编号 as 采购订单单号,备注 "
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            ' The outer where tests dj fields. Because of that, detail rows whose header finds no
            ' match in the left join drop out, as their dj columns are null.
            SqlStr = SqlStr & " from (" & Sql & ") as djmx  "
            SqlStr = SqlStr & " left join (" & SqlZb & ") as dj on djmx.[单据编号]=dj.单据编号 "
            ' The # delimiters are the Access/Jet date literal form used through OleDb. Both ends
            ' of BETWEEN are inclusive.
            SqlStr = SqlStr & " where dj.[日期] between #" & DTPrq1.Value.ToString(OC_format_DateTime) & "# and #" & DTPrq2.Value.ToString(OC_format_DateTime) & "#"
            If CmbJsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Replace(CmbJsr.GetGh(), "'", "''") & "'"
            End If

            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between #" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "# and #" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "#"
            End If

            If Uc_Gys1.Getmc <> "" Then
                SqlStr = SqlStr & " and dj.[供应商]='" & Replace(Uc_Gys1.Getmc, "'", "''") & "'"
            End If

            ' With both state boxes checked no 作废 condition is added. Check_Start_Find_Condition
            ' has already ruled out having neither checked.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked = True Then
            ElseIf chkzt_YXDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked = True Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    ' "所有未完成" is matched as text and becomes a not-equal test against '已完成'. Any
                    ' other non-empty text is an exact match.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"

                End Select
            End If

            ' An empty choice or "所有" adds no 转入仓库 condition.
            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & Replace(cmbcg_type.Text, "'", "''") & "'"
            End If

            If txtcgdd_djbh.Text <> "" Then ''过滤订单单据编号
                SqlStr = SqlStr & " and djmx.[订单单据编号] ='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"

            End If
            ' Ordering by document and then detail id keeps each document's lines together and in
            ' their stored order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' The reader comes back through the ByRef argument. The Finally block closes it even
            ' if loading fails.
            CNmain.RunSql(SqlStr.ToString, MyDataReader)


            Dt = New DataTable
            Dt.Load(MyDataReader)           '利用DataReader内容填充DataTable，
            MyDataReader.Close()

            ' This runs before OC_DT_Add_SumRow, so the loop only visits query rows. The per-row
            ' 数量2 values come from Cmp_DwSL_To_Dw2SL using the product code, 数量, 单位2 and 单位2_换算.
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)

            Next

            ''设置dgv显示风格
            DGV.DataSource = Nothing
            ' The table, grid, totals columns and layout key must all be set before
            ' OC_DT_Add_SumRow and OC_Dt_To_Dgv, which use them.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Total_hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The 作废 column and "true" are passed for the totals row. The same column then drives
            ' the row colouring in the call that follows.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            ' Column rules are applied after binding, because binding creates the columns again.
            Check_Qx()


        Catch ex As Exception
            MsgBox("查找【采购验收】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(MyDataReader) = False Then
                MyDataReader.Close()

            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try

    End Sub
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")


        Dim Total_hj_cols() As String = {"数量", "数量2"}
        Dim Sumcol_Text As String = "产品名称"  ''在合计行，此列显示"合计"二字。
        Dim SQLwhere As String = "" '查询产品的sqlstr
        Dim Sql As String

        Dim MyDataReader As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try

            ' Grouped view: quantities are summed per product over the detail lines whose header
            ' passes the filters. Product details are joined afterwards by the wrapping query.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between #" & DTPrq1.Value.ToString(OC_format_DateTime) & "# and #" & DTPrq2.Value.ToString(OC_format_DateTime) & "#"

            If chkjhrq.Checked = True Then
                SqlStr = SqlStr & " and dj.[交货日期] between #" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "# and #" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "#"
            End If

            If CmbJsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]='" & Replace(CmbJsr.GetGh(), "'", "''") & "'"
            End If

            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
            End If

            ' Here the approval and business-type conditions test the header dj, unlike the 明细
            ' view, where they sit in the detail subquery.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='采购验收'"
            If Uc_Gys1.GetBh <> "" Then
                SqlStr = SqlStr & " and [单位编号]='" & Replace(Uc_Gys1.GetBh, "'", "''") & "'"
            End If

            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked = True Then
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
                        SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"

                End Select
            End If

            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                SqlStr = SqlStr & " and [转入仓库]= '" & Replace(cmbcg_type.Text, "'", "''") & "'"
            End If

            ' The purchase-order filter works through a subquery on detail rows. A product
            ' therefore counts every line of any document that has at least one line from that
            ' order.
            If txtcgdd_djbh.Text <> "" Then ''过滤订单单据编号
                Dim zb_sqlstr As String = "select [单据编号] from 业务单据明细 where  业务类型='采购验收' and [订单单据编号]='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"
                SqlStr = SqlStr & " and dj.[单据编号] in (" & zb_sqlstr & ")"

            End If

            ' Grouping by 产品编号 gives one row per product. Example: two documents with 5 and 3 of
            ' product A give a single row with 数量 8.
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 数量2 is only a placeholder column here. It takes its value in the loop after loading.
            Sql = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2 " &
                  "  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        SQLwhere = UC_find_windows_sp1.Get_SQLstr ''获得过滤的sqlstr
                    End If
                Case "outform_in_sqlstr"
                    SQLwhere = Outform_in_Sqlstr
            End Select

            ' In this view the product filter is applied to the outer query after grouping. It can
            ' therefore refer to the joined 产品信息 columns.
            If SQLwhere <> "" Then
                Sql = Sql & " where (" & SQLwhere & ")"
            End If

            Sql = Sql & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(Sql, MyDataReader)

            Dt = New DataTable
            Dt.Load(MyDataReader)           '利用DataReader内容填充DataTable，

            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(I)("产品编号").ToString, Dt.Rows(I)("数量"), Dt.Rows(I)("单位2").ToString, Dt.Rows(I)("单位2_换算").ToString)
            Next

            ''设置dgv显示风格
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Total_hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' No 作废 column is passed and no colouring is applied, because the grouped result has
            ' no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If IsNothing(MyDataReader) = False Then
                MyDataReader.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try

    End Sub

    Private Sub Check_Qx()
        ' Column rules for the grid. 成本单价 is passed to Set_DGV_YgQx and the business type to
        ' Set_DGV_Hide_Dw2_XLH_PC.
        Set_DGV_YgQx(DGV, New String() {"成本单价"}, {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购验收")
    End Sub

    Public Sub close_Fun_Btn()
        Dim MyObj As Object
        Dim MyBTN As Button
        Dim BtnName As String

        ' Turns the window into a view-only list. The search panel is hidden, and of the buttons
        ' directly inside Pan_btn only the five listed stay visible.
        Pan_find.Visible = False
        For Each MyObj In Pan_btn.Controls
            If TypeOf MyObj Is Button Then
                MyBTN = CType(MyObj, Button)
                BtnName = MyBTN.Name
                ' Only Button controls are affected. Any other control in Pan_btn keeps its
                ' current visibility.
                Select Case BtnName
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name, BtnChg.Name
                        MyBTN.Visible = True
                    Case Else
                        MyBTN.Visible = False

                End Select
            End If
        Next

    End Sub

    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        ' Stored before anything else so that the note and state edits can later repeat this exact
        ' search.
        _Outform_in_Sqlstr = Outform_in_Sqlstr

        Dim Total_hj_cols() As String = {"合计数量"}
        Dim Sumcol_Text As String = "单据编号"  ' 在合计行，此列显示"合计"二字。
        Dim SqlWhere As String = ""
        Dim Sql, Sql2 As String

        Dim MyDataReader As OleDb.OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor

        Try
            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,交货日期 as 到货日期"
            SqlStr = SqlStr & " ,合计数量 ,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期,转入仓库 as 采购类型"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            ' With any Find_Type other than "sql", none of the form's filters apply and only the
            ' caller's string is used.
            If Find_Type.ToLower = "sql" Then

                SqlStr = SqlStr & " where [日期] between #" & DTPrq1.Value.ToString(OC_format_DateTime) & "# and #" & DTPrq2.Value.ToString(OC_format_DateTime) & "#"

                If CmbJsr.GetGh() <> "" Then
                    SqlStr = SqlStr & " and  [经手人]='" & Replace(CmbJsr.GetGh(), "'", "''") & "'"
                End If

                If chkjhrq.Checked = True Then
                    SqlStr = SqlStr & " and  [交货日期] between #" & dtpjhrq1.Value.ToString(OC_format_DateTime) & "# and #" & dtpjhrq2.Value.ToString(OC_format_DateTime) & "#"
                End If

                If Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Replace(Txtdjbh.Text, "'", "''") & "%'"
                End If

                ' As in the other views, the Boolean from IIf turns into the text True or False in
                ' the SQL.
                SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
                SqlStr = SqlStr & " and 业务类型='采购验收'"
                If Uc_Gys1.GetBh <> "" Then
                    SqlStr = SqlStr & " and [单位编号]='" & Replace(Uc_Gys1.GetBh, "'", "''") & "'"
                End If

                If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked = True Then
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
                            SqlStr = SqlStr & " and [单据状态]= '" & Replace(CmbDjState.Text, "'", "''") & "'"

                    End Select
                End If

                If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then
                    SqlStr = SqlStr & " and [转入仓库]= '" & Replace(cmbcg_type.Text, "'", "''") & "'"
                End If


                If Find_SP_Window_FLag Then
                    SqlWhere = UC_find_windows_sp1.Get_SQLstr ''获得过滤的sqlstr
                End If
                ' The product filter is turned into document numbers in two steps: the matching
                ' product codes are found first, then the 采购验收 documents that contain any of those
                ' codes.
                If SqlWhere <> "" Then
                    Sql = "select [产品编号] from [产品信息] where " & SqlWhere
                    Sql2 = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Sql & ") and 业务类型='采购验收'"
                    SqlStr = SqlStr & " and [单据编号] in (" & Sql2 & ")"
                End If

                If txtcgdd_djbh.Text <> "" Then ''过滤订单单据编号
                    Dim zb_sqlstr As String = "select [单据编号] from 业务单据明细 where  业务类型='采购验收' and [订单单据编号]='" & Replace(txtcgdd_djbh.Text, "'", "''") & "'"
                    SqlStr = SqlStr & " and [单据编号] in (" & zb_sqlstr & ")"
                End If

            Else
                ' The caller's text is appended verbatim between the join and the order by. Any
                ' condition it carries must therefore bring its own where keyword.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CNmain.RunSql(SqlStr.ToString, MyDataReader)

            Dt = New DataTable

            ''设置dgv显示风格
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' Unlike the other views, the reader goes straight to CLass_Dgv, and
            ' OC_SQLreader_fill_DT loads it into Dt.
            CLass_Dgv.T_SQLreader = MyDataReader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Total_hj_cols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            Check_Qx()


        Catch ex As Exception
            MsgBox("查找【采购验收】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(MyDataReader) Then
                MyDataReader.Close()

            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try

    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are passed on to the shared helper, which holds the current table.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)

    End Sub

    Private Sub Btnclose_Click(sender As Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()

    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As System.EventArgs) Handles BtnDgvSet.Click

        ' The menu gets the same layout key as the grid and opens at the mouse position. Check_Qx
        ' runs again once it closes, re-applying the column rules used after each search.
        Dim Dgv_Menu As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        Dgv_Menu.Left = MousePosition.X
        Dgv_Menu.Top = MousePosition.Y

        Dgv_Menu.ShowDialog()
        Dgv_Menu.Dispose()
        Check_Qx()

    End Sub

    Private Sub btnlook_Click(sender As Object, e As System.EventArgs) Handles btnlook.Click
        Dim Djbh As String = ""
        If Check_Btn_Allow() = False Then Exit Sub
        ' The current row, not the multi-row selection, decides which document is opened.
        If IsNothing(DGV.CurrentRow) = True Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' Opens the document for viewing. The last argument is False here and True in the copy
        ' action.
        Ywdj_Look_DJ(Djbh, "采购验收", False, "", False)

    End Sub

    Private Sub btncopydj_Click(sender As Object, e As System.EventArgs) Handles btncopydj.Click

        Dim Djbh As String = ""
        If Check_Btn_Allow() = False Then Exit Sub

        If IsNothing(DGV.CurrentRow) = True Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        ' Rows whose 单据编号 contains "合计" are refused. In the 单据 view that is the text the totals
        ' row shows in this column.
        If Djbh.IndexOf("合计") >= 0 Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If

        Ywdj_Look_DJ(Djbh, "采购验收", False, "", True)

    End Sub

    Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        ' Both type options share the same assignment. During a switch, each handler sees the
        ' final checked state and sets the same value.
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        ' Only the handler whose option became checked searches, so one switch starts one query.
        ' The Visible test keeps setup from querying before the form is shown.
        If Me.Visible = True And optdjtype_zsd.Checked = True Then ''是在窗口状态下，才进行操作
            Find_sp("sql")
        End If

    End Sub
    Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked = True, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_ydd.Checked = True Then ''是在窗口状态下，才进行操作
            Find_sp("sql")
        End If

    End Sub

    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        ' Changing the display mode searches again right away, but only once the form is visible.
        If Me.Visible = True And Optdispmode_dj.Checked = True Then ''是在窗口状态下，才进行操作
            Find_sp("sql")
        End If
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked = True Then ''是在窗口状态下，才进行操作
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked = True Then ''是在窗口状态下，才进行操作
            Find_sp("sql")
        End If

    End Sub

    Private Sub btndelydd_Click(sender As Object, e As System.EventArgs) Handles btndelydd.Click
        Dim Del_DJbh() As String

        If Check_Btn_Allow() = False Then Exit Sub

        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        ' An empty array lets Select_Dgv_Rows fill it from the selected rows' 单据编号 values.
        ReDim Del_DJbh(-1)
        If Select_Dgv_Rows(DGV, "单据编号", Del_DJbh, False, False, True, False) = True Then
            Ywdj_Del(Del_DJbh, "采购验收", False, True, True)
            ' The row numbering is rewritten before the re-query, and the re-query then rebuilds
            ' the grid.
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If


    End Sub

    Private Sub btndj_cxzf_Click(sender As Object, e As System.EventArgs) Handles btndj_cxzf.Click
        Dim buydaohuodan As frmyw_cgys
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        ' Only the first selected document is voided or restored, and its date is checked with
        ' Check_JZ_Date before the document form is created.
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        buydaohuodan = New frmyw_cgys(True)
        If IsNothing(buydaohuodan) OrElse buydaohuodan.IsDisposed = True Then Exit Sub
        ' A hidden document form created with True carries out the action. The list is only
        ' refreshed when that form reports success.
        If buydaohuodan.Dj_CXZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If

        buydaohuodan.Dispose()

    End Sub

    Private Sub btndj_zf_Click(sender As Object, e As System.EventArgs) Handles btndj_zf.Click
        Dim buydaohuodan As frmyw_cgys

        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub
        If Check_JZ_Date(Select_rq(0)) = False Then Exit Sub
        buydaohuodan = New frmyw_cgys(True)
        If IsNothing(buydaohuodan) OrElse buydaohuodan.IsDisposed = True Then Exit Sub
        If buydaohuodan.Dj_ZF(Select_djbh(0)) = True Then
            Find_sp("sql")
        End If

        buydaohuodan.Dispose()
    End Sub
    ''' <summary>
    ''' The layout key is made from the form name, the grid name and the current view. With no view
    ''' option checked it returns an empty string.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked = True Then
            Return MyBase.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return MyBase.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return MyBase.Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Document actions are blocked in the grouped view, because its rows have no 单据编号 column to
    ''' act on.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        ''检查产品汇总方式下，关闭一些按扭
        If Optdispmode_tj.Checked = True Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function
    Private Sub btnprn_mult_Click(sender As Object, e As System.EventArgs) Handles btnprn_mult.Click
        ' Batch printing opens its own window for 采购验收. It does not read the grid selection.
        Dim frmp As New Frmprndj_mult("采购验收")
        frmp.ShowDialog()
        frmp.Dispose()

    End Sub

    Private Sub BtnDjsh_Click(sender As Object, e As System.EventArgs) Handles BtnDjsh.Click
        Dim Del_DJbh() As String

        If Check_Btn_Allow() = False Then Exit Sub

        ReDim Del_DJbh(-1)

        If Select_Dgv_Rows(DGV, "单据编号", Del_DJbh, False, False, True, False) = True Then

            ' Each selected document is approved by its own hidden document form, which is
            ' disposed after use.
            For I = 0 To Del_DJbh.GetUpperBound(0)
                Dim MyFrmDJ As New frmyw_cgys(True)
                ' The loop stops at the first failure. Documents approved before it stay approved,
                ' and the grid is refreshed either way.
                If MyFrmDJ.DJ_SH(Del_DJbh(I), True, True, True) = False Then
                    MyFrmDJ.Dispose()
                    Exit For
                End If

                MyFrmDJ.Dispose()
            Next

            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub Btncxsh_Click(sender As Object, e As System.EventArgs) Handles BtnCxsh.Click
        Dim Del_DJbh() As String

        If Check_Btn_Allow() = False Then Exit Sub

        ReDim Del_DJbh(-1)

        If Select_Dgv_Rows(DGV, "单据编号", Del_DJbh, False, False, True, False) = True Then

            For I = 0 To Del_DJbh.GetUpperBound(0)
                Dim MyFrmDJ As New frmyw_cgys(True)
                ' Undoing approval follows the same pattern. It stops at the first document that
                ' fails, and the grid is refreshed afterwards.
                If MyFrmDJ.DJ_CxSH(Del_DJbh(I), False) = False Then
                    MyFrmDJ.Dispose()
                    Exit For
                End If

                MyFrmDJ.Dispose()
            Next

            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As System.EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)

    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub

        ' Every selected row's date must pass Check_JZ_Date. One failure cancels the whole edit.
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next

        If Chg_Djbz_Window(Select_djbh, "采购验收") = True Then
            ' The external filter is reused only when the last 单据-view search came with one and
            ' that view is still active. Otherwise the form's own filters run.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If

    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_Btn_Allow() = False Then Exit Sub
        If Ret_djbh() = False Then Exit Sub

        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Check_JZ_Date(Select_rq(i)) = False Then Exit Sub
        Next
        ' Same flow as the note edit, using the state-change window instead.
        If Chg_DjZT_Window(Select_djbh, "采购验收") = True Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If


        End If
    End Sub

    Private Sub btnselect_cgdd_djbh_Click(sender As System.Object, e As System.EventArgs) Handles btnselect_cgdd_djbh.Click
        ' The purchase-order number picked in the chooser replaces the text box content and takes
        ' effect on the next search.
        txtcgdd_djbh.Text = MyProg.Mdl_公共子程序.Select_Djbh("采购订单")
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only a right-click opens the context menu for the grid.
        If e.Button = MouseButtons.Right Then
            ''弹出右键菜单
            proc_dgv_mouse_right(sender, e, MousePosition, "采购验收")
        End If
    End Sub

    Private Sub btnadd_Click(sender As System.Object, e As System.EventArgs) Handles btnadd.Click
        ' Adding a new document goes through the main-menu routine instead of this window.
        Menu_采购验收()
    End Sub
End Class
