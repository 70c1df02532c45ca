' Searches purchase-inquiry documents (业务类型 '采购询价') with SQL built from the filter controls, runs
' it through CNmain.RunSql and shows the rows in DGV through the shared Class_SQLRD_DT_DGV helper.
' Find_sp picks a view by the checked display mode: document headers (Find_sp_hz), detail lines
' (Find_sp_mx) or per-product totals (Find_sp_tj); each rebuilds Dt, adds a total row, binds the
' grid and reapplies column rules through Check_Qx. Per-document actions read the selection,
' delegate to a frmyw_cgxj instance or shared routines, then rerun the search. In single-select
' mode the form returns the chosen numbers in Select_djbh with DialogResult OK.
Imports System.Data.OleDb
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu

Public Class frmyw_cgxj_find
    ''' <summary>
    ''' CLass_Dgv is reused by every search and keeps the bound table and grid between calls; Dt is
    ''' replaced on each search; SqlStr holds the text of the last query built.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV, SqlStr As String, Dt As New DataTable
    ''' <summary>
    ''' Public so a caller of the single-select dialog can read the chosen numbers after
    ''' DialogResult OK; filled only by Ret_djbh.
    ''' </summary>
    Public Select_djbh() As String '存放用户所选择的单据编号
    ''' <summary>
    ''' Parallel to Select_djbh: index i holds the date of document i, so both arrays are always
    ''' resized together.
    ''' </summary>
    Private Select_rq() As Date '存放用户所选择的单据编号对应的日期
    Private _Cur_Find_DJ_TYPE As String '查找的单据类型（有效、作废）
    ''' <summary>
    ''' Only the value "单选" changes behaviour (select button, full-row selection, hidden action
    ''' buttons); any other value is treated as normal browsing.
    ''' </summary>
    Private Work_State_str As String = "" '工作状态（可选空或单选）  
    ''' <summary>
    ''' True while the product filter panel UC_find_windows_sp1 is shown; the searches only read its
    ''' SQL condition when this is True, so hidden filters never apply.
    ''' </summary>
    Private Find_SP_Window_FLag As Boolean = False
    Public Sub New()
        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' Without the view permission the form closes itself before it is ever shown, and the rest
        ' of construction is skipped.
        If Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

        '在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    ''' <summary>
    ''' Reassigning the flag through the property re-runs Find_SP_Windows_Disp, so the panel height
    ''' and button caption match the flag each time the form is activated.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Outer-condition text of the last header search; Find_sp clears it and only Find_sp_hz stores
    ''' it again, so the note and state change handlers reuse it only after a header-view search.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""
    ''' <summary>
    ''' Flips the filter-panel flag; going through the property keeps the layout in step with the
    ''' flag.
    ''' </summary>
    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub

    ''' <summary>
    ''' Setting the flag always refreshes the layout; code should assign through this property
    ''' rather than the field so the panel and caption do not drift apart.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet() As Boolean
        Set(ByVal value As Boolean)
            Find_SP_Window_FLag = value
            Find_SP_Windows_Disp()
        End Set
        Get
            Return Find_SP_Window_FLag
        End Get
    End Property

    ''' <summary>
    ''' Keeps the filter area tall enough to show the whole product panel when that control changes
    ''' size.
    ''' </summary>
    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top
    End Sub

    ''' <summary>
    ''' When hidden, the filter area shrinks to Pandj's height; when shown, it grows to the bottom
    ''' edge of the product panel (Top + Height).
    ''' </summary>
    Private Sub Find_SP_Windows_Disp()
        If Not Find_SP_Window_FLag Then  '非选择状态
            btnfind_sp.Text = "增加产品筛选条件▼"
            UC_find_windows_sp1.Visible = False
            Pan_find.Height = Pandj.Height
        Else '选择状态
            btnfind_sp.Text = "隐藏产品筛选条件▲"
            UC_find_windows_sp1.Visible = True
            Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
        End If
    End Sub
    ''' <summary>
    ''' Any value other than optdjtype_zsd.Name falls into the pending-audit branch. The
    ''' single-select block runs last and hides the action buttons whatever the first branch set, so
    ''' Work_State_str must already be set when this setter runs.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then '正式单
                btndelydd.Visible = False
                BtnDjsh.Visible = False
                btndj_cxzf.Visible = True
                btndj_zf.Visible = True
                ' Both the void-related buttons read the same permission, so they are enabled or
                ' disabled together.
                btndj_cxzf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_正式单_作废", False, "")
                btndj_zf.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_正式单_作废", False, "")
                BtnCxsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_存为待审核单", False, "") '转为待审核单
            Else '待审核单
                btndelydd.Visible = True
                BtnDjsh.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_存为正式单", False, "") '存为正式单
                btndelydd.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("采购询价_待审核单_删除", False, "")
                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If
            If Work_State_str = "单选" Then '单选状态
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
    ''' Stores the mode first and then reassigns Cur_Find_DJ_TYPE so the button rules are applied
    ''' again under the new mode. The Else branch does not reset DGV.SelectionMode. Always returns
    ''' True.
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
    ''' Starts on the formal-document type and fills the date pickers and dropdowns; the
    ''' radio-button handlers only search when Me.Visible is True, so nothing is queried from here.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cur_Find_DJ_TYPE = optdjtype_zsd.Name
        DTPrq1.Value = Get_ReportFind_Start_Date()
        DTPrq2.Value = Get_ReportFind_End_Date()
        dtpyxrq1.Value = Get_ReportFind_Start_Date()
        dtpyxrq2.Value = Get_ReportFind_End_Date()
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_Hkjsfs(cmbFkfs)
        Fill_Fhfs(CmbJhfs)
        Fill_DjState(CmbDjState, True)
        Fill_cgtype(cmbcg_type, True)
        Uc_Gys1.Fill_Val()
        cmbjsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
    End Sub

    ''' <summary>
    ''' Opens the staff picker seeded with the current handler code and writes the picked code back
    ''' into cmbjsr.
    ''' </summary>
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        cmbjsr.SetGh(Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh()))
    End Sub

    ''' <summary>
    ''' Shared by the select button and grid double-click. The select button's visibility is the
    ''' single-select marker: there a valid pick closes the dialog with OK; otherwise the
    ''' double-clicked document is opened for viewing. Both paths are blocked in product-statistics
    ''' mode by Check_Btn_Allow.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then Exit Sub
        If BtnSelect_djbh.Visible = True Then '单选状态
            If Ret_djbh() Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            btnlook_Click(DGV, e)
        End If
    End Sub
    ''' <summary>
    ''' Enter acts as "select" only in single-select mode; in normal browsing the key is ignored
    ''' here.
    ''' </summary>
    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BtnSelect_djbh.Visible = True Then '单选状态
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills Select_djbh and Select_rq from the grid. Total rows are recognised by a non-date 日期
    ''' cell and skipped. With no selected rows it falls back to the current row; with selected rows
    ''' it grows both arrays one slot per real row, e.g. three selected rows where one is the total
    ''' row give ij = 1 and two entries. Returns False when nothing usable is found.
    ''' </summary>
    Private Function Ret_djbh() As Boolean
        Dim i As Integer, ij As Integer, n As Integer
        If DGV.SelectedRows.Count = 0 Then
            ' On this path the number array is reset to a single empty entry before the checks, so
            ' a False return leaves Select_djbh holding just "".
            ReDim Select_djbh(0)
            Select_djbh(0) = ""
            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Return False
            End If
            ' A current row on the total line returns False without a message.
            If Not IsDate(DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then '碰到合计行
                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
            ReDim Select_rq(0)
            Select_rq(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value
        Else
            ' ij counts kept rows minus one; ReDim Preserve with ij gives length ij + 1, so the
            ' final resize also trims any longer array left by an earlier call.
            ij = -1
            For n = 0 To DGV.SelectedRows.Count - 1
                If Not IsDate(DGV.SelectedRows(n).Cells("日期").Value) Then '碰到合计行
                    Continue For
                End If
                ij += 1
                ReDim Preserve Select_djbh(ij)
                Select_djbh(ij) = DGV.SelectedRows(n).Cells("单据编号").Value.ToString
                ReDim Preserve Select_rq(ij)
                Select_rq(ij) = DGV.SelectedRows(n).Cells("日期").Value
            Next
            ' No real document among the selected rows; the arrays are left as the last resize
            ' made them and the caller must rely on the False result.
            If ij = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Return False
            End If
        End If
        Return True
    End Function
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The layout key from Get_Tab_Dgv_Name lets the print dialog treat each display mode's
        ' grid as a separate table.
        Dim F As New frmprndgv(DGV, Get_Tab_Dgv_Name(), "采购询价", "")
        If F Is Nothing OrElse F.IsDisposed = True Then
            Exit Sub
        End If
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp("sql")
    End Sub
    ''' <summary>
    ''' Entry point for every refresh. Find_Type "sql" builds conditions from the form;
    ''' "outform_in_sqlstr" uses the passed text instead (its exact role differs per view). The
    ''' three mode checks are independent Ifs, so each checked mode runs its own search.
    ''' </summary>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        If Not Check_Start_Find_Condition() Then
            Exit Sub
        End If
        ' Cleared before dispatch so only a header-mode search leaves an outer condition stored
        ' for later refreshes.
        _Outform_in_Sqlstr = ""
        If Optdispmode_dj.Checked Then '按单汇总方式
            Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_mx.Checked Then '按单明细方式
            Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If
        If Optdispmode_tj.Checked Then '按产品统计方式
            Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If


    End Sub

    ''' <summary>
    ''' A search with neither valid nor void ticked could never match anything, so it is refused
    ''' with a message.
    ''' </summary>
    Private Function Check_Start_Find_Condition() As Boolean
        If ((chkzt_YXDJ.Checked = False) And (chkzt_ZFDJ.Checked) = False) Then '都不选
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so user text stays inside a quoted SQL literal, e.g. A'B becomes A''B.
    ''' </summary>
    Private Function Sql_Txt(ByVal Txt As String) As String '单引号转义
        Return Replace(Txt, "'", "''")
    End Function

    ''' <summary>
    ''' Detail-line view: an inner query on 业务单据明细 joined to product data is left-joined to a header
    ''' query joined to supplier names, then the header filters are applied to the outer result.
    ''' Quantity 2 is computed per row after loading.
    ''' </summary>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '按明细方式进行查找
        Dim Sumcol_Text As String = "产品名称", Sum_Col() As String = {"数量", "数量2", "含税金额", "不含税金额"},
          Sqlcmd2 As String, Sqlcmd1 As String, Sql_Find_Product_str As String = "", cmd_str As String,
        SQLreader1 As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Any other Find_Type leaves the product condition empty, so no product filtering
            ' happens.
            Select Case Find_Type.ToLower  '转为小写，Lcase()亦可！！！
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Sql_Find_Product_str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sql_Find_Product_str = Outform_in_Sqlstr
            End Select

            ' Header subquery; the supplier name is brought in here so the outer query can filter
            ' on dj.供应商 by name.
            Sqlcmd1 = "select [zb].*,[gys].[供应商] from 业务单据 zb left join [供应商信息] gys on zb.单位编号=gys.供应商编号"

            cmd_str = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性"
            Sqlcmd2 = cmd_str & " from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            ' The checked formal-document option is concatenated as the text True or False,
            ' picking audited or pending documents.
            Sqlcmd2 = Sqlcmd2 & " where " & " 已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

            ' The product condition is applied inside the detail subquery, where the 产品信息 columns
            ' are in scope.
            If Sql_Find_Product_str <> "" Then Sqlcmd2 = Sqlcmd2 & " and (" & Sql_Find_Product_str & ")"
            If Txtdjbh.Text <> "" Then '是否按单据编号查找？？？
                Sqlcmd2 = Sqlcmd2 & " and [单据编号] like " & "'%" & Sql_Txt(Txtdjbh.Text) & "%'"
            End If
            Sqlcmd2 = Sqlcmd2 & " and  业务类型='采购询价'"

            SqlStr = "select djmx.单据编号,dj.供应商, dj.日期 ,dj.有效日期, dj.已审核,dj.作废,dj.单据状态,dj.付款方式,dj.交货方式,dj.负责人"
            SqlStr = SqlStr & ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            ' 数量2 is a copy of 数量 only to create the column; the loop after loading overwrites
            ' every value.
            SqlStr = SqlStr & ",数量,单位2,单位2_换算,数量 as 数量2 "
            ' Stored columns are exposed under display names: 盈亏金额 as tax-inclusive price, 金额 as
            ' tax-inclusive amount, 单价 as net price and 盘点前金额 as net amount; the same mapping is
            ' used in the other two views.
            SqlStr = SqlStr & ",盈亏金额 as 含税单价,金额 as 含税金额,税率,折扣,单价 as 不含税单价,盘点前金额 as 不含税金额"
            SqlStr = SqlStr & ",备注"
            SqlStr = SqlStr & ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            SqlStr = SqlStr & " from (" & Sqlcmd2 & ") as djmx  "
            SqlStr = SqlStr & " left join (" & Sqlcmd1 & ") as dj on djmx.[单据编号]=dj.单据编号 "

            ' Dates are formatted with OC_format_DateTime and wrapped in "###" markers, the same
            ' form used by every date condition in this file.
            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            If cmbjsr.GetGh() <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]=" & "'" & Sql_Txt(cmbjsr.GetGh()) & "'"
            End If
            If chkyxrq.Checked Then  '是否按有效日期查找？？？
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                    "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            If Uc_Gys1.Getmc <> "" Then
                SqlStr = SqlStr & " and dj.[供应商]=" & "'" & Sql_Txt(Uc_Gys1.Getmc()) & "'"
            End If
            ' Both boxes ticked adds no void condition; Check_Start_Find_Condition has already
            ' ruled out neither being ticked.
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '有效、作废都选
            ElseIf chkzt_YXDJ.Checked Then '只选有效
                SqlStr = SqlStr & " and dj.[作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then '只选作废
                SqlStr = SqlStr & " and dj.[作废]= " & True
            End If
            If CmbDjState.Text <> "" Then  '指定单据状态？？？
                Select Case CmbDjState.Text
                    ' "所有未完成" is a pseudo-state meaning every state except 已完成; any other text is
                    ' matched exactly.
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                End Select
            End If

            ' The purchase-type filter is stored in the 转入仓库 column (also aliased 采购类型 in the
            ' header view); "所有" and empty both mean no filter.
            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then '指定采购类型？？？
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & Sql_Txt(cmbcg_type.Text) & "'"
            End If

            If cmbFkfs.Text <> "" Then  '指定付款方式？？？
                SqlStr = SqlStr & " and  dj.付款方式='" & Sql_Txt(cmbFkfs.Text) & "'"
            End If
            If CmbJhfs.Text <> "" Then  '指定交货方式？？？
                SqlStr = SqlStr & " and  dj.交货方式='" & Sql_Txt(CmbJhfs.Text) & "'"
            End If
      
            ' Ordering by document number and then detail id keeps each document's lines together
            ' and in entry order.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Call CNmain.RunSql(SqlStr.ToString, SQLreader1)
            '开始表格处理
            Dt = New DataTable
            Dt.Load(SQLreader1)
            SQLreader1.Close()
            ' Converts each row's quantity into the second unit with Cmp_DwSL_To_Dw2SL from the
            ' product code, quantity, unit 2 name and conversion text.
            For n As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(n).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("数量"),
                Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
            Next
            ' Unbinding before the helper receives the new table keeps the old binding from
            ' lingering during the rebuild.
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_Col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' The total row is added to Dt before binding so the grid shows it as its last line.
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")
            ' Run after binding because it works on the grid's columns, which the bind has just
            ' rebuilt.
            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【采购询价】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Also reached after the explicit Close above or after an exception; the reader is
            ' closed here whichever way the Try ends.
            If Not IsNothing(SQLreader1) Then
                SQLreader1.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Product-statistics view: sums quantity and both amounts per product code over matching
    ''' details, then joins product data onto the totals. Rows are products rather than documents,
    ''' so document actions are refused in this mode by Check_Btn_Allow.
    ''' </summary>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")  '按产品统计方式
        Dim Sumcol_Text As String = "产品名称", Sum_Col() As String = {"数量", "数量2", "含税金额", "不含税金额"},
        Sql_Find_Product_str As String = "", sqlstr1 As String, cmd_str As String,
        SQLreader1 As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try

            ' e.g. two matching lines of one product with quantities 3 and 5 and amounts 30 and 50
            ' yield one row with 数量 8 and 含税金额 80.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量 ,SUM(djmx.金额) AS 含税金额 ,SUM(djmx.盘点前金额) AS 不含税金额"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            SqlStr = SqlStr & " where dj.[日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            If cmbjsr.GetGh <> "" Then
                SqlStr = SqlStr & " and  dj.[经手人]=" & "'" & Sql_Txt(cmbjsr.GetGh) & "'"
            End If
            If chkyxrq.Checked Then '有效期
                SqlStr = SqlStr & " and dj.[有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                    "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            End If
            If Txtdjbh.Text <> "" Then '是否按单据编号查找？？？
                SqlStr = SqlStr & " and djmx.[单据编号] like " & "'%" & Sql_Txt(Txtdjbh.Text) & "%'"
            End If
            SqlStr = SqlStr & " and dj.已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)
            SqlStr = SqlStr & " and dj.业务类型='采购询价'"

            ' Unlike the detail view, the supplier filter here uses the supplier code against
            ' 单位编号.
            If Uc_Gys1.GetBh <> "" Then
                SqlStr = SqlStr & " and [单位编号]=" & "'" & Sql_Txt(Uc_Gys1.GetBh()) & "'"
            End If
            If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '有效、作废都选
            ElseIf chkzt_YXDJ.Checked Then '只选有效
                SqlStr = SqlStr & " and [作废]= " & False
            ElseIf chkzt_ZFDJ.Checked Then '只选作废
                SqlStr = SqlStr & " and [作废]= " & True
            End If
            If CmbDjState.Text <> "" Then  '指定单据状态？？？
                Select Case CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                End Select
            End If
            If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then '指定采购类型？？？
                SqlStr = SqlStr & " and [转入仓库]= '" & Sql_Txt(cmbcg_type.Text) & "'"
            End If
            If cmbFkfs.Text <> "" Then  '指定付款方式？？？
                SqlStr = SqlStr & " and  付款方式='" & Sql_Txt(cmbFkfs.Text) & "'"
            End If
            If CmbJhfs.Text <> "" Then  '指定交货方式？？？
                SqlStr = SqlStr & " and  交货方式='" & Sql_Txt(CmbJhfs.Text) & "'"
            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' 单位2_换算 as 数量2 only creates the column; the loop below replaces each value with the
            ' converted quantity.
            sqlstr1 = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.含税金额,mx.不含税金额   " &
                "from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"
            Select Case Find_Type.ToLower  '转为小写，Lcase()亦可！！！
                Case "sql"
                    If Find_SP_Window_FLag Then
                        Sql_Find_Product_str = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"
                    Sql_Find_Product_str = Outform_in_Sqlstr
            End Select
            ' The product condition goes on the outer query because product attributes are only
            ' available after joining 产品信息 onto the grouped totals.
            If Sql_Find_Product_str <> "" Then sqlstr1 = sqlstr1 & " where (" & Sql_Find_Product_str & ")"
            sqlstr1 = sqlstr1 & " order by mx.[产品编号]"

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Call CNmain.RunSql(sqlstr1.ToString, SQLreader1)
            Dt = New DataTable
            Dt.Load(SQLreader1)
            For n As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(n).Item("数量2") = Cmp_DwSL_To_Dw2SL(Dt.Rows(n).Item("产品编号").ToString, Dt.Rows(n).Item("数量"),
                Dt.Rows(n).Item("单位2").ToString, Dt.Rows(n).Item("单位2_换算").ToString)
            Next
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_Col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            ' Empty arguments, unlike the two document views which pass the 作废 column; the grouped
            ' result has no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            Check_Qx()  '金额需权限控制后方可进行此步骤

        Catch ex As Exception
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(SQLreader1) Then
                SQLreader1.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rerun after every bind and after the column settings dialog, since both can bring back
    ''' columns this needs to apply its rules to.
    ''' </summary>
    Private Sub Check_Qx()
        Dim Qx_ColName() As String = {"成本单价", "金额", "合计金额"}
        Set_DGV_YgQx(DGV, Qx_ColName, New String() {})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购询价")
    End Sub
    ''' <summary>
    ''' Reduces the form to a viewer: the filter area is hidden and only view, print, multi-print,
    ''' close and change stay visible among the buttons in Pan_btn.
    ''' </summary>
    Public Sub close_Fun_Btn()
        Pan_find.Visible = False
        For Each ctl As Object In Pan_btn.Controls
            If TypeOf ctl Is Button Then
                Dim btn_temp As Button = DirectCast(ctl, Button)
                Select Case btn_temp.Name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name _
                    , Btnclose.Name, BtnChg.Name
                        btn_temp.Visible = True '维持显示
                    Case Else
                        btn_temp.Visible = False
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Header view, one row per document. The incoming outer condition is stored first so later
    ''' refreshes can repeat it. With Find_Type "sql" the WHERE clause is built from the form; with
    ''' any other value Outform_in_Sqlstr is appended verbatim directly after the FROM join, so it
    ''' must begin with its own where and no form filters apply.
    ''' </summary>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '按单汇总方式
        _Outform_in_Sqlstr = Outform_in_Sqlstr
        Dim Sumcol_Text As String = "单据编号", Sum_Col() As String = {"合计数量", "合计含税金额", "合计不含税金额"},
            Sql_Find_Product_str As String = "", Find_Product_str As String, _
            SQLreader1 As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try

            SqlStr = "select  单据编号, 供应商信息.供应商, 日期,有效日期, 付款方式,交货方式,负责人"
            SqlStr = SqlStr & " ,合计数量,合计金额 as 合计含税金额,合计盘点前金额 as 合计不含税金额,单据备注,经手人,制单人"
            SqlStr = SqlStr & ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期,转入仓库 as 采购类型"
            SqlStr = SqlStr & " from 业务单据 left join [供应商信息]    on 业务单据.单位编号=供应商信息.供应商编号 "
            If Find_Type.ToLower = "sql" Then  '根据UI给定参数形成SQL条件
                SqlStr = SqlStr & " where [日期] between ###" & DTPrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                "### and ###" & DTPrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

                If cmbjsr.GetGh() <> "" Then
                    SqlStr = SqlStr & " and  [经手人]=" & "'" & Sql_Txt(cmbjsr.GetGh()) & "'"
                End If
                If chkyxrq.Checked Then  '是否按有效日期查找？？？
                    SqlStr = SqlStr & " and  [有效日期] between ###" & dtpyxrq1.Value.ToString(Mdl_全局变量.OC_format_DateTime) &
                            "### and ###" & dtpyxrq2.Value.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
                End If
                If Txtdjbh.Text <> "" Then '是否按单据编号查找？？？
                    SqlStr = SqlStr & " and [单据编号] like " & "'%" & Sql_Txt(Txtdjbh.Text) & "%'"
                End If
                SqlStr = SqlStr & " and " & "已审核=" & IIf(optdjtype_zsd.Checked = True, True, False)

                SqlStr = SqlStr & " and 业务类型='采购询价'"

                If Uc_Gys1.GetBh <> "" Then
                    SqlStr = SqlStr & " and [单位编号]=" & "'" & Sql_Txt(Uc_Gys1.GetBh()) & "'"
                End If
                If chkzt_YXDJ.Checked = True And chkzt_ZFDJ.Checked = True Then   '有效、作废都选
                ElseIf chkzt_YXDJ.Checked Then '只选有效
                    SqlStr = SqlStr & " and [作废]= " & False
                ElseIf chkzt_ZFDJ.Checked Then '只选作废
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
                If CmbDjState.Text <> "" Then  '指定单据状态？？？
                    Select Case CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Sql_Txt(CmbDjState.Text) & "'"
                    End Select
                End If
                If cmbcg_type.Text <> "" And cmbcg_type.Text <> "所有" Then '指定采购类型？？？
                    SqlStr = SqlStr & " and [转入仓库]= '" & Sql_Txt(cmbcg_type.Text) & "'"
                End If
                If cmbFkfs.Text <> "" Then  '指定付款方式？？？
                    SqlStr = SqlStr & " and   付款方式='" & Sql_Txt(cmbFkfs.Text) & "'"
                End If
                If CmbJhfs.Text <> "" Then  '指定交货方式？？？
                    SqlStr = SqlStr & " and   交货方式='" & Sql_Txt(CmbJhfs.Text) & "'"
                End If

                '查找过程，包含了按产品的过程：
                If Find_SP_Window_FLag Then
                    ' The product panel is read only when shown, so hidden criteria never narrow
                    ' the result.
                    Sql_Find_Product_str = UC_find_windows_sp1.Get_SQLstr()
                End If
                ' Nested IN subqueries: product codes matching the condition, then document
                ' numbers of purchase-inquiry detail lines with those codes, then headers with
                ' those numbers; a document matches if any one of its lines matches.
                If Sql_Find_Product_str <> "" Then
                    Find_Product_str = "select [产品编号] from [产品信息] where " & Sql_Find_Product_str
                    Dim PLsqlstr As String = "select [单据编号] from 业务单据明细 where [产品编号] in (" & Find_Product_str & ") and 业务类型='采购询价'"
                    SqlStr = SqlStr & " and [单据编号] in (" & PLsqlstr & ")"
                End If

            Else '按照外部窗体所给定的条件
                ' Appended verbatim: this text supplies the whole condition, including any date or
                ' business-type limits.
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Call CNmain.RunSql(SqlStr.ToString, SQLreader1)
            '开始表格处理
            Dt = New DataTable
            DGV.DataSource = Nothing
            CLass_Dgv.T_Dt = Dt
            ' In this view the helper loads the table from the reader itself through
            ' OC_SQLreader_fill_DT instead of Dt.Load.
            CLass_Dgv.T_SQLreader = SQLreader1
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sum_Col
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            Check_Qx()

        Catch ex As Exception
            MsgBox("查找【采购询价】出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(SQLreader1) Then
                SQLreader1.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub


    ''' <summary>
    ''' Passes the clicked column index to the helper that owns the bound table, so header-click
    ''' handling works on its data.
    ''' </summary>
    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the column settings dialog at the mouse position for the current mode's layout key,
    ''' then reapplies Check_Qx.
    ''' </summary>
    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, Get_Tab_Dgv_Name(), Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Opens the document on the current row (not the whole selection) read-only through
    ''' Ywdj_Look_DJ.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim DJ_BH As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        DJ_BH = DGV.CurrentRow.Cells("单据编号").Value.ToString()
        Ywdj_Look_DJ(DJ_BH, "采购询价", False, "", False)
    End Sub

    ''' <summary>
    ''' Switching the type option raises CheckedChanged on both options; each handler sets the same
    ''' type, but only the one becoming checked searches, so one switch runs one query. The
    ''' Me.Visible check skips searches during loading.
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
    ''' Same pattern for the display modes: only the newly checked option searches, and only once
    ''' the form is visible.
    ''' </summary>
    Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
        If Me.Visible And Optdispmode_dj.Checked Then
            Find_sp("sql")
        End If
    End Sub

    Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
        If Me.Visible And Optdispmode_mx.Checked Then
            Find_sp("sql")
        End If
    End Sub
    Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
        If Me.Visible And Optdispmode_tj.Checked Then
            Find_sp("sql")
        End If
    End Sub


    ''' <summary>
    ''' Asks for confirmation, collects the selected numbers with Select_Dgv_Rows, deletes them
    ''' through Ywdj_Del, renumbers the grid and searches again.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim DJBH_Array(-1) As String, DJ_type As String = "采购询价"
        If Select_Dgv_Rows(DGV, "单据编号", DJBH_Array, False, False, True, False) Then
            '删除过程
            Ywdj_Del(DJBH_Array, DJ_type, False, True, True)
            CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the first usable selected document (Select_djbh(0)); Check_JZ_Date on its date
    ''' must pass first. A frmyw_cgxj instance created with True performs the action and is disposed
    ''' afterwards; the list is refreshed only on success.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub '日期小于结账日则退出
        Dim xsd_objs As New frmyw_cgxj(True)
        If xsd_objs Is Nothing OrElse xsd_objs.IsDisposed Then Exit Sub
        If xsd_objs.Dj_CXZF(Select_djbh(0)) Then
            Find_sp("sql")
        End If
        xsd_objs.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as the handler above, calling Dj_ZF on the first selected document.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub '日期小于结账日则退出
        Dim xsd_objs As New frmyw_cgxj(True)
        If xsd_objs Is Nothing OrElse xsd_objs.IsDisposed Then Exit Sub
        If xsd_objs.Dj_ZF(Select_djbh(0)) Then
            Find_sp("sql")
        End If
        xsd_objs.Dispose()
    End Sub
    ''' <summary>
    ''' Layout key per display mode, e.g. a form named F with grid G in detail mode gives "F.G.明细";
    ''' returns "" if no mode is checked.
    ''' </summary>
    Private Function Get_Tab_Dgv_Name() As String  '依据选择的明细或汇总给出不同的Return值
        If Optdispmode_dj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".单据"
        ElseIf Optdispmode_mx.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".明细"
        ElseIf Optdispmode_tj.Checked = True Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Refuses per-document actions in product-statistics mode, where grid rows are product totals
    ''' with no document number.
    ''' </summary>
    Private Function Check_Btn_Allow() As Boolean '检查单据查看时使用
        If Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Check_Btn_Allow = False
            Exit Function
        End If
        Return True
    End Function

    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click
        Dim xsdd_objs As New Frmprndj_mult("采购询价")
        xsdd_objs.ShowDialog()
        xsdd_objs.Dispose()
    End Sub

    ''' <summary>
    ''' Audits the selected documents in order, one new frmyw_cgxj instance per document; stops at
    ''' the first failure, e.g. with three selected and the second failing, only the first is
    ''' audited. The list is refreshed in either case.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim Djbh() As String = {}, Objs_DJ As frmyw_cgxj
        If Select_Dgv_Rows(DGV, "单据编号", Djbh, False, False, True, False) Then
            '审核过程
            For n_i As Integer = 0 To Djbh.GetUpperBound(0)
                Objs_DJ = New frmyw_cgxj(True)
                If Not Objs_DJ.DJ_SH(Djbh(n_i), True, True) Then
                    Objs_DJ.Dispose()
                    Exit For
                End If
                Objs_DJ.Dispose()
            Next
            Call Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Reverse of the handler above, calling DJ_CxSH with False per document, stopping at the first
    ''' failure and refreshing afterwards.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then Exit Sub
        Dim Djbh() As String = {}, OBj_Dj As frmyw_cgxj
        If Select_Dgv_Rows(DGV, "单据编号", Djbh, False, False, True, False) Then
            '撤消审核过程
            For n_i As Integer = 0 To Djbh.GetUpperBound(0)
                OBj_Dj = New frmyw_cgxj(True)
                If Not OBj_Dj.DJ_CxSH(Djbh(n_i), False) Then
                    OBj_Dj.Dispose()
                    Exit For
                End If
                OBj_Dj.Dispose()
            Next
            Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If
    End Sub

    ''' <summary>
    ''' Opens the change menu at the mouse; its items are the note and state handlers below.
    ''' </summary>
    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        ContextMenuStrip更改.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Every selected document's date must pass Check_JZ_Date; one failure cancels the whole
    ''' change. The refresh repeats the outer condition when the last header search used one,
    ''' otherwise it rebuilds from the form.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        Dim i As Integer
        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub '日期小于结账日则退出
        Next
        If Chg_Djbz_Window(Select_djbh, "采购询价") = True Then
            If _Outform_in_Sqlstr = "" Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same checks and refresh as the note handler, calling Chg_DjZT_Window instead.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then Exit Sub
        If Not Ret_djbh() Then Exit Sub
        Dim i As Integer
        For i = 0 To Select_rq.GetUpperBound(0)
            If Not Check_JZ_Date(Select_rq(i)) Then Exit Sub '日期小于结账日则退出
        Next
        If Chg_DjZT_Window(Select_djbh, "采购询价") = True Then
            If _Outform_in_Sqlstr = "" Then
                Find_sp("sql")
            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter on any filter control moves focus to the next tab stop, wrapping at the end, instead
    ''' of running a search.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles Txtdjbh.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, chkyxrq.KeyDown, dtpyxrq1.KeyDown, dtpyxrq2.KeyDown, cmbFkfs.KeyDown, CmbJhfs.KeyDown, Optdispmode_mx.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_tj.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, CmbDjState.KeyDown, chkzt_YXDJ.KeyDown, chkzt_ZFDJ.KeyDown, cmbcg_type.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Right-clicks on the grid go to the shared grid handler together with the mouse position and
    ''' business type.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "采购询价")
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the shared Menu_采购询价 routine from MainWindow_Menu.
    ''' </summary>
    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
      Call Menu_采购询价()
    End Sub
End Class
