' Searches 报废单 records through OleDb and shows them in DGV in one of three modes: one row per
' document (Find_sp_hz), one row per detail line (Find_sp_mx), or per-product totals (Find_sp_tj).
' Find_sp is the single entry point. Each mode builds an SQL string from the filter controls, runs
' it with CNmain.RunSql, loads the rows into Dt and hands them to CLass_Dgv, which adds a totals
' row and binds the grid; Check_Qx then applies column permissions. Find_SP_Window_FLag decides
' whether the product-filter panel is shown and whether its condition is used. Work_State_str set
' to "单选" turns the form into a picker that returns Select_djbh and Select_rq with
' DialogResult.OK. The action buttons work on the selected documents through short-lived frmyw_bfd
' instances and then re-run the query so the grid reflects the change.
Imports System.Data.OleDb

Public Class frmyw_bfd_find

    ''' <summary>
    ''' Shared grid helper; every query mode reassigns its T_ properties before binding, so no
    ''' setting carries over from the previous mode.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String
    Dim Dt As New DataTable
    Dim Select_rq() As Date

    ''' <summary>
    ''' Result of a selection, read by callers after DialogResult.OK and by the action handlers
    ''' below. An empty single entry means nothing usable was chosen from the current row.
    ''' </summary>
    Public Select_djbh() As String
    Dim _Cur_Find_DJ_TYPE As String
    ''' <summary>
    ''' "单选" puts the form into selection mode. It is kept so that the Cur_Find_DJ_TYPE setter can
    ''' hide the action buttons again after each document-type switch.
    ''' </summary>
    Dim Work_State_str As String = ""
    Dim Find_SP_Window_FLag As Boolean = False
    ''' <summary>
    ''' Outside condition last passed to Find_sp_hz. The remark and status handlers reuse it to
    ''' repeat the same search after a change.
    ''' </summary>
    Dim _Outform_in_Sqlstr As String = ""

    ''' <summary>
    ''' The form requires the "报废单_查看单据" permission; when the check fails, Close is called from
    ''' inside the constructor.
    ''' </summary>
    Public Sub New()
        '  此调用是设计器所必需的。
        InitializeComponent()
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_查看单据", True, "") Then
            Me.Close()
        Else

        End If
        '  在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' Re-applies the product-panel layout each time the form is activated, so the button text and
    ''' panel height match the flag.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Setting the flag also redraws the panel. Both the button toggle and Activated go through
    ''' here instead of the field.
    ''' </summary>
    Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
    End Property

    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    ''' <summary>
    ''' When hidden, the find panel shrinks to the height of Pandj. When shown, it grows down to the
    ''' bottom edge of the product-filter control.
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then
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
    ''' Switches which buttons are shown for the given document type, and enables them by
    ''' permission. The value must be the Name of one of the two type options; any name other than
    ''' optdjtype_zsd's is treated as the pending type.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            Dim Wbz As String
            _Cur_Find_DJ_TYPE = value
            ' For the 正式单 type, void and un-void are offered, with cancel-approval gated by
            ' permission. For every other type, delete and approve are offered instead.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_正式单_作废", False, "")
                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_正式单_作废", False, "")

                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_存为待审核单", False, "")
            Else
                btndelydd.Visible = True
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_存为正式单", False, "")
                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("报废单_待审核单_删除", False, "")

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If

            ' Runs after the type-specific block on purpose: in selection mode the action buttons
            ' are hidden again, whatever the type branch just enabled.
            Wbz = Work_State_str
            If Wbz = "单选" Then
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
    ''' Stores the work state first and then assigns Cur_Find_DJ_TYPE, so that the setter already
    ''' sees "单选" and hides the action buttons. It always returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Dim Wbz As String
        Work_State_str = _Work_State_str
        Wbz = _Work_State_str
        If Wbz = "单选" Then
            BtnSelect_djbh.Visible = True
            DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Else
            BtnSelect_djbh.Visible = False
        End If
        ' Resets the type to 正式单. The setter runs its visibility rules, but this assignment does
        ' not change which option button is checked.
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        Return True
    End Function

    ''' <summary>
    ''' Enter in any filter control moves focus to the next control in tab order instead of being
    ''' passed on to the control.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbck.KeyDown, CmbDjState.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, cmbdjbz.KeyDown, txtscrwdh.KeyDown, Txtdjbh.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, Optdispmode_tj.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_dj.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets the type before the date range and the filter lists are filled. No query runs here; the
    ''' option handlers only search once the form is visible.
    ''' </summary>
    Private Sub my_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date
        Fill_Ck(cmbck, "报废单", True, True)
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_DjState(CmbDjState, True)
        Fill_Ywdjbz(cmbdjbz)
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Shared by the select button and a grid double-click. Both are refused in product-total mode,
    ''' because those rows have no 单据编号 column.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        ' In selection mode a double-click returns the selection, just as the button does.
        ' Otherwise it opens the current document for viewing.
        If BtnSelect_djbh.Visible Then
            If Ret_djbh() Then Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            '双击
            btnlook_Click(DGV, e)
        End If

    End Sub

    ''' <summary>
    ''' Enter in the grid only acts in selection mode. In other modes the key is left to the grid.
    ''' </summary>
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible Then  '选择状态
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid and returns False when nothing usable is
    ''' chosen. Rows whose 日期 is not a date are skipped, which leaves out any row without a date
    ''' value.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        ' With no full-row selection, the current row is used. Select_djbh is first reset to a
        ' single empty entry, so a False result leaves no stale number in it.
        If DGV.SelectedRows.Count = 0 Then
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", vbInformation + vbOKOnly + vbDefaultButton1)
                Return False
            End If
            ' A current row without a date gives False without a message, and Select_djbh stays as
            ' the single "" entry.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then
                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = CDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)
        Else
            ' Irt is the last filled index. ReDim Preserve to Irt resizes the arrays to exactly
            ' Irt+1 entries: for 3 selected rows with the second undated, the arrays end with 2
            ' entries, holding rows 1 and 3.
            Dim Irt As Integer = -1

            For I As Integer = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(I).Cells("日期").Value) Then

                Else
                    Irt = Irt + 1
                    ReDim Preserve Select_djbh(Irt)
                    Select_djbh(Irt) = DGV.SelectedRows(I).Cells("单据编号").Value.ToString
                    ReDim Preserve Select_rq(Irt)
                    Select_rq(Irt) = CDate(DGV.SelectedRows(I).Cells("日期").Value)
                End If
            Next
            ' No dated row among the selection: the arrays are not resized in this pass and the
            ' method returns False, so callers must not read them.
            If Irt = -1 Then
                MsgBox("请先选择表格中的记录！", vbInformation + vbOKOnly + vbDefaultButton1)
                Return False
            End If
        End If

        Ret_djbh = True
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print layout key comes from Get_Tab_Dgv_Name, so each display mode keeps its own
        ' column settings.
        Dim Dgvprn As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "报废单", "")

        If Dgvprn Is Nothing OrElse Dgvprn.IsDisposed Then Exit Sub
        Dgvprn.ShowDialog()
        Dgvprn.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub

    ''' <summary>
    ''' Find_Type "sql" builds the conditions from the filter controls. "outform_in_sqlstr" uses the
    ''' condition passed in by the caller. The query is skipped unless at least one validity status
    ''' is ticked.
    ''' </summary>
    Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Not Check_Start_Find_Condition() Then Exit Sub
        ' Each mode whose option is checked runs its own query. Every query replaces Dt and
        ' rebinds DGV.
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

    ''' <summary>
    ''' At least one of 有效 or 作废 must be ticked. With neither ticked, every record would be
    ''' excluded, so the search stops with a message instead.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If Not chkzt_YXDJ.Checked And Not chkzt_ZFDJ.Checked Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so user text stays inside the quoted SQL literals: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function Sql_Str(ByVal Val As String) As String
        Return Replace(Val, "'", "''")
    End Function

    ''' <summary>
    ''' Detail mode: the inner query joins detail lines to product data and applies the approval
    ''' flag, the product filter and the document-number filter. The outer query joins the document
    ''' header for the date, warehouse, handler, status and remark filters.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim TJ_Fields_Name As String = "产品名称"
        Dim Sum_Fields_Name() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim spwhere_sqlstr As String = ""
        Dim Sql_tm As String
        Dim RowNo As Integer
        Dim Dr As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' An unknown Find_Type leaves the product condition empty, so only the control-based
            ' filters apply.
            Select Case Find_Type.ToLower()
                Case "sql"
                    If Find_SP_Window_FLag Then
                        spwhere_sqlstr = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    spwhere_sqlstr = Outform_in_Sqlstr
            End Select

            Sql_tm = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性" &
                " from 业务单据明细 mx" &
                " left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' String concatenation writes the Boolean as its text, True or False, so the clause
            ' selects approved or unapproved lines according to the 正式单 option.
            Sql_tm = Sql_tm & " where  已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            If spwhere_sqlstr <> "" Then
                Sql_tm = Sql_tm & " and (" & spwhere_sqlstr & ")"
            End If
            '单据编号
            If Txtdjbh.Text <> "" Then
                Sql_tm = Sql_tm & " and [单据编号] like '%" & Sql_Str(Txtdjbh.Text) & "%'"
            End If
            Sql_tm = Sql_tm & " and  业务类型='报废单'"

            ' 数量 is also selected as 数量2, which makes the column exist. Its value is replaced row
            ' by row after loading.
            SqlStr = "select djmx.单据编号, dj.日期 , dj.已审核,dj.作废,dj.单据状态,dj.仓库 " &
                ",[产品编号],[产品名称],[规格型号],[类别],[单位]" &
                ",数量,单位2,单位2_换算,数量 as 数量2 " &
                ",单品重量,重量小计,成本单价,成本金额,批次 " &
                ",备注" &
                ",[货架号],材质,品牌,[产地],产品状态,其它属性" &
                " from (" & Sql_tm & ") as djmx  " &
                " left join 业务单据 as dj on djmx.[单据编号]=dj.单据编号 "
            ' Both ends of the date range come from the pickers, formatted with OC_format_DateTime
            ' inside the delimiters the query uses.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[单据备注] like '%" & Sql_Str(cmbdjbz.Text) & "%'"
            End If
            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  dj.[生产任务单_单据编号]= '" & Sql_Str(txtscrwdh.Text) & "'"
            End If
            '仓库
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Str(cmbck.Text) & "'"
            End If
            '经手人
            If CmbJsr.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.[经手人]='" & Sql_Str(CmbJsr.GetGh) & "'"
            End If

            ' Both statuses ticked adds no 作废 clause. Exactly one ticked restricts to 作废 False or
            ' True; the case with neither is stopped earlier by Check_Start_Find_Condition.
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                '取全部状态：有效+作废

            ElseIf chkzt_YXDJ.Checked Then
                '仅有效
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            '单据状态
            If CmbDjState.Text <> "" Then
                ' "所有未完成" means every 单据状态 except '已完成'. Any other text is matched exactly.
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Str(CmbDjState.Text) & "'"
                End Select
            End If
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, Dr)
            ' A fresh table each time, so columns from the previous mode, which differ per mode,
            ' do not remain.
            Dt = New DataTable
            Dt.Load(Dr)
            Dr.Close()
            ' Recomputes the second-unit quantity for each row from the product, 数量, 单位2 and
            ' 单位2_换算. CDec will throw if 数量 is null, and the Catch block reports that as a search
            ' error.
            For RowNo = 0 To Dt.Rows.Count - 1
                Dt.Rows(RowNo).Item("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(RowNo).Item("产品编号").ToString, CDec(Dt.Rows(RowNo).Item("数量")), Dt.Rows(RowNo).Item("单位2").ToString, Dt.Rows(RowNo).Item("单位2_换算").ToString)
            Next
            ' Clearing the data source before rebinding lets the grid take the new column set
            ' cleanly.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = TJ_Fields_Name
            CLass_Dgv.T_Sumcol_hjcols = Sum_Fields_Name
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Adds the totals row over Sum_Fields_Name, with its label in the 产品名称 column. The
            ' "作废","true" arguments are passed to the helper, whose handling of voided rows is not
            ' visible here.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Must run after binding, because it hides cost and second-unit columns on the bound
            ' grid.
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【报废单】出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly + vbDefaultButton1)
            Exit Sub
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Product-total mode: it first groups detail lines by 产品编号 under the header filters, then
    ''' joins product data. The product condition is applied to that outer result, so it can only
    ''' use columns of the grouped rows or of 产品信息.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim TJ_Fields_Name As String = "产品名称"
        Dim Sum_Fields_Name() As String = {"数量", "数量2", "成本金额", "重量小计"}
        Dim spwhere_sqlstr As String = ""
        Dim Sql_tm As String
        Dim RowNo As Integer
        Dim Dr As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Only 数量, 成本金额 and 重量小计 are summed. The product columns are added by the outer query.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.成本金额) AS 成本金额,SUM(djmx.重量小计) AS 重量小计"
            SqlStr = SqlStr & " from  业务单据明细  djmx" & " left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                SqlStr = SqlStr & " and dj.[仓库]='" & Sql_Str(cmbck.Text) & "'"
            End If
            '经手人
            If CmbJsr.GetGh <> "" Then
                SqlStr = SqlStr & " and dj.[经手人]='" & Sql_Str(CmbJsr.GetGh) & "'"
            End If
            '单据编号
            If Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Sql_Str(Txtdjbh.Text) & "%'"
            End If

            ' The approval and business-type filters are on the header (dj), so the totals only
            ' count lines of 报废单 documents of the chosen type.
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked, True, False)
            SqlStr = SqlStr & " and dj.业务类型='报废单'"
            If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                '取全部状态：有效+作废

            ElseIf chkzt_YXDJ.Checked Then
                '明细表内不包括“单据状态”
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If CmbDjState.Text <> "" Then
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Str(CmbDjState.Text) & "'"
                End Select
            End If
            If cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Str(cmbdjbz.Text) & "%'"
            End If
            If txtscrwdh.Text <> "" Then
                SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Str(txtscrwdh.Text) & "'"
            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 is also selected as 数量2 only to create the column. It is overwritten below
            ' with the converted total.
            Sql_tm = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.成本金额,mx.重量小计 " &
                " from (" & SqlStr.ToString & ")   mx" & " left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' The product condition is resolved after the grouping SQL is built, because it wraps
            ' the grouped query.
            Select Case Find_Type.ToLower()
                Case "sql"
                    If Find_SP_Window_FLag Then
                        spwhere_sqlstr = UC_find_windows_sp1.Get_SQLstr
                    End If
                Case "outform_in_sqlstr"
                    spwhere_sqlstr = Outform_in_Sqlstr
            End Select
            ' The outer query has no earlier WHERE, so the product condition opens one here.
            If spwhere_sqlstr <> "" Then
                Sql_tm = Sql_tm & " where (" & spwhere_sqlstr & ")"
            End If
            Sql_tm = Sql_tm & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' The reader stays open until Finally closes it.
            CNmain.RunSql(Sql_tm, Dr)
            Dt = New DataTable
            Dt.Load(Dr)
            ' Same per-row second-unit conversion as detail mode, here applied to the summed 数量.
            For RowNo = 0 To Dt.Rows.Count - 1
                Dt.Rows(RowNo).Item("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(RowNo).Item("产品编号").ToString, CDec(Dt.Rows(RowNo).Item("数量")), Dt.Rows(RowNo).Item("单位2").ToString, Dt.Rows(RowNo).Item("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = TJ_Fields_Name
            CLass_Dgv.T_Sumcol_hjcols = Sum_Fields_Name
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly + vbDefaultButton1)
            Exit Sub
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Hides or shows the cost columns according to the employee's rights, and hides second-unit,
    ''' serial and batch columns according to the 报废单 settings. It is re-run after every rebind and
    ''' after the column dialog.
    ''' </summary>
    Private Sub Check_Qx()
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {"成本单价", "成本金额", "合计成本金额", "合计金额"}, New String() {})
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "报废单")
    End Sub

    ''' <summary>
    ''' Hides the find panel, keeps view, print, multi-print, change and close visible in Pan_btn,
    ''' and hides every other button there.
    ''' </summary>
    Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each CrlObj As Object In Pan_btn.Controls
            If TypeOf CrlObj Is Button Then
                Dim WBtn As Button = CrlObj
                Select Case WBtn.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name
                        WBtn.Visible = True
                    Case Btnclose.Name, BtnChg.Name
                        WBtn.Visible = True
                    Case Else
                        WBtn.Visible = False
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Document mode. A Find_Type other than "sql" appends Outform_in_Sqlstr directly after "from
    ''' 业务单据", so that string must carry its own where clause and keywords.
    ''' </summary>
    Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Saved before anything else, so that a later remark or status change can repeat this
        ' exact search.
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim TJ_Fields_Name As String = "单据编号"
        Dim Sum_Fields_Name() As String = {"合计数量", "合计重量", "合计成本金额"}
        Dim spwhere_sqlstr As String = ""
        Dim Sql_tm, spwhere_sqlstr_djbh As String
        Dim Dr As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            '单据头信息SQL
            SqlStr = "select  单据编号, 日期,仓库,生产任务单_单据编号"
            SqlStr = SqlStr & " ,合计数量,合计重量,合计成本金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
            SqlStr = SqlStr & " from 业务单据   "

            ' Unlike the other modes, "sql" here builds every filter, date range included, while
            ' any other type uses only the outside string.
            Select Case Find_Type.ToLower()
                Case "sql"
                    SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
                    If cmbck.Text <> "" And cmbck.Text <> "所有仓库" Then
                        SqlStr = SqlStr & " and [仓库]='" & Sql_Str(cmbck.Text) & "'"
                    End If
                    '经手人
                    If CmbJsr.GetGh <> "" Then
                        SqlStr = SqlStr & " and  [经手人]='" & Sql_Str(CmbJsr.GetGh) & "'"
                    End If
                    '单据编号
                    If Txtdjbh.Text <> "" Then
                        SqlStr = SqlStr & " and [单据编号] like '%" & Sql_Str(Txtdjbh.Text) & "%'"
                    End If
                    SqlStr = SqlStr & " and 已审核=" & IIf(optdjtype_zsd.Checked, True, False)
                    SqlStr = SqlStr & " and 业务类型='报废单'"
                    If chkzt_YXDJ.Checked And chkzt_ZFDJ.Checked Then
                        '取全部状态：有效+作废
                    ElseIf chkzt_YXDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & False
                    ElseIf chkzt_ZFDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & True
                    End If
                    If CmbDjState.Text <> "" Then
                        Select Case CmbDjState.Text
                            Case "所有未完成"
                                SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                            Case Else
                                SqlStr = SqlStr & " and [单据状态]= '" & Sql_Str(CmbDjState.Text) & "'"
                        End Select
                    End If
                    If cmbdjbz.Text <> "" Then
                        SqlStr = SqlStr & " and  [单据备注] like '%" & Sql_Str(cmbdjbz.Text) & "%'"
                    End If
                    If txtscrwdh.Text <> "" Then
                        SqlStr = SqlStr & " and  [生产任务单_单据编号]= '" & Sql_Str(txtscrwdh.Text) & "'"
                    End If
                    '*****************************************************************
                    '产品信息查询
                    If Find_SP_Window_FLag Then     '产品信息筛选
                        spwhere_sqlstr = UC_find_windows_sp1.Get_SQLstr
                    End If

                    ' A product condition becomes a nested IN: matching product numbers, then the
                    ' 报废单 documents that have a detail line with one of those products.
                    If spwhere_sqlstr <> "" Then      '产品信息筛选
                        spwhere_sqlstr_djbh = "select [产品编号] from [产品信息] where " & spwhere_sqlstr
                        Sql_tm = "select [单据编号] from 业务单据明细 where [产品编号] in (" & spwhere_sqlstr_djbh & ") and 业务类型='报废单'"
                        SqlStr = SqlStr & " and [单据编号] in (" & Sql_tm & ")"
                    End If
                ' No date, status or type filter is added for the outside string; the caller
                ' supplies all conditions.
                Case Else
                    SqlStr = SqlStr & Outform_in_Sqlstr
            End Select

            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            ' The open reader is handed to CLass_Dgv through T_SQLreader, and OC_SQLreader_fill_DT
            ' fills Dt from it before the totals row and binding.
            CNmain.RunSql(SqlStr.ToString, Dr)
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_SQLreader = Dr
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = TJ_Fields_Name
            CLass_Dgv.T_Sumcol_hjcols = Sum_Fields_Name
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            Check_Qx()
        Catch ex As Exception
            MsgBox("查找【报废单】出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical + vbOKOnly + vbDefaultButton1)
            Exit Sub
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Header clicks are forwarded to the helper that owns the bound table.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the column-settings menu at the mouse position for the current mode's layout key, then
    ''' re-applies permissions so hidden cost columns stay hidden.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDgvSet.Click
        Dim Dgvmenu As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        Dgvmenu.Left = MousePosition.X
        Dgvmenu.Top = MousePosition.Y
        Dgvmenu.ShowDialog()
        Dgvmenu.Dispose()
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens only the document in the current row, even when several rows are selected.
    ''' </summary>
    Private Sub btnlook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnlook.Click
        Dim Djbh As String

        If Not Check_Btn_Allow() Then Exit Sub

        Djbh = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' Reads 单据编号 from the row, so this is refused in product-total mode by Check_Btn_Allow.
        Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, "报废单", False, "", False)
    End Sub

    ''' <summary>
    ''' Both option handlers fire when the type switches. Only the one whose option became checked
    ''' searches, so each switch runs one query, and none runs while the form is hidden during
    ''' loading.
    ''' </summary>
    Private Sub optdjtype_zsd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optdjtype_zsd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        If Me.Visible = True And optdjtype_zsd.Checked Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub optdjtype_ydd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optdjtype_ydd.CheckedChanged
        Cur_Find_DJ_TYPE = IIf(optdjtype_zsd.Checked, optdjtype_zsd.Name, optdjtype_ydd.Name)
        ' Same guard as the 正式单 handler: query only when this option was checked and the form is
        ' visible.
        If Me.Visible = True And optdjtype_ydd.Checked Then
            Find_sp("sql")
        End If
    End Sub

    ''' <summary>
    ''' Changing the display mode re-runs the search so the grid and its layout key match the new
    ''' mode.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible = True And Optdispmode_dj.Checked Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible = True And Optdispmode_mx.Checked Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_tj_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible = True And Optdispmode_tj.Checked Then
            Find_sp("sql")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected pending documents. Confirmation is asked before the selection is
    ''' checked, so an empty selection still shows the prompt first.
    ''' </summary>
    Private Sub btndelydd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub

        If MsgBox("您确认要删除这些选中的单据吗？", vbYesNo) = vbNo Then Exit Sub
        Dim Dj_Select() As String = {}

        ' Select_Dgv_Rows fills Dj_Select from the 单据编号 column and returns False when nothing is
        ' selected.
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Dj_Select, False, False, True, False) Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(Dj_Select, "报废单", False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", vbInformation + vbOKOnly + vbDefaultButton1)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Cancels the void of only the first selected document. Its date must pass Check_JZ_Date
    ''' before the document form is created.
    ''' </summary>
    Private Sub btndj_cxzf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndj_cxzf.Click
        Dim DJ_frm As frmyw_bfd

        If Not Check_Btn_Allow() Then Exit Sub

        If Not Ret_djbh() Then Exit Sub

        ' Select_rq(0) pairs with Select_djbh(0), both filled by Ret_djbh just above.
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub

        DJ_frm = New frmyw_bfd(True)
        If DJ_frm Is Nothing OrElse DJ_frm.IsDisposed Then Exit Sub
        ' A hidden document form instance does the work. The grid is refreshed only when the
        ' action reports success, and the instance is disposed either way.
        If DJ_frm.Dj_CXZF(Select_djbh(0)) Then Find_sp("sql")
        DJ_frm.Dispose()
    End Sub

    Private Sub btndj_zf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndj_zf.Click
        Dim DJ_frm As frmyw_bfd
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub

        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(0)) Then Exit Sub

        DJ_frm = New frmyw_bfd(True)
        If DJ_frm Is Nothing OrElse DJ_frm.IsDisposed Then Exit Sub
        If DJ_frm.Dj_ZF(Select_djbh(0)) Then Find_sp("sql")
        DJ_frm.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a layout key per mode, such as "frmyw_bfd_find.DGV.明细" when the form is named
    ''' frmyw_bfd_find. With no mode checked it returns "".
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
    ''' Product-total rows have no document number, so every document-level action is blocked in
    ''' that mode.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The multi-document print dialog is opened for 报废单 without passing the current selection.
    ''' </summary>
    Private Sub btnprn_mult_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnprn_mult.Click
        Dim Frmprndj_mult_ins As New Frmprndj_mult("报废单")

        Frmprndj_mult_ins.ShowDialog()
        Frmprndj_mult_ins.Dispose()

    End Sub

    ''' <summary>
    ''' Approves each selected document in order with a new document-form instance. The first
    ''' failure stops the loop, documents already approved stay approved, and the grid is refreshed
    ''' in either case.
    ''' </summary>
    Private Sub BtnDjsh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDjsh.Click
        '审核单据
        Dim Djbh_select() As String = {}
        Dim Work_in_frm As frmyw_bfd

        If Not Check_Btn_Allow() Then Exit Sub

        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Djbh_select, False, False, True, False) Then
            For I As Integer = 0 To Djbh_select.GetUpperBound(0)
                Work_in_frm = New frmyw_bfd(True)

                ' The instance is disposed on both paths before the loop continues or exits.
                If Not Work_in_frm.DJ_SH(Djbh_select(I), True, True, True) Then
                    Work_in_frm.Dispose()
                    Exit For
                Else
                    Work_in_frm.Dispose()
                End If
            Next
            ' Runs after the loop even when it stopped early, so partial results are shown.
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Cancels approval for each selected 正式单, stopping at the first failure and then refreshing,
    ''' as the approve handler does.
    ''' </summary>
    Private Sub Btncxsh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCxsh.Click
        '撤消审核
        Dim Djbh_select() As String = {}
        Dim Work_in_frm As frmyw_bfd

        If Not Check_Btn_Allow() Then Exit Sub

        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(DGV, "单据编号", Djbh_select, False, False, True, False) Then
            For I As Integer = 0 To Djbh_select.GetUpperBound(0)
                Work_in_frm = New frmyw_bfd(True)
                If Not Work_in_frm.DJ_CxSH(Djbh_select(I), False) Then
                    Work_in_frm.Dispose()
                    Exit For
                Else
                    Work_in_frm.Dispose()
                End If
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    Private Sub btnchg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Changes the remark of all selected documents. Every selected date must pass Check_JZ_Date;
    ''' one failing date cancels the whole change before the dialog opens.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        Dim I As Integer
        If Not Check_Btn_Allow() Then Exit Sub

        If Not Ret_djbh() Then Exit Sub

        ' Select_rq has the same length as Select_djbh after a successful Ret_djbh, so every
        ' chosen document is checked.
        For I = 0 To (Select_rq.GetUpperBound(0))
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(I)) Then Exit Sub
        Next

        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Select_djbh, "报废单") Then
            ' In document mode the refresh reuses any stored outside condition, so the user sees
            ' the same result set again.
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the remark change: all dates are checked first, then the status dialog runs for
    ''' every selected document.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        Dim I As Integer
        If Not Check_Btn_Allow() Then Exit Sub

        If Not Ret_djbh() Then Exit Sub

        For I = 0 To (Select_rq.GetUpperBound(0))
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Select_rq(I)) Then Exit Sub
        Next

        ' After a change it refreshes with the same rule as the remark change: the stored outside
        ' condition is reused only in document mode.
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Select_djbh, "报废单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the production-order filter from the picker; the text is matched exactly by the
    ''' queries.
    ''' </summary>
    Private Sub BtnSelect_scrwd_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_scrwd_djbh.Click
        txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    ''' <summary>
    ''' Right-click menus on the grid are handled by the shared routine with the 报废单 type.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "报废单")
        End If
    End Sub

    ''' <summary>
    ''' "Add" opens the new-document entry through the main menu routine instead of building a
    ''' document form here.
    ''' </summary>
    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_库存报废()
    End Sub

End Class
