' Searches sales-order documents (业务类型='销售订单') and shows them in DGV. Find_sp checks the status
' boxes and then hands off to a builder for the chosen display mode: one row per document
' (Find_sp_hz), one row per order line (Find_sp_mx), or one row per product with totals
' (Find_sp_tj). Each builder joins SQL text from the filter controls, runs it through
' CNmain.RunSql, loads the reader into a new Dt, and fills in derived quantity columns. It then
' gives Dt and DGV to CLass_Dgv, which binds them with a sum row, and calls Check_Qx.
' Cur_Find_DJ_TYPE and Work_State_str together decide which action buttons appear.
' Set_Window_Work_State("单选") turns the form into a picker that fills Select_djbh and closes with
' DialogResult.OK. Action handlers read the selection through Ret_djbh or Select_Dgv_Rows, then
' run the search again.
Imports System.Data.OleDb

Imports System.Windows.Forms

Public Class frmyw_xsdd_find
    ''' <summary>
    ''' Gets Dt and DGV again after every search and does the binding, sum row, header clicks and
    ''' renumbering for all three display modes.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Statement text built from scratch by each builder; only the text of the last search stays
    ''' here.
    ''' </summary>
    Dim SqlStr As String
    ''' <summary>
    ''' A new DataTable replaces this on every search, so rows derived in one search never carry
    ''' over to the next.
    ''' </summary>
    Dim Dt As New Data.DataTable
    ''' <summary>
    ''' Filled by Ret_djbh together with Select_rq, index by index. It is public so a caller in 单选
    ''' mode can read the chosen document numbers once the dialog returns OK.
    ''' </summary>
    Public Select_djbh() As String
    Private Select_rq() As Date
    ''' <summary>
    ''' Holds the Name of optdjtype_zsd or optdjtype_ydd. The Cur_Find_DJ_TYPE setter compares
    ''' against the control Name, not the Checked state.
    ''' </summary>
    Private _Cur_Find_DJ_TYPE As String

    ''' <summary>
    ''' "" means normal browsing. "单选" means picker mode, which Set_Window_Work_State stores before
    ''' the button visibility is worked out again.
    ''' </summary>
    Dim Work_State_str As String = ""

    ''' <summary>
    ''' When False, the "sql" builders ignore UC_find_windows_sp1 completely, even if conditions
    ''' were entered there.
    ''' </summary>
    Dim Find_SP_Window_FLag As Boolean = False

    ''' <summary>
    ''' The permission check runs after InitializeComponent. If it fails, the constructor closes the
    ''' form and returns, so callers test IsDisposed before showing it.
    ''' </summary>
    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '''""检查权限
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_查看单据") Then
            Me.Close()
            Exit Sub

        End If
    End Sub


    ''' <summary>
    ''' Each activation reassigns the flag through the property. That runs Find_SP_Windows_Disp
    ''' again, so the button text, panel visibility and Pan_find height match the stored flag.
    ''' </summary>
    Private Sub frmpf_find_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Find_SP_Window_FLag_SetAndRet = Find_SP_Window_FLag
    End Sub

    Private Sub btnfind_sp_Click(sender As Object, e As EventArgs) Handles btnfind_sp.Click
        ' Toggles through the property, not the field, so the layout follows each click.
        Find_SP_Window_FLag_SetAndRet = Not Find_SP_Window_FLag
    End Sub
    ''' <summary>
    ''' Writing Find_SP_Window_FLag directly would change which filter the builders use but leave
    ''' the panel and button caption out of step with it.
    ''' </summary>
    Public Property Find_SP_Window_FLag_SetAndRet As Boolean
        Get
            Return Find_SP_Window_FLag
        End Get
        Set(value As Boolean)
            Find_SP_Window_FLag = value

            Find_SP_Windows_Disp()
        End Set
    End Property

    Private Sub UC_find_windows_sp1_Resize(sender As Object, e As EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps Pan_find exactly tall enough to reach the bottom of the product filter control
        ' whenever that control changes size.
        Pan_find.Height = UC_find_windows_sp1.Height + UC_find_windows_sp1.Top

    End Sub
    ''' <summary>
    ''' When hidden, Pan_find shrinks back to the height of Pandj. When shown, it reaches the bottom
    ''' edge of UC_find_windows_sp1. The ▼/▲ in the caption shows what the next click will do.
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
    ''' For the optdjtype_zsd name (approved orders), the setter shows void and undo-void, hides
    ''' delete and approve, and enables each button by permission. Any other value is treated as
    ''' pending orders: delete and approve are offered and the void buttons are hidden. The 单选 block
    ''' runs last so it can override both branches.
    ''' </summary>
    Public Property Cur_Find_DJ_TYPE() As String
        Get
            Return _Cur_Find_DJ_TYPE
        End Get
        Set(ByVal value As String)
            _Cur_Find_DJ_TYPE = value

            ' Any value other than optdjtype_zsd.Name, including an empty string, takes the
            ' pending-order branch.
            If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
                btndelydd.Visible = False
                BtnDjsh.Visible = False

                btndj_cxzf.Visible = True
                btndj_zf.Visible = True

                ' Undo-void and void are both gated by the same permission string, so they are
                ' always enabled together.
                btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_正式单_作废", False)

                btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_正式单_作废", False)
                更改实际到货日期ToolStripMenuItem.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_正式单_修改单据状态", False)

                ' Undo approval is offered only on approved orders, and only with permission.
                BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_存为待审核单", False)

            Else
                btndelydd.Visible = True
                ' Approval is offered only on pending orders, and only with permission. Deleting
                ' needs a separate permission below.
                BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_存为正式单", False)

                btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售订单_待审核单_删除", False)

                btndj_cxzf.Visible = False
                btndj_zf.Visible = False
                BtnCxsh.Visible = False
            End If

            ' Picker mode leaves only selection and searching, whichever document type is current.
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
    ''' Stores the state before reassigning Cur_Find_DJ_TYPE, because that setter reads
    ''' Work_State_str. For example, "单选" shows BtnSelect_djbh, switches DGV to whole-row selection,
    ''' and then the setter hides btnlook, delete, void, change and approval buttons. Returns True
    ''' on every path.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            Case "单选"
                Me.BtnSelect_djbh.Visible = True
                Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Case Else
                Me.BtnSelect_djbh.Visible = False

        End Select

        Cur_Find_DJ_TYPE = optdjtype_zsd.Name


        Return True
    End Function

    Private Sub frmyw_xsdd_find_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, Txtdjbh.KeyDown, DTPrq1.KeyDown, DTPrq2.KeyDown, CmbDjState.KeyDown, chkjhrq.KeyDown, dtpjhrq1.KeyDown, dtpjhrq2.KeyDown, Optdispmode_dj.KeyDown, Optdispmode_mx.KeyDown, optdjtype_zsd.KeyDown, optdjtype_ydd.KeyDown, chkzt_ZFDJ.KeyDown, chkzt_YXDJ.KeyDown, cmbxs_type.KeyDown, Optdispmode_tj.KeyDown

        If e.KeyCode = Keys.Enter Then     ''如果按Enter键，则跳转到下一个控件（可防止误操作，如进行了业务员编辑后，不小用键盘打开了保存操作）。
            ' Moves to the next tab stop, going into nested containers and wrapping past the last
            ' control back to the first.
            Me.SelectNextControl(sender, True, True, True, True)

        End If
    End Sub

    ''' <summary>
    ''' Starts on the approved-order type and gives both the order-date range and the delivery-date
    ''' range the report default start and end dates before the filter lists are filled.
    ''' </summary>
    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Cur_Find_DJ_TYPE = optdjtype_zsd.Name

        DTPrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        DTPrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()
        MyProg.Mdl_公共子程序.Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)

        dtpjhrq1.Value = MyProg.Mdl_公共子程序.Get_ReportFind_Start_Date()
        dtpjhrq2.Value = MyProg.Mdl_公共子程序.Get_ReportFind_End_Date()

        Fill_DjState(Me.CmbDjState, True)
        Fill_xstype(Me.cmbxs_type, True)
        Uc_kh1.Fill_Val()
        cmbjsr.Fill_Val(Mdl_填充.SysVal_Yginfo)

        ' The three payment choices are fixed. The builders treat the literal "所有" as no payment
        ' condition, and "已到款" as paid = True.
        cmbdk_flag.Items.Clear()
        cmbdk_flag.Items.Add("所有")
        cmbdk_flag.Items.Add("已到款")
        cmbdk_flag.Items.Add("未到款")
        cmbdk_flag.Text = "所有"

        Fill_Ywdjbz(Me.cmbdjbz)
        ' An empty remark text means the builders add no remark condition.
        Me.cmbdjbz.Text = ""

    End Sub

    ''' <summary>
    ''' Grid double-click and the select button share this handler. In picker mode a successful
    ''' Ret_djbh sets DialogResult, which closes the modal form. Otherwise it opens the current
    ''' document through btnlook_Click. Check_Btn_Allow blocks both cases in product-total mode.
    ''' </summary>
    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        ' ''如果是外部接口调用的
        If Me.BtnSelect_djbh.Visible Then
            If Ret_djbh() Then Me.DialogResult = DialogResult.OK

        Else

            btnlook_Click(DGV, e)


        End If

    End Sub

    Private Sub DGV_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV.KeyDown

        ' Unlike a double-click, Enter here does nothing outside picker mode. It does not open the
        ' viewer.
        If e.KeyCode = Keys.Enter Then   ''这相当于双击事件。以便用户直接回车
            If Me.BtnSelect_djbh.Visible Then
                If Not Check_Btn_Allow() Then Exit Sub
                If Ret_djbh() Then Me.DialogResult = DialogResult.OK
            End If
        End If

    End Sub


    ''' <summary>
    ''' 设置并返回单据编号及日期
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Ret_djbh() As Boolean
        ' With no whole rows selected, the method falls back to DGV.CurrentRow and returns
        ' one-element arrays. With rows selected, it collects every selected row whose 日期 is a
        ' date and skips the rest. For example, with three rows selected and one undated, ii ends
        ' at 1, so both arrays have two entries and the same index refers to the same row.
        If Me.DGV.SelectedRows.Count = 0 Then
            ' Reset to a single empty entry, so an early False return leaves "" instead of an
            ' earlier selection.
            ReDim Select_djbh(0)

            Select_djbh(0) = ""


            If DGV.CurrentRow Is Nothing Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)

                Return False
            End If

            ' A current row without a valid date is rejected with no message, and Select_djbh(0)
            ' stays "".
            If Not IsDate(Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value) Then

                Return False
            End If
            ReDim Select_djbh(0)
            Select_djbh(0) = Me.DGV.Rows(DGV.CurrentRow.Index).Cells("单据编号").Value.ToString

            ReDim Select_rq(0)
            Select_rq(0) = CDate(Me.DGV.Rows(DGV.CurrentRow.Index).Cells("日期").Value)

        Else
            ' ii is the index of the last accepted row. Both arrays grow with ReDim Preserve in
            ' the same step, so they keep the same length. If no row qualifies, ii stays -1 and
            ' the method returns False.
            Dim ii As Integer = -1
            For i = 0 To Me.DGV.SelectedRows.Count - 1
                If Not IsDate(Me.DGV.SelectedRows(i).Cells("日期").Value) Then Continue For
                ii = ii + 1

                ReDim Preserve Select_djbh(ii)
                Select_djbh(ii) = Me.DGV.SelectedRows(i).Cells("单据编号").Value.ToString

                ReDim Preserve Select_rq(ii)
                Select_rq(ii) = CDate(Me.DGV.SelectedRows(i).Cells("日期").Value)
            Next

            If ii = -1 Then
                MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)

                Return False
            End If

        End If

        Return True

    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The print dialog gets the grid as displayed, plus the layout key for the current display
        ' mode.
        Dim ff As New frmprndgv(Me.DGV, Get_Tab_Dgv_Name(), "销售订单", "")
        If ff Is Nothing OrElse ff.IsDisposed Then
            Exit Sub
        End If
        ff.ShowDialog()
        ff.Dispose()


    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click

        ' A manual search always uses the form's own controls, never a caller's SQL text.
        Call Find_sp("sql")

    End Sub
    ''' <summary>
    '''  发起查询
    ''' </summary>
    ''' <param name="Find_Type">查询方式（"SQL ": 采用Sql语具进行查询；outform_in_sqlstr:外界直接每入SQL语句)</param>
    ''' <param name="Outform_in_Sqlstr">外界传入的语句</param>
    ''' <remarks></remarks>
    Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        ' Find_Type "sql" reads the form controls. "outform_in_sqlstr" uses the caller's text,
        ' which Find_sp_hz adds after its FROM clause in place of all form filters, while
        ' Find_sp_mx and Find_sp_tj wrap it in parentheses as a product-level condition.
        If Not Check_Start_Find_Condition() Then
            Exit Sub
        End If


        If Me.Optdispmode_dj.Checked Then
            Find_sp_hz(Find_Type, Outform_in_Sqlstr)
        End If

        If Me.Optdispmode_mx.Checked Then
            Find_sp_mx(Find_Type, Outform_in_Sqlstr)
        End If

        If Me.Optdispmode_tj.Checked Then
            Find_sp_tj(Find_Type, Outform_in_Sqlstr)
        End If

    End Sub

    ''检查查询条件是否足够（防止全查询）
    Private Function Check_Start_Find_Condition() As Boolean
        ' If neither box were ticked, the builders' status block would add no 作废 condition at all,
        ' so this check stops a search with no status filter.
        If (Not Me.chkzt_YXDJ.Checked) And (Not Me.chkzt_ZFDJ.Checked) Then
            MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False

        End If

        Return True


    End Function


    ''' <summary>
    '''  以明细方式查找单据
    ''' </summary>
    ''' <param name="Find_Type">查询方式（"SQL ": 采用Sql语具进行查询；outform_in_sqlstr:外界直接每入SQL语句)</param>
    ''' <param name="Outform_in_Sqlstr">外界传入的语句</param>
    ''' <remarks></remarks>
    Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' The sum row shows its label in the 产品名称 column and totals the listed columns, including
        ' the second-unit and remaining quantities computed after loading.
        Dim Sumcol_Text As String = "产品名称"

        Dim Sumcol_hjcols() As String = { _
                                        "数量", _
                                        "数量2", _
                                        "含税金额", _
                                        "不含税金额", _
                                        "已销售出库数", _
                                         "已销售出库数2", _
                            "剩余出库数", _
            "剩余出库数2" _
                                        }
        Dim djsql As String = ""
        Dim DR As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            ' Find_Type is compared in lower case. Any value other than the two handled ones
            ' leaves djsql empty, so no product condition is added.
            Select Case Find_Type.ToLower
                Case "sql"

                    If Find_SP_Window_FLag Then
                        djsql = UC_find_windows_sp1.Get_SQLstr()
                    End If
                Case "outform_in_sqlstr"

                    djsql = Outform_in_Sqlstr


            End Select




            ' zb_sql joins headers to 客户信息 and mx_sql joins lines to 产品信息. Both are used as
            ' derived tables below, so every outer condition names the dj or djmx alias.
            Dim zb_sql = "select [zb].*,[kh].[客户],[kh].[客户编号] from 业务单据 zb left join [客户信息] kh on zb.单位编号=kh.客户编号"
            Dim mx_sql = "select [mx].*,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],[产品信息].[单位2],[产品信息].[单位2_换算],[货架号],材质,品牌,[产地],产品状态,其它属性 from 业务单据明细 mx left join 产品信息 on mx.产品编号=产品信息.产品编号"


            ' The Boolean from IIf becomes text when joined to the string. With optdjtype_zsd
            ' checked, the clause reads " where  已审核=True".
            mx_sql = mx_sql & " where  已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)

            ' The parentheses keep any OR inside the product condition within this AND chain.
            If djsql <> "" Then mx_sql = mx_sql & " and (" & djsql & ")"

            If Me.Txtdjbh.Text <> "" Then
                ' Quotes are doubled so that typed text stays inside the literal. The % on both
                ' sides turns it into a contains match.
                mx_sql = mx_sql & " and [单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'"
            End If


            mx_sql = mx_sql & " and  " & "业务类型='销售订单'"

            ' Without 查看客户, the customer number fills the 客户 column. The grid heading stays the
            ' same, but names are not shown.
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看客户") Then
                SqlStr = "select djmx.单据编号,dj.客户编号 as 客户, dj.日期 ,dj.交货日期, dj.已审核,dj.作废,dj.单据状态"

            Else
                SqlStr = "select djmx.单据编号,dj.客户, dj.日期 ,dj.交货日期, dj.已审核,dj.作废,dj.单据状态"

            End If

            SqlStr += ",[产品编号],[产品名称],[规格型号],[类别],[单位]"
            SqlStr += ",数量,单位2,单位2_换算,数量 as 数量2 "
            ' Several columns are aliases of stored fields. 数量2 and three of the 已出库数量 aliases
            ' only create columns, and the loop after loading overwrites them with derived values.
            SqlStr += ",盈亏金额 as 含税单价,金额 as 含税金额,税率,折扣,单价 as 不含税单价,盘点前金额 as 不含税金额   ,已出库数量 as 已销售出库数,已出库数量 as 已销售出库数2  ,已出库数量 as 剩余出库数   , 已出库数量 as 剩余出库数2 "
            SqlStr += ",备注,要求到货日期,实际到货日期"
            SqlStr += ",[货架号],材质,品牌,[产地],产品状态,其它属性"
            ' Lines are the driving set. Headers are joined to them, and every dj condition below
            ' is in the outer WHERE, so lines whose header fails a filter are dropped.
            SqlStr = SqlStr & " from (" & mx_sql & ") as djmx  "


            SqlStr = SqlStr & " left join (" & zb_sql & ") as dj on djmx.[单据编号]=dj.单据编号 "


            '''基本选择条件
            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"

            If Me.chkjhrq.Checked Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & Me.dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"

            End If
            ' This mode filters by customer name through Getmc. The document and product modes
            ' filter on 单位编号 through GetBh.
            If Uc_kh1.Getmc <> "" Then
                SqlStr = SqlStr & " and dj.[客户]='" & Uc_kh1.Getmc().Replace("'", "''") & "'"
            End If


            If cmbjsr.GetGh() <> "" Then SqlStr = SqlStr & " and dj.[经手人]= '" & cmbjsr.GetGh().Replace("'", "''") & "'"

            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and dj.[单据备注] like '%" & Me.cmbdjbz.Text.Replace("'", "''") & "%'"
            End If

            '''单据状态 
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

            Else
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & False
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and dj.[作废]= " & True
                End If
            End If


            '''到款
            If Me.cmbdk_flag.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[到款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False)

            End If
            '''预计到款日期
            If Me.chkdk_yjrq.Checked Then
                ' Expected payment dates are compared with OC_format_Date text in single quotes,
                ' not in the delimiters used for the order dates.
                SqlStr = SqlStr & " and dj.[预计到款日期] >='" & Me.dtpdk_yjrq1.Value.ToString(OC_format_Date) & "' and dj.预计到款日期 <='" & Me.dtpdk_yjrq2.Value.ToString(OC_format_Date) & "'"
            End If

            '''单据状态
            If Me.CmbDjState.Text <> "" Then
                ' "所有未完成" matches any status except 已完成. Any other text must match 单据状态 exactly.
                Select Case Me.CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and dj.[单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and dj.[单据状态]= '" & Me.CmbDjState.Text.Replace("'", "''") & "'"
                End Select
            End If
            ''销售类型
            If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[转入仓库]= '" & Me.cmbxs_type.Text.Replace("'", "''") & "'"

            End If

            ' Sorting by document and then line id keeps each order's lines together, in the order
            ' they were entered.
            SqlStr = SqlStr & " order by dj.[单据编号],djmx.[id] "
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, DR)

            Me.Dt = New DataTable
            ' The reader is loaded and closed at once. The Finally block closes it again for paths
            ' where an exception comes first.
            Me.Dt.Load(DR)
            DR.Close()

            ' For each row: 数量2 is 数量 converted by the row's second-unit settings. 剩余出库数 is 数量
            ' minus 已销售出库数, floored at zero. For example, 10 and 4 give 6, while 10 and 12 give 0.
            ' A null 数量 makes CDec throw, and the Catch reports that as a search error.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
                Dt.Rows(i)("已销售出库数2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("已销售出库数")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
                Dt.Rows(i)("剩余出库数") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("数量")) - MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("已销售出库数"))
                If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("剩余出库数")) < 0 Then
                    Dt.Rows(i)("剩余出库数") = 0
                End If

                ' This must come after the clamp, so the second-unit remainder is worked out from
                ' a value that is never negative.
                Dt.Rows(i)("剩余出库数2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("剩余出库数")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            ' The old binding is cleared before CLass_Dgv binds the new table.
            Me.DGV.DataSource = Nothing
            Me.CLass_Dgv.T_Dt = Me.Dt
            Me.CLass_Dgv.T_Dgv = Me.DGV
            Me.CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            Me.CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            Me.CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True

            ' The layout key depends on the display mode, so each mode keeps its own grid
            ' settings.
            Me.CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", , )

            Me.CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")



            ' Runs after binding because the grid columns have just been created again from Dt.
            Check_Qx()

            ' Leaving inside Try still runs Finally, so the cursor and progress prompt are reset
            ' on every path.
            Exit Sub
        Catch ex As Exception
            MsgBox("查找【销售订单】出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)

        Finally
            If Not IsNothing(DR) Then DR.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()


        End Try


    End Sub

    ''' <summary>
    '''  以产品汇总方式查找单据
    ''' </summary>
    ''' <param name="Find_Type">查询方式（"SQL ": 采用Sql语具进行查询；outform_in_sqlstr:外界直接每入SQL语句)</param>
    ''' <param name="Outform_in_Sqlstr">外界传入的语句</param>
    ''' <remarks></remarks>
    Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        ' Product-total mode has no document or 作废 columns. Rows are products, which is why
        ' Check_Btn_Allow blocks document actions here.
        Dim Sumcol_Text As String = "产品名称"

        Dim Sumcol_hjcols() As String = { _
                                        "数量", _
                                        "数量2", _
                                        "含税金额", _
                                        "不含税金额", _
                                        "已销售出库数", _
                            "已销售出库数2", _
                            "剩余出库数", _
                            "剩余出库数2" _
                                  }
        Dim djsql As String = ""
        Dim DR As OleDbDataReader = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try

            ' The inner query groups order lines by product and sums quantity, shipped quantity
            ' and both amounts. Every header filter is applied before grouping, so the totals only
            ' count lines of matching documents.
            SqlStr = "select djmx.产品编号,SUM(djmx.数量) AS 数量,SUM(djmx.已出库数量) AS 已销售出库数 ,SUM(djmx.金额) AS 含税金额 ,SUM(djmx.盘点前金额) AS 不含税金额"
            SqlStr = SqlStr & " from  业务单据明细  djmx left join 业务单据 dj on [djmx].[单据编号]=[dj].[单据编号]"

            ''日期范围
            SqlStr = SqlStr & " where dj.[日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"


            If Me.chkjhrq.Checked Then
                SqlStr = SqlStr & " and dj.[交货日期] between ###" & Me.dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"

            End If
            '''单据编号
            If Me.Txtdjbh.Text <> "" Then
                SqlStr = SqlStr & " and djmx.[单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'"

            End If

            SqlStr = SqlStr & " and dj.已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)

            SqlStr = SqlStr & " and dj.业务类型='销售订单'"

            ' In this query 单位编号, 经手人 and the other unprefixed names come from the joined header
            ' table.
            If Uc_kh1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_kh1.GetBh().Replace("'", "''") & "'"

            If cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and [经手人]= '" & cmbjsr.GetGh().Replace("'", "''") & "'"


            If Me.cmbdjbz.Text <> "" Then
                SqlStr = SqlStr & " and [单据备注] like '%" & Me.cmbdjbz.Text.Replace("'", "''") & "%'"
            End If

            '''单据状态 
            If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

            Else
                If Me.chkzt_YXDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & False
                End If
                If Me.chkzt_ZFDJ.Checked Then
                    SqlStr = SqlStr & " and [作废]= " & True
                End If
            End If


            '''到款
            If Me.cmbdk_flag.Text <> "所有" Then
                SqlStr = SqlStr & " and dj.[到款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False)

            End If
            '''预计到款日期
            If Me.chkdk_yjrq.Checked Then
                SqlStr = SqlStr & " and dj.[预计到款日期] >='" & Me.dtpdk_yjrq1.Value.ToString(OC_format_Date) & "' and dj.预计到款日期 <='" & Me.dtpdk_yjrq2.Value.ToString(OC_format_Date) & "'"
            End If

            '''单据状态
            If Me.CmbDjState.Text <> "" Then
                Select Case Me.CmbDjState.Text
                    Case "所有未完成"
                        SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                    Case Else
                        SqlStr = SqlStr & " and [单据状态]= '" & Me.CmbDjState.Text.Replace("'", "''") & "'"
                End Select


            End If

            ''销售类型
            If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                SqlStr = SqlStr & " and [转入仓库]= '" & Me.cmbxs_type.Text.Replace("'", "''") & "'"

            End If
            SqlStr = SqlStr & " GROUP by [djmx].[产品编号]  "

            ' The outer query adds product attributes. 数量2 and the three derived columns are
            ' aliased from 单位2_换算 only to create columns, which the loop overwrites.
            Dim sqlstr1 As String = "select mx.产品编号,产品信息.[产品名称],产品信息.[规格型号],产品信息.[类别],产品信息.[单位],mx.数量,单位2,单位2_换算,单位2_换算 as 数量2,mx.含税金额,mx.不含税金额,mx.已销售出库数,单位2_换算 as 已销售出库数2 ,单位2_换算 as 剩余出库数 ,单位2_换算 as 剩余出库数2  from (" & SqlStr.ToString & ")   mx left join 产品信息 on mx.产品编号=产品信息.产品编号"

            ' Here the product condition goes in the outer WHERE, after grouping. It narrows which
            ' product totals come back but does not change the sums.
            Select Case Find_Type.ToLower
                Case "sql"

                    If Find_SP_Window_FLag Then
                        djsql = UC_find_windows_sp1.Get_SQLstr()
                    End If


                Case "outform_in_sqlstr"
                    djsql = Outform_in_Sqlstr
            End Select

            ' The condition is checked against the columns of the outer query, so it can use
            ' product attributes such as 产品名称 or 类别.
            If djsql <> "" Then sqlstr1 = sqlstr1 & " where (" & djsql & ")"
            sqlstr1 = sqlstr1 & " order by mx.[产品编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(sqlstr1, DR)

            Me.Dt = New DataTable
            Me.Dt.Load(DR)

            ' The same derivation as line detail, but on summed values. For example, a product
            ' with 30 ordered and 25 shipped in total shows 5 remaining.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("数量2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("数量")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
                Dt.Rows(i)("已销售出库数2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("已销售出库数")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
                Dt.Rows(i)("剩余出库数") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("数量")) - MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("已销售出库数"))
                If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("剩余出库数")) < 0 Then
                    Dt.Rows(i)("剩余出库数") = 0
                End If
                Dt.Rows(i)("剩余出库数2") = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Dt.Rows(i)("产品编号").ToString, CDec(Dt.Rows(i)("剩余出库数")), Dt.Rows(i)("单位2").ToString, Dt.Rows(i)("单位2_换算").ToString)
            Next

            Me.DGV.DataSource = Nothing
            Me.CLass_Dgv.T_Dt = Me.Dt
            Me.CLass_Dgv.T_Dgv = Me.DGV
            Me.CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            Me.CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            Me.CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True

            Me.CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name


            ' Empty arguments give a plain totals row, and no void colouring is applied because
            ' this layout has no 作废 column.
            CLass_Dgv.OC_DT_Add_SumRow("", "", , )
            Me.CLass_Dgv.OC_Dt_To_Dgv()


            Check_Qx()


            Exit Sub
        Catch ex As Exception
            MsgBox("查找单据出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)

            Exit Sub
        Finally
            If Not IsNothing(DR) Then DR.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()

        End Try


    End Sub
    ''' <summary>
    ''' Applies the permission rules to the 成本单价/金额/合计金额 columns and the sales-order column hiding.
    ''' It is called after every rebind and after the grid settings dialog, because both can bring
    ''' back columns.
    ''' </summary>
    Private Sub Check_Qx()

        Dim QxColnames() As String = {
                                      "成本单价",
                                      "金额",
                                      "合计金额"
                                      }
        Dim sumcol_noQxColnames() As String = {
                                      }
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(Me.DGV, QxColnames, sumcol_noQxColnames) ''设置权限


        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "销售订单")

    End Sub
    ''' <summary>
    ''' Lets a caller use the form to view results only. It hides the filter panel and every button
    ''' directly inside Pan_btn except view, print, multi-print, close and change.
    ''' </summary>
    Public Sub close_Fun_Btn()

        Me.Pan_find.Visible = False


        Dim child As Object
        Dim bt As Button
        Dim tmp_name As String

        For Each child In Me.Pan_btn.Controls
            If TypeOf (child) Is Button Then

                bt = child

                tmp_name = CType(bt, Button).Name

                Select Case tmp_name
                    Case btnlook.Name, BtnPrn.Name, btnprn_mult.Name, Btnclose.Name,
                        BtnChg.Name
                        bt.Visible = True

                    Case Else
                        bt.Visible = False
                End Select

            End If
        Next


    End Sub

    ''' <summary>
    ''' The caller text from the last Find_sp_hz call. A "sql" search stores "" here, so the refresh
    ''' after an edit dialog repeats a caller's query only when the last document-mode search used
    ''' one.
    ''' </summary>
    Private _Outform_in_Sqlstr As String = ""
    ''' <summary>
    '''  以单据方式查找单据
    ''' </summary>
    ''' <param name="Find_Type">查询方式（"SQL ": 采用Sql语具进行查询；outform_in_sqlstr:外界直接每入SQL语句)</param>
    ''' <param name="Outform_in_Sqlstr">外界传入的语句</param>
    ''' <remarks></remarks>
    Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")

        ' Stored before anything else, so even a failing search replaces the remembered text.
        _Outform_in_Sqlstr = Outform_in_Sqlstr

        Dim Sumcol_Text As String = "单据编号"

        ' The sum row shows its label in 单据编号. btnlook and btncopydj use that to reject the totals
        ' row by its 合计 text.
        Dim Sumcol_hjcols() As String = {
                                   "合计数量",
                                   "合计含税金额",
                                   "合计不含税金额",
                                   "出库数",
                                   "剩余出库数"
                                  }
        Dim djsql As String = ""
        Dim DR As OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            ' The same customer substitution as line mode, so the 客户 heading stays the same either
            ' way.
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看客户") Then
                SqlStr = "select  单据编号, 客户信息.客户编号 as 客户, 日期,交货日期"

            Else
                SqlStr = "select  单据编号, 客户信息.客户, 日期,交货日期"

            End If
            ' 合计盈亏金额 supplies both 出库数 and 剩余出库数. The loop below overwrites only 剩余出库数, and 出库数
            ' keeps the stored value.
            SqlStr += " ,合计数量,合计金额 as 合计含税金额,合计盘点前金额 as 合计不含税金额,合计盈亏金额 as 出库数,合计盈亏金额 as 剩余出库数,到款,预计到款日期,是否款到发货,收款账期,是否开票,发票类型,单据备注,经手人,制单人"
            SqlStr += " ,单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期, 作废,作废人,作废日期,转入仓库 as 销售类型"
            SqlStr = SqlStr & " from 业务单据 left join [客户信息]    on 业务单据.单位编号=客户信息.客户编号 "

            ' In caller mode none of the form filters are added, not even 已审核 or 业务类型. The
            ' caller's text follows the FROM clause directly, so it must bring its own where
            ' keyword.
            If Find_Type.ToLower = "sql" Then

                SqlStr = SqlStr & " where [日期] between ###" & Me.DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.DTPrq2.Value.ToString(OC_format_DateTime) & "###"


                If Me.chkjhrq.Checked Then
                    SqlStr = SqlStr & " and  [交货日期] between ###" & Me.dtpjhrq1.Value.ToString(OC_format_DateTime) & "### and ###" & Me.dtpjhrq2.Value.ToString(OC_format_DateTime) & "###"

                End If

                '''单据编号
                If Me.Txtdjbh.Text <> "" Then
                    SqlStr = SqlStr & " and [单据编号] like '%" & Me.Txtdjbh.Text.Replace("'", "''") & "%'"

                End If
                SqlStr = SqlStr & " and 已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)

                SqlStr = SqlStr & " and 业务类型='销售订单'"

                '''单位
                If Uc_kh1.GetBh <> "" Then SqlStr = SqlStr & " and [单位编号]='" & Uc_kh1.GetBh().Replace("'", "''") & "'"
                '''经手人
                If cmbjsr.GetGh <> "" Then SqlStr = SqlStr & " and [经手人]= '" & cmbjsr.GetGh().Replace("'", "''") & "'"

                If Me.cmbdjbz.Text <> "" Then
                    SqlStr = SqlStr & " and [单据备注] like '%" & Me.cmbdjbz.Text.Replace("'", "''") & "%'"
                End If


                '''单据状态 
                If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then

                Else
                    If Me.chkzt_YXDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & False
                    End If
                    If Me.chkzt_ZFDJ.Checked Then
                        SqlStr = SqlStr & " and [作废]= " & True
                    End If
                End If


                '''到款
                If Me.cmbdk_flag.Text <> "所有" Then
                    SqlStr = SqlStr & " and [到款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False)

                End If
                '''预计到款日期
                If Me.chkdk_yjrq.Checked Then
                    SqlStr = SqlStr & " and [预计到款日期] >='" & Me.dtpdk_yjrq1.Value.ToString(OC_format_Date) & "' and 预计到款日期 <='" & Me.dtpdk_yjrq2.Value.ToString(OC_format_Date) & "'"
                End If

                '''单据状态
                If Me.CmbDjState.Text <> "" Then
                    Select Case Me.CmbDjState.Text
                        Case "所有未完成"
                            SqlStr = SqlStr & " and [单据状态]<> '已完成'"
                        Case Else
                            SqlStr = SqlStr & " and [单据状态]= '" & Me.CmbDjState.Text.Replace("'", "''") & "'"
                    End Select


                End If

                ''销售类型
                If Me.cmbxs_type.Text <> "" And Me.cmbxs_type.Text <> "所有" Then
                    SqlStr = SqlStr & " and [转入仓库]= '" & Me.cmbxs_type.Text.Replace("'", "''") & "'"

                End If
                '''如果制定了产品
                If Find_SP_Window_FLag Then
                    djsql = UC_find_windows_sp1.Get_SQLstr()

                End If

                ' The product condition becomes nested IN subqueries: products matching the
                ' condition, then document numbers with such a line, then those documents. An
                ' order containing a matching product is listed with its full document totals, not
                ' just the matching lines.
                If djsql <> "" Then
                    Dim sqlstr1 As String = "select [产品编号] from [产品信息] where " & djsql
                    Dim sqlstr2 As String = "select [单据编号] from 业务单据明细 where [产品编号] in (" & sqlstr1 & ") and 业务类型='销售订单'"
                    SqlStr = SqlStr & " and [单据编号] in (" & sqlstr2 & ")"

                End If

            Else
                SqlStr = SqlStr & Outform_in_Sqlstr
            End If

            SqlStr = SqlStr & " order by [单据编号]"

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            CNmain.RunSql(SqlStr.ToString, DR)

            Me.Dt = New DataTable
            Me.Dt.Load(DR)
            DR.Close()

            ' Per document, 剩余出库数 is 合计数量 minus 出库数, floored at zero. For example, 50 and 20 give
            ' 30, while 50 and 60 give 0.
            For i = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("剩余出库数") = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("合计数量")) - MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("出库数"))
                If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(i)("剩余出库数")) < 0 Then
                    Dt.Rows(i)("剩余出库数") = 0

                End If
            Next

            Me.DGV.DataSource = Nothing
            Me.CLass_Dgv.T_Dt = Me.Dt
            Me.CLass_Dgv.T_Dgv = Me.DGV
            Me.CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            Me.CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            Me.CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True

            Me.CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name
            Me.CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name

            CLass_Dgv.OC_DT_Add_SumRow("作废", "true", , )

            Me.CLass_Dgv.OC_Dt_To_Dgv()
            CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "")

            Check_Qx()

            Exit Sub
        Catch ex As Exception
            MsgBox("查找【销售订单】出错！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)

            Exit Sub
        Finally
            If Not IsNothing(DR) Then DR.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try


    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks are passed to CLass_Dgv with the column index, so it keeps control of the
        ' bound table's order.
        Me.CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)

    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        ' The settings dialog opens at the mouse position and gets the current layout key.
        ' Check_Qx runs again afterwards so permission hiding still applies to any columns the
        ' dialog brings back.
        Dim ff As New frmDgvMenu(Me, Me.DGV, Me.Get_Tab_Dgv_Name(), Nothing, Nothing)
        ff.Left = Control.MousePosition.X
        ff.Top = Control.MousePosition.Y

        ff.ShowDialog()
        ff.Dispose()

        Check_Qx()


    End Sub

    ''' <summary>
    ''' A current row is required. A 单据编号 containing 合计 is treated as the totals row and refused
    ''' before the viewer opens in normal mode.
    ''' </summary>
    Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click

        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        Dim djbh As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then

            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
            If djbh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If

        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "销售订单", False)
    End Sub

    Private Sub btncopydj_Click(sender As Object, e As EventArgs) Handles btncopydj.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        Dim djbh As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then

            MsgBox("请先在表格中选择一行！")
            Exit Sub
        Else
            djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
            If djbh.IndexOf("合计") >= 0 Then
                MsgBox("请先在表格中选择一行！")
                Exit Sub
            End If
        End If

        ' The same checks as viewing, but the viewer call also passes "" and True.
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "销售订单", False, "", True)

    End Sub

    ''' <summary>
    ''' Both document-type handlers compute the type from optdjtype_zsd. Only the handler of the
    ''' button that became checked runs a search, so one switch triggers one search. The Visible
    ''' test skips searches while the form is still loading.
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
    ''' The display-mode handlers search only for the button that became checked, and only once the
    ''' form is visible.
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
    ''' Confirmation comes before collecting the selection, so cancelling never touches the grid.
    ''' After a successful delete the rows are renumbered and the search runs again from the form's
    ''' filters.
    ''' </summary>
    Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim Sel_djbhs() As String = {}
        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(Me.DGV, "单据编号", Sel_djbhs, False, False, True, False) Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(Sel_djbhs, "销售订单", False, True, True)

            Me.CLass_Dgv.OC_Dgv_XH_rewrite()
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
            Me.Find_sp("sql")

        Else
            MsgBox("您还没有选中单据，请点击表格进行选择")
        End If

    End Sub

    ''' <summary>
    ''' Only the first entry from Ret_djbh is used, even when several rows are selected. The
    ''' posting-date check uses that row's date, and the list is refreshed only when the undo
    ''' succeeds.
    ''' </summary>
    Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        If Not Ret_djbh() Then
            Exit Sub
        End If

        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(0)) Then
            Exit Sub

        End If


        ' A frmyw_xsdd built with True performs the operation without being shown, and it is
        ' disposed afterwards.
        Dim ff As New frmyw_xsdd(True)
        If ff Is Nothing OrElse ff.IsDisposed Then
            Exit Sub
        End If

        If ff.Dj_CXZF(Select_djbh(0)) Then

            Me.Find_sp("sql")

        End If

        ff.Dispose()
    End Sub

    ''' <summary>
    ''' The same flow as undo-void: the first selected row only, the posting-date check on its date,
    ''' and a refresh only on success.
    ''' </summary>
    Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        If Not Ret_djbh() Then
            Exit Sub
        End If
        If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(0)) Then
            Exit Sub

        End If

        Dim ff As New frmyw_xsdd(True)
        If ff Is Nothing OrElse ff.IsDisposed Then
            Exit Sub
        End If
        If ff.Dj_ZF(Select_djbh(0)) Then
            Me.Find_sp("sql")

        End If

        ff.Dispose()

    End Sub


    ''' <summary>
    ''' 获取表格标识名称，用于区分表格
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Tab_Dgv_Name() As String

        ' Builds a per-mode layout key "<form name>.<grid name>.<mode>". For example, a form named
        ' frmyw_xsdd_find in line mode gives "frmyw_xsdd_find.DGV.明细". Returns "" if no mode is
        ' checked.
        If Me.Optdispmode_dj.Checked Then
            Return Me.Name & "." & DGV.Name & ".单据"

        ElseIf Me.Optdispmode_mx.Checked Then
            Return Me.Name & "." & DGV.Name & ".明细"

        ElseIf Me.Optdispmode_tj.Checked Then
            Return Me.Name & "." & DGV.Name & ".汇总"
        End If
        Return ""
    End Function
    Private Function Check_Btn_Allow() As Boolean
        ' Document actions need 单据编号 rows. Product-total rows have none, so every action handler
        ' calls this first.
        If Me.Optdispmode_tj.Checked Then
            MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
            Return False
        End If
        Return True

    End Function


    Private Sub btnprn_mult_Click(sender As Object, e As EventArgs) Handles btnprn_mult.Click

        ' The multi-print dialog takes only the document type, not the grid or its selection.
        Dim ff As New Frmprndj_mult("销售订单")
        ff.ShowDialog()
        ff.Dispose()


    End Sub

    ''' <summary>
    ''' Approves each selected document in turn with a new hidden frmyw_xsdd. It stops at the first
    ''' failure, and earlier approvals stay. For example, with three selected and the second
    ''' failing, the first is approved and the third is never tried. The list is refreshed either
    ''' way.
    ''' </summary>
    Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        Dim Sel_djbhs() As String = {}

        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(Me.DGV, "单据编号", Sel_djbhs, False, False, True, False) Then
            For i = 0 To Sel_djbhs.GetUpperBound(0)
                Dim ff As New frmyw_xsdd(True)

                If Not ff.DJ_SH(Sel_djbhs(i), True, True) Then
                    ff.Dispose()
                    Exit For
                End If
                ff.Dispose()

            Next

            Me.Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub

    ''' <summary>
    ''' Undoes approval in the same loop pattern as BtnDjsh_Click: it stops at the first failure,
    ''' keeps earlier results and always refreshes.
    ''' </summary>
    Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        Dim Sel_djbhs() As String = {}

        If MyProg.Mdl_公共子程序.Select_Dgv_Rows(Me.DGV, "单据编号", Sel_djbhs, False, False, True, False) Then
            For i = 0 To Sel_djbhs.GetUpperBound(0)
                Dim ff As New frmyw_xsdd(True)

                If Not ff.DJ_CxSH(Sel_djbhs(i), False) Then
                    ff.Dispose()
                    Exit For


                End If
                ff.Dispose()

            Next

            Me.Find_sp("sql")
        Else
            MsgBox("您还没有选中单据，请点击表格选择单据")
        End If

    End Sub

    Private Sub btnchgdj_Click(sender As Object, e As EventArgs) Handles BtnChg.Click

        ' The change options are in a context menu opened at the cursor, and each entry does its
        ' own selection and date checks.
        ContextMenuStrip更改.Show(MousePosition)


    End Sub

    ''' <summary>
    ''' Every selected date must pass the posting-date check; one failure cancels the whole change.
    ''' After success, document mode with a remembered caller query repeats that query, and every
    ''' other case runs a normal search.
    ''' </summary>
    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If
        If Not Ret_djbh() Then
            Exit Sub
        End If

        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(i)) Then
                Exit Sub

            End If

        Next


        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Me.Select_djbh, "销售订单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Me.Find_sp("sql")

            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The same selection, date check and refresh rules as the remark change, but for document
    ''' status.
    ''' </summary>
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        If Not Ret_djbh() Then
            Exit Sub
        End If

        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(i)) Then
                Exit Sub

            End If

        Next

        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Me.Select_djbh, "销售订单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Me.Find_sp("sql")

            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Acts on the current row only and opens the viewer in its delivery-date editing mode. No
    ''' posting-date check is made here.
    ''' </summary>
    Private Sub 更改实际到货日期ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改实际到货日期ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        Dim djbh As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")

            Exit Sub
        Else
            djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
        End If

        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, "销售订单", False, "更改实际到货日期和已入库数量")

    End Sub

    ''' <summary>
    ''' Opens the frmyw_xsckd_find search for the current order. The date range is opened to the
    ''' min/max constants so that only the order number limits the results.
    ''' </summary>
    Private Sub btnlook_ckinfo_Click(sender As Object, e As EventArgs) Handles btnlook_ckinfo.Click


        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        Dim djbh As String = ""

        If IsNothing(Me.DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")

            Exit Sub
        Else
            djbh = Me.DGV.CurrentRow.Cells("单据编号").Value.ToString
        End If

        If djbh = "" Then
            MessageBox.Show("单据编号为空,请重新选择!")

            Exit Sub
        End If

        Dim MyFind As New frmyw_xsckd_find

        If MyFind Is Nothing OrElse MyFind.IsDisposed Then
            Exit Sub


        End If

        ' The filters are set after Show, so they are applied after the new form's Load has run,
        ' and that search runs with them.
        MyFind.Show()

        MyFind.DTPrq1.Value = MyVal.Mdl_全局常量.OC_Min_Date
        MyFind.DTPrq2.Value = MyVal.Mdl_全局常量.OC_Max_Date
        MyFind.txtxsdd_djbh.Text = djbh

        MyFind.Find_sp("sql")

    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-clicks are handed to the shared grid menu routine, with the document type.
            MyProg.Mdl_公共子程序.proc_dgv_mouse_right(sender, e, MousePosition, "销售订单")

        End If
    End Sub

    Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
        ' New orders are created through the main-window menu routine, not from this form, so the
        ' list only changes on the next search.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单()

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' The employee picker starts from the current ID, and whatever it returns is written back
        ' to cmbjsr.
        cmbjsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh()))

    End Sub

    ''' <summary>
    ''' The same selection, posting-date check and refresh rules as the remark and status changes,
    ''' here for payment and invoice details.
    ''' </summary>
    Private Sub 更改到款状态和开票信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改到款状态和开票信息ToolStripMenuItem.Click
        If Not Check_Btn_Allow() Then
            Exit Sub
        End If

        If Not Ret_djbh() Then
            Exit Sub
        End If

        For i = 0 To Me.Select_rq.GetUpperBound(0)
            If Not MyProg.Mdl_公共子程序.Check_JZ_Date(Me.Select_rq(i)) Then
                Exit Sub

            End If

        Next


        If MyDJ.Mdl_金额_收款单_付款单.Chg_Dj_DK_and_FP_Window(Me.Select_djbh, "销售订单") Then
            If _Outform_in_Sqlstr = "" OrElse Not Optdispmode_dj.Checked Then
                Me.Find_sp("sql")

            Else
                Find_sp("outform_in_sqlstr", _Outform_in_Sqlstr)
            End If

        End If

    End Sub
End Class
