' Lets the user search price-adjustment documents (业务类型 '调价单') by date range, handler, document
' number, remark, state, approval flag and an optional product filter, and shows the result in DGV
' in one of three modes: one row per document, one row per detail line, or one row per product
' with totals. Find_sp dispatches to Find_sp_hz, Find_sp_mx or Find_sp_tj. Each builds the SQL
' from the form controls, or from a filter passed in from outside, and hands the DataTable to
' CLass_Dgv for binding and column sums. The grid then drives viewing, deleting, approving,
' undoing approval, and changing remark or state, and every one of these requeries afterwards. In
' 单选 mode the form acts as a picker that returns document numbers through Select_djbh.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

''' <summary>
''' The mode radios, the document-type radios and the product-filter toggle all share the fields
''' below. Every handler reads them again, so whatever the controls show at that moment decides the
''' query.
''' </summary>
Public Class frmyw_chtjd_find
    ''' <summary>
    ''' Gets a new table, grid, sum columns and layout name on every search. Header-click sorting
    ''' and row renumbering also go through it, so it has to be the same instance the last search
    ''' filled.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String
    Dim Dt As New DataTable
    ''' <summary>
    ''' Filled by Ret_djbh with the chosen document numbers, in grid selection order. Callers read
    ''' it after the picker returns DialogResult.OK.
    ''' </summary>
    Public Select_djbh() As String
    ''' <summary>
    ''' Kept in step with Select_djbh index by index, so Select_rq(i) is the date of Select_djbh(i).
    ''' The change-remark and change-state menus use it to run the date check on each document.
    ''' </summary>
    Dim Select_rq() As Date
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' Holds "单选" when the form is opened as a picker. Any other value is the normal browse mode.
    ''' </summary>
    Dim Work_State_str As String = ""
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Remembers the outside filter from the last document-mode search. The remark and state menus
    ''' use it to repeat that same search after a change.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '检查用户是否有权限
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("调价单_查看单据", True, "") Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sets the property again to its current value, which only re-runs the panel layout. This puts
    ''' the find panel's height back in line with the product filter's visibility when the form is
    ''' activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '使用Activeted事件，当有子窗口关闭时父窗体也会得到Activeted事件，执行代码
        '而使用GotFocus事件时，窗体不可见时无法得到该事件
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    Private Sub btnfind_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Every assignment goes through the setter, which immediately redraws the toggle button and
    ''' resizes the find panel, so the flag and the layout never drift apart.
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
    ''' Keeps the find panel tall enough to show the whole product filter control when that control
    ''' changes size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub
    ''' <summary>
    ''' When the flag is off, the panel shrinks to the height of the document-criteria area Pandj.
    ''' When it is on, the panel grows to the bottom edge of the product filter.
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
    ''' Holds the radio-button name of the document type being browsed, and sets which action
    ''' buttons are shown. The setter only changes the buttons; it does not requery.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            ' Formal documents cannot be deleted or approved again, so only undo-approval is
            ' offered, and only with that permission. Pending documents show delete, plus approve
            ' if permitted. Delete stays visible but is disabled without the delete permission.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("调价单_存为待审核单", False, "")

            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("调价单_存为正式单", False, "")
                btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("调价单_待审核单_删除", False, "")
                BtnCxsh.Visible = False
            End If

            ' Runs after the type-based choices so that picker mode always wins and hides every
            ' action button, whatever the type or the permissions.
            If Work_State_str = "单选" Then
                btnlook.Visible = False
                btndelydd.Visible = False
                BtnChg.Visible = False
                BtnDjsh.Visible = False
                BtnCxsh.Visible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The mode must be stored before Cur_Find_DJ_TYPE is assigned, because that setter reads
    ''' Work_State_str to decide whether to hide the buttons. Full-row selection lets the picker
    ''' return several documents at once.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        '设置窗体运行模式
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                BtnSelect_djbh.Visible = True
                DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Case Else
                BtnSelect_djbh.Visible = False
        End Select
        ' Forces the formal-document type here so the button rules run again under the new mode.
        ' Whether optdjtype_zsd is checked does not matter to this line.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function
    ''' <summary>
    ''' Pressing Enter in any of these criteria controls moves focus to the next control in tab
    ''' order, wrapping around at the end.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbdjbz.KeyDown, CmbDjState.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, Txtdjbh.KeyDown, Optdispmode_tj.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, optdjtype_ydd.KeyDown, optdjtype_zsd.KeyDown
        If e.KeyCode = Keys.Return Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Sets the initial button state and default dates, then fills the product filter, the state
    ''' list, the remark list and the handler list before the user can search.
    ''' </summary>
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()

        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_DjState(CmbDjState, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbjsr.Fill_Val(SysVal_Yginfo, False)
    End Sub
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub
    ''' <summary>
    ''' Shared by the select button and a grid double-click. In picker mode it returns the selection
    ''' and closes the dialog. Otherwise a double-click opens the document under the cursor.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then Exit Sub
        If BtnSelect_djbh.Visible Then
            If Ret_djbh() Then DialogResult = Windows.Forms.DialogResult.OK
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub
    ''' <summary>
    ''' Enter in the grid confirms the selection only in picker mode. In browse mode it does nothing
    ''' here.
    ''' </summary>
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Return Then
            If BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True and fills Select_djbh and Select_rq with the chosen documents. Rows whose 日期
    ''' cell is not a date are skipped, such as a sum row, and if nothing valid remains it returns
    ''' False.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim brr As Integer = -1, i As Integer
        ' With no full-row selection, falls back to the current cell's row. Select_djbh is first
        ' reset to a single empty string, so a failed call leaves "" in it.
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
            ' This is the case where the current row has no valid date, typically the totals row.
            ' It fails without a message, and Select_djbh still holds "".
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then Return False
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString()
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' Worked example: three selected rows where the middle one is a totals row without a
            ' date. brr goes from -1 to 0 and then to 1, so both arrays end with two elements.
            ' Each ReDim Preserve resizes to exactly brr+1, which drops any leftovers from an
            ' earlier call.
            For i = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(i).Cells("日期").Value) Then Continue For
                brr += 1
                ReDim Preserve Select_djbh(brr)
                Select_djbh(brr) = DGV.SelectedRows(i).Cells("单据编号").Value.ToString()
                ReDim Preserve Select_rq(brr)
                Select_rq(brr) = DGV.SelectedRows(i).Cells("日期").Value
            Next
            ' brr still at -1 means every selected row lacked a date.
            If brr = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Prints what the grid currently shows, under the layout name of the active display mode.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click

        Dim show As New frmprndgv(DGV, Get_Tab_Dgv_Name, "调价单", "")
        If show Is Nothing OrElse show.IsDisposed = True Then
            Exit Sub
        End If
        show.ShowDialog()
        show.Dispose()
    End Sub
    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub
    ''' <summary>
    ''' Find_Type "sql" takes the product filter from the form's filter control. "outform_in_sqlstr"
    ''' uses the Outform_in_Sqlstr text instead. Only the sub for the checked display mode runs.
    ''' </summary>
    Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Not Check_Start_Find_Condition() Then Exit Sub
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

        Return True
    End Function
    ''' <summary>
    ''' Detail mode runs in two layers. The inner query joins detail lines to product info and
    ''' applies the per-line filters. The outer query joins each line to its document header and
    ''' applies the header filters: date, handler, remark and state.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Dgv_SumColArr() As String = {"数量", "数量2", "新成本金额", "原成本金额", "调价差额"}
        Dim Dgv_SumCol_Text As String = "产品名称"
        Dim Find_sp_Sqlstr As String = ""
        Dim MySqlReader As OleDb.OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            ' Any other Find_Type leaves the product filter empty. The date and header filters
            ' still apply, and the outside text is used only as a product condition inside the
            ' inner query.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Find_sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_sp_Sqlstr = Outform_in_Sqlstr
            End Select
            Dim tmp_Sqlstr As String
            tmp_Sqlstr = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" _
                   + " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' IIf returns a Boolean that is concatenated into the SQL as text. The checked type
            ' radio chooses formal or pending documents.
            tmp_Sqlstr += " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            If Find_sp_Sqlstr <> "" Then
                tmp_Sqlstr += " and (" & Find_sp_Sqlstr & ")"
            End If
            ' Single quotes in user text are doubled so the value stays inside the SQL string
            ' literal. The number is matched as a substring.
            If Txtdjbh.Text <> "" Then tmp_Sqlstr += " and [单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
            tmp_Sqlstr += " and  业务类型='调价单'"

            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.单据状态 "
            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位],成本单价"
            SqlStr += ",数量,单位2,单位2_换算,数量 as 数量2,单价 as 新成本单价,金额 as 新成本金额,成本单价 as 原成本单价,成本金额 as 原成本金额,盈亏金额 as 调价差额 "
            SqlStr += ",单品重量,重量小计 "
            SqlStr += ",备注"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"

            ' The inner query's aliases become columns of djmx. The outer select renames 单价 and 金额
            ' as the new cost and 成本单价 and 成本金额 as the original cost. 数量 is copied as 数量2 so the
            ' column exists before it is recalculated below.
            SqlStr += " from (" + tmp_Sqlstr + ") as djmx  "
            SqlStr += " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(OC_format_DateTime) + "###"
            If cmbjsr.GetGh <> "" Then SqlStr += " and  dj.[经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"
            If cmbdjbz.Text <> "" Then SqlStr += " and  dj.[单据备注] like '%" & cmbdjbz.Text.Replace("'", "''") & "%'"
            ' "所有未完成" is matched as any state other than 已完成. Every other non-empty entry must
            ' match exactly.
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr += " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and dj.[单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            ' Sorting by detail id within each document keeps the lines in the order they were
            ' stored.
            SqlStr += " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, MySqlReader)
            Dt = New DataTable
            ' The reader is loaded and closed before the loop. The Finally block closes it again
            ' on every path, including errors.
            Dt.Load(MySqlReader)
            MySqlReader.Close()
            ' Converts each line's 数量 into the second unit using the product's 单位2 and 单位2_换算. The
            ' SQL only copied 数量 into this column.
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Dgv_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_SumColArr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【调价单】出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(MySqlReader) Then MySqlReader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Product-summary mode groups matching detail lines by product and sums quantity, original
    ''' cost, new cost, difference and weight. Product info is then joined on, and the product
    ''' filter is applied to that outer result.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim Dgv_SumColArr() As String = {"新成本金额", "原成本金额", "调价差额", "重量小计"}
        Dim Dgv_SumCol_Text As String = "产品名称"
        Dim Find_sp_Sqlstr As String = ""
        Dim MySqlReader As OleDb.OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            ' Here the header filters go into the grouped inner query. This is why the totals
            ' cover only documents inside the date range and the other criteria.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.成本金额) AS 原成本金额 ,SUM(djmx.金额) AS 新成本金额 ,SUM(djmx.盈亏金额) AS 调价差额,SUM(djmx.重量小计) AS 重量小计"

            SqlStr += " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr += " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(OC_format_DateTime) + "###"
            If cmbjsr.GetGh <> "" Then SqlStr += " and  dj.[经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"
            If Txtdjbh.Text <> "" Then SqlStr += " and djmx.[单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
            SqlStr += " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr += " and dj.业务类型='调价单'"
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr += " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr += " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If

            If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" & cmbdjbz.Text.Replace("'", "''") & "%'"
            SqlStr += " GROUP by [djmx].[产品编号]  "

            Dim Tmp_Sqlstr As String
            ' 单位2_换算 as 数量2 only creates the column. The loop below fills it from the summed 数量.
            Tmp_Sqlstr = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.原成本金额,mx.新成本金额,mx.调价差额,mx.重量小计  " _
                    + " from (" + SqlStr.ToString + ")  " _
                      + " mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' As in detail mode, the outside text is treated purely as a product condition. It
            ' goes in the outer WHERE over the product-info columns.
            Select Case Find_Type.ToLower
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Find_sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Find_sp_Sqlstr = Outform_in_Sqlstr
            End Select
            If Find_sp_Sqlstr <> "" Then
                Tmp_Sqlstr += " where (" & Find_sp_Sqlstr & ")"
            End If
            Tmp_Sqlstr += " order by mx.[产品编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(Tmp_Sqlstr, MySqlReader)
            Dt = New DataTable
            Dt.Load(MySqlReader)
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, Dt.Rows(i)("数量"), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Dgv_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_SumColArr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Appends a totals row to the table before binding, as detail mode does not. Ret_djbh
            ' skips that row because its 日期 is not a date.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找单据出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(MySqlReader) Then MySqlReader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs after every rebind and after the layout dialog. It hides the listed cost columns
    ''' according to the employee's rights, then applies the unit-2 column rule for 调价单, so a fresh
    ''' bind cannot show columns the user may not see.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"成本单价", "原成本金额", "新成本金额", "原成本单价", "新成本单价", "成本小计"}, New String() {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "调价单")
    End Sub
    ''' <summary>
    ''' Hides the whole find panel and leaves only view, print, multi-print, change and close
    ''' visible in the button panel. Controls in Pan_btn that are not buttons are left alone.
    ''' </summary>
    Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each i As Object In Pan_btn.Controls
            If TypeOf i Is Button Then
                Dim btn As Button = i
                Select Case btn.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name _
                         , Btnclose.Name, BtnChg.Name
                        btn.Visible = True
                    Case Else
                        btn.Visible = False
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Document mode lists one row per header with its stored totals. With Find_Type "sql" it
    ''' applies the form filters. Otherwise the outside text is appended right after the FROM
    ''' clause, so that text has to carry its own WHERE, and none of the form filters apply.
    ''' </summary>
    Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Stored on every call, including the empty default. A plain "sql" search therefore clears
        ' the remembered outside filter.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Dgv_SumColArr() As String = {"合计数量", "合计重量", "合计原成本金额", "合计新成本金额", "合计调价差额"}
        Dim Dgv_SumCol_Text As String = "单据编号"
        Dim Find_sp_Sqlstr As String = ""
        Dim MySqlReader As OleDb.OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            SqlStr = "select  单据编号, 日期"
            SqlStr += " ,合计数量,合计成本金额 as 合计原成本金额,合计金额 as 合计新成本金额,合计盈亏金额 as 合计调价差额,合计重量,单据备注,经手人,制单人"
            SqlStr += ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期 "

            SqlStr += " from 业务单据   "
            If Find_Type.ToLower = "sql" Then
                SqlStr += " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) + "### and ###" + DTPrq2.Value.ToString(OC_format_DateTime) + "###"
                If cmbjsr.GetGh <> "" Then SqlStr += " and  [经手人]='" & cmbjsr.GetGh.Replace("'", "''") & "'"
                If Txtdjbh.Text <> "" Then SqlStr += " and [单据编号] like '%" + Txtdjbh.Text.Replace("'", "''") + "%'"
                SqlStr += " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                SqlStr += " and 业务类型='调价单'"
                If CmbDjState.Text <> "" Then
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr += " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr += " and [单据状态]= '" & CmbDjState.Text.Replace("'", "''") & "'"
                    End Select
                End If
                If cmbdjbz.Text <> "" Then SqlStr += " and  [单据备注] like '%" & cmbdjbz.Text.Replace("'", "''") & "%'"
                If Find_SP_Window_FLag Then
                    Find_sp_Sqlstr = UC_find_windows_sp1.Get_SQLstr
                End If
                ' The product filter reaches headers through two nested IN subqueries. Matching
                ' product codes give the price-adjustment detail lines, those give the document
                ' numbers, and the document numbers limit the header list.
                If Find_sp_Sqlstr <> "" Then
                    Dim tmp As String
                    tmp = "select [产品编号] from [产品信息] where " + Find_sp_Sqlstr
                    Dim tmp_str As String
                    tmp_str = "select [单据编号] from 业务单据明细 where [产品编号] in (" & tmp & ") and 业务类型='调价单'"
                    SqlStr += " and [单据编号] in (" & tmp_str & ")"
                End If
            Else
                SqlStr += Outform_in_Sqlstr
            End If
            SqlStr += " order by [单据编号]"
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, MySqlReader)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = MySqlReader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Dgv_SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Dgv_SumColArr
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' In this mode the reader goes straight to CLass_Dgv, which fills Dt from it. The
            ' Finally block closes it afterwards.
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【调价单】出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(MySqlReader) Then MySqlReader.Close()
            Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sorting is left to CLass_Dgv so that its own view of the table, including the sum columns,
    ''' stays consistent.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the column-layout dialog at the mouse position for the current mode's layout name.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim m_menu = New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        m_menu.Left = Control.MousePosition.X
        m_menu.Top = Control.MousePosition.Y
        m_menu.ShowDialog()
        m_menu.Dispose()
        ' Permissions are applied again because the layout dialog may have made hidden cost
        ' columns visible.
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens the document in the current row, not the whole selection. It is blocked in
    ''' product-summary mode, where rows are products.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlook.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim DJbh As String = ""

        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            DJbh = DGV.CurrentRow.Cells("单据编号").Value.ToString()
        End If
        Ywdj_Look_DJ(DJbh, "调价单", False, "", False)
    End Sub
    ''' <summary>
    ''' Both type radios raise CheckedChanged when the user switches, and each handler sets the same
    ''' type value. Only the handler whose radio became checked runs the query, so one switch gives
    ''' one search. The Visible check skips searching while the form is still loading.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True Then
            If optdjtype_zsd.Checked = True Then
                Find_sp("sql")
            End If
        End If
    End Sub
    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True Then
            If optdjtype_ydd.Checked Then
                Find_sp("sql")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The three display-mode handlers follow the same pattern: search again only when the form is
    ''' visible and this mode has just become checked.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_dj.Checked Then
                Find_sp("sql")
            End If
        End If
    End Sub
    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_mx.Checked Then
                Find_sp("sql")
            End If
        End If
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True Then
            If Optdispmode_tj.Checked Then
                Find_sp("sql")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes every selected document after confirmation. The grid numbering is rewritten before
    ''' the requery, and the requery shows the real result.
    ''' </summary>
    Private Sub btndelydd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim selecrt_djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", selecrt_djbh, False, False, True, False) Then
            Ywdj_Del(selecrt_djbh, "调价单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Gives each display mode its own layout key under the form and grid names, so each mode's
    ''' column settings are saved separately. Returns "" if no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String
        If Optdispmode_dj.Checked Then
            Return Name & "." & DGV.Name & ".单据"
        End If
        If Optdispmode_mx.Checked Then
            Return Name & "." & DGV.Name & ".明细"
        End If
        If Optdispmode_tj.Checked Then
            Return Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Guards every document-level action. In product-summary mode the rows are products, not
    ''' documents, so the action is refused with a message.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function
    Private Sub btnprn_mult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprn_mult.Click
        Dim show As New Frmprndj_mult("调价单")
        show.ShowDialog()
        show.Dispose()
    End Sub
    ''' <summary>
    ''' Approves each selected document through a hidden instance of the document form. It stops at
    ''' the first one that fails; earlier documents stay approved, and the list is refreshed either
    ''' way.
    ''' </summary>
    Private Sub BtnDjsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim selecrt_djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", selecrt_djbh, False, False, True, False) Then
            Dim DJ As frmyw_chtjd
            For i As Integer = 0 To selecrt_djbh.GetUpperBound(0)
                DJ = New frmyw_chtjd(True)
                If Not DJ.DJ_SH(selecrt_djbh(i), True, True) Then
                    DJ.Dispose()
                    Exit For
                End If
                DJ.Dispose()
            Next

            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    ''' <summary>
    ''' Same loop as approval, but undoes approval and also stops at the first failure.
    ''' </summary>
    Private Sub Btncxsh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim selecrt_djbh() As String = {}
        If Select_Dgv_Rows(DGV, "单据编号", selecrt_djbh, False, False, True, False) Then
            Dim DJ As frmyw_chtjd
            For i As Integer = 0 To selecrt_djbh.GetUpperBound(0)
                DJ = New frmyw_chtjd(True)
                If Not DJ.DJ_CxSH(selecrt_djbh(i), False) Then
                    DJ.Dispose()
                    Exit For
                End If
                DJ.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub
    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(Control.MousePosition)
    End Sub
    ''' <summary>
    ''' Every selected document must pass Check_JZ_Date before the remark dialog opens. If any one
    ''' fails, nothing is changed.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        If Chg_Djbz_Window(Select_djbh, "调价单") Then
            ' The remembered outside search is repeated only in document mode. That is the only
            ' mode where Find_sp_hz stored it, and the only one that uses it as a full WHERE
            ' clause.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Follows the same date check and refresh rule as the remark change, but opens the
    ''' state-change dialog.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        For i As Integer = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub
        Next
        If Chg_DjZT_Window(Select_djbh, "调价单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right-click on the grid hands the click position to the shared context handler for 调价单.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, Control.MousePosition, "调价单")
        End If
    End Sub
    ''' <summary>
    ''' Opens the entry form for a new price-adjustment document. This list is not requeried here.
    ''' </summary>
    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        Menu_存货调价()
    End Sub
End Class
