Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ

Public Class frmyw_fyzc_find

  ''' <summary>
  ''' Shared grid loader used by all three searches. Each search sets its T_ properties, then calls
  ''' OC_SQLreader_fill_DT, OC_DT_Add_SumRow and OC_Dt_To_Dgv in that order. The column-header click
  ''' handler goes through the same instance, so it always works on whatever the last search loaded.
  ''' </summary>
  Private CLass_Dgv As New Class_SQLRD_DT_DGV


  ''' <summary>
  ''' Holds the query text built by the most recent Find_sp_* call. Each of those methods starts it
  ''' again from a fresh select, so nothing carries over between searches.
  ''' </summary>
  Private SqlStr As String
  ''' <summary>
  ''' Replaced by a new DataTable on every search before being handed to CLass_Dgv, so rows from an
  ''' earlier search never mix into the new result.
  ''' </summary>
  Private Dt As New DataTable
  ''' <summary>
  ''' Filled by Ret_djbh with the 单据编号 of the chosen rows. It is public so a caller can read it
  ''' after the form returns DialogResult.OK in the "单选" state.
  ''' </summary>
  Public Select_djbh() As String
  ''' <summary>
  ''' Runs in step with Select_djbh, so index i holds the 日期 of document i. These dates are what
  ''' Check_JZ_Date is checked against before any change.
  ''' </summary>
  Private Select_rq() As Date

  ''' <summary>
  ''' Stores the Name of one of the document-type radio buttons, not a free-form code.
  ''' </summary>
  Private _Cur_Find_DJ_TYPE As String

  ''' <summary>
  ''' 当前查询的单据类型
  ''' </summary>
  Public Property Cur_Find_DJ_TYPE As String
    Get
      Return _Cur_Find_DJ_TYPE
    End Get
    Set(ByVal value As String)
      ' The value is compared with optdjtype_zsd.Name, so any other value, including
      ' optdjtype_ydd.Name, takes the Else branch.
      _Cur_Find_DJ_TYPE = value
      ' For reviewed documents, delete and review are hidden. Void and undo-void are shown but
      ' enabled only with the "费用支出_正式单_作废" right, and un-review is shown only with "费用支出_存为待审核单".
      If _Cur_Find_DJ_TYPE = optdjtype_zsd.Name Then
        btndelydd.Visible = False
        BtnDjsh.Visible = False
        btndj_cxzf.Visible = True
        btndj_zf.Visible = True

        btndj_cxzf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_正式单_作废", False, "")
        btndj_zf.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_正式单_作废", False, "")
        BtnCxsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_存为待审核单", False, "")

      Else
        ' For unreviewed documents, delete is shown and enabled by its own right, review is shown
        ' only with "费用支出_存为正式单", and both void buttons plus un-review are hidden.
        btndelydd.Visible = True
        BtnDjsh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_存为正式单", False, "")
        btndelydd.Enabled = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_待审核单_删除", False, "")
        btndj_cxzf.Visible = False
        btndj_zf.Visible = False

        BtnCxsh.Visible = False
      End If
      ' This runs after both branches so the "单选" state overrides them and hides every action
      ' button. It therefore depends on Work_State_str already being set when this setter runs.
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

  ''' <param name="_Work_State_str">设置窗体工作状态,单选 只允许单选单据，选择后直接退出窗体。默认可多选</param>
  Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
    ' Work_State_str must be stored before Cur_Find_DJ_TYPE is assigned below, because the
    ' property setter reads it to decide whether to hide the action buttons. The function always
    ' returns True.
    Work_State_str = _Work_State_str
    Select Case _Work_State_str
      Case "单选"
        BtnSelect_djbh.Visible = True
        ' Full-row selection makes clicks fill DGV.SelectedRows, which Ret_djbh reads first.
        DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      Case Else
        BtnSelect_djbh.Visible = False
    End Select
    ' Reassigning the type re-runs the setter, so button visibility reflects the new work state
    ' and the type resets to reviewed documents.
    Cur_Find_DJ_TYPE = optdjtype_zsd.Name

    Return True
  End Function

  ''' <summary>
  ''' An empty value means multi-select. Only the exact text "单选" changes behaviour anywhere in this
  ''' class.
  ''' </summary>
  Private Work_State_str As String = "" '窗体工作状态


  ''' <summary>
  ''' If the "费用支出_查看单据" check fails, the constructor closes the form and skips any further setup.
  ''' Callers should expect an instance that may already be closed.
  ''' </summary>
  Public Sub New()

    ' 此调用是 Windows 窗体设计器所必需的。
    InitializeComponent()

    ' 在 InitializeComponent() 调用之后添加任何初始化。
    If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("费用支出_查看单据", True, "") Then Me.Close() : Exit Sub

  End Sub
  Private Sub me_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    ' Resetting the type here re-applies button visibility at load. Because Work_State_str is
    ' kept, a "单选" state set before showing still hides the action buttons. Load fills the filters
    ' but runs no search.
    Cur_Find_DJ_TYPE = optdjtype_zsd.Name
    DTPrq1.Value = Get_ReportFind_Start_Date()
    DTPrq2.Value = Get_ReportFind_End_Date()
    Fill_JSFS(cmbjsfs, "", True)
    Fill_Ywdjbz(cmbdjbz)
    Fill_DjState(cmbDj_State, True)
    Fill_Fylb(cmblb)
    ' The handler selected here supplies GetGh, which becomes the 经手人 filter in every search.
    cmbjsr.Fill_Val(SysVal_Yginfo, False)
    Fill_DK_Flag(cmbdk_flag, True)
    Me.Uc_kh1.Fill_Val()
    Me.Uc_Gys1.Fill_Val()
  End Sub

  Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
    ' The picker is seeded with the current 工号, and its result is written back into the combo.
    cmbjsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(cmbjsr.GetGh))
  End Sub


  Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
      ' The grid key Me.Name & "." & DGV.Name is the same string the searches give CLass_Dgv as
      ' T_table_Name.
      Dim Frm As frmprndgv = New frmprndgv(Me.DGV, Me.Name & "." & DGV.Name, "费用支出", "")
      ' The print form's constructor may have closed it already, so it is only shown if still
      ' alive.
      If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
      Frm.ShowDialog()
      Frm.Dispose()

  End Sub

  Private Sub BtnFind_Click_1(sender As Object, e As EventArgs) Handles BtnFind.Click
    ' "sql" tells the search to build its where clause from the filter controls on this form.
    Me.Find_sp("sql")
  End Sub


  ''' <summary>
  ''' Public entry point for every search. The filters are validated first, then each checked
  ''' display mode runs its own query. If no mode is checked, nothing is loaded. Any Find_Type other
  ''' than "sql" lets a caller supply Outform_in_Sqlstr instead.
  ''' </summary>
  Public Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "") '查询
    If Not Check_Start_Find_Condition() Then Exit Sub

    If Me.Optdispmode_dj.Checked Then Me.Find_sp_hz(Find_Type, Outform_in_Sqlstr)
    If Me.Optdispmode_mx.Checked Then Me.Find_sp_mx(Find_Type, Outform_in_Sqlstr)
    If Me.Optdispmode_tj.Checked Then Me.Find_sp_tj(Find_Type, Outform_in_Sqlstr)
  End Sub

  Private Function Check_Start_Find_Condition() As Boolean
    ' The guard is needed because the void filter in each query adds nothing when neither box is
    ' checked. Without it, "neither" would silently return the same rows as "both".
    If Not Me.chkzt_YXDJ.Checked And Not Me.chkzt_ZFDJ.Checked Then
      MessageBox.Show("至少需要选择一个单据状态（有效、作废)！", "查询条件欠缺", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Doubling quotes keeps the value inside its '...' literal; for example, ab'c becomes ab''c.
  ''' Nothing is returned unchanged, and &amp; concatenation treats it as empty text.
  ''' </summary>
  Private Function SqlText(ByVal Str As String) As String '转义SQL字符串中的单引号
    If Str Is Nothing Then Return Str
    Return Str.Replace("'", "''")
  End Function

  ''' <summary>
  ''' Hides the filter panel and every Button in Pan_btn except btnlook, BtnPrn, Btnclose and
  ''' BtnChg. Controls that are not buttons are left as they are.
  ''' </summary>
  Public Sub close_Fun_Btn() '关闭所有功能面板、菜单，只显示查询单据结果
    Me.Pan_find.Visible = False
    For Each obj_Ctl As Object In Me.Pan_btn.Controls()
      If TypeOf obj_Ctl Is Button Then

        Dim Btn As Button = CType(obj_Ctl, Button)
        Select Case Btn.Name


          ' These empty cases fall out of the Select to the line that makes the button visible.
          ' Only Case Else jumps past that line with GoTo, so hidden buttons stay hidden.
          Case CType(Me.btnlook.Name, String), Me.BtnPrn.Name

          Case CType(Me.Btnclose.Name, String)


          Case CType(Me.BtnChg.Name, String)

          Case Else
            Btn.Visible = False
            GoTo end_sub
        End Select
        Btn.Visible = True

      End If
end_sub:
    Next
  End Sub

  ''' <summary>
  ''' Runs after the grid is refilled so that permission-based column hiding applies to the newly
  ''' created columns. Both header lists are passed as Nothing.
  ''' </summary>
  Private Sub Check_Qx() '检查员工权限，显示/隐藏表格中价格所在列
    Dim Dgv_fhzsj_Head() As String = Nothing
    Dim Dgv_fhztj_Head() As String = Nothing

    Set_DGV_YgQx(Me.DGV, Dgv_fhzsj_Head, Dgv_fhztj_Head)


  End Sub

  ''' <summary>
  ''' Lists one row per document from 收入费用. It records Outform_in_Sqlstr so the edit menu handlers
  ''' can repeat the same search. A plain "sql" search passes "" and so clears that record. Only
  ''' this display mode stores it.
  ''' </summary>
  Public Sub Find_sp_hz(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")   '单据汇总明细
     Me._Outform_in_Sqlstr = Outform_in_Sqlstr '暂时
    Dim _SQLreader As OleDbDataReader
    ' Handed to CLass_Dgv as T_Sumcol_Text and T_Sumcol_hjcols for the sum row. Here the totalled
    ' column is the document's 合计金额.
    Dim Sumcol_Text As String = "结算方式"
    Dim Sumcol_hjcols() As String = {"合计金额"}

    Dim sqlpart As String = ""

    ' Starts at Nothing so the Finally block can tell whether RunSql ever produced a reader before
    ' an exception.
    _SQLreader = Nothing '设为空值
    Me.Cursor = Cursors.WaitCursor
    Try
      ' distinct keeps repeated header rows from appearing more than once.
      SqlStr = "select distinct 日期,单位类型,单位类型_单位编号 as 单位编号,单据编号,结算方式,合计金额,发票单号,结款,收付款单号,发票类型,开票日期,经手人,制单人,机器编号,单据备注"
      SqlStr += ",单据状态,状态更新日期,已审核,审核人,审核日期,推送给业务,推送接收人,推送接收日期,作废,作废人,作废日期"
      SqlStr += " from 收入费用"

      ' Find_Type is lower-cased first, so "SQL" and "sql" behave the same.
      Select Case Find_Type.ToLower
        Case "sql"
          ' between includes both ends. Each DateTimePicker value is formatted with
          ' OC_format_DateTime and wrapped in ### on both sides; the same shape is used in all
          ' three queries.
          Me.SqlStr = Me.SqlStr &
          " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
          SqlStr += " and 业务类型='费用支出'"
          ' An empty value or "所有结算方式" means no payment-method filter.
          If (cmbjsfs.Text <> "") And (cmbjsfs.Text <> "所有结算方式") Then
            SqlStr = SqlStr & " and [结算方式] = '" & SqlText(cmbjsfs.Text) & "'"
          End If
          If Me.Txtdjbh.Text <> "" Then
            ' The % on both sides gives a substring match; for example, typing 12 matches any 单据编号
            ' containing 12.
            SqlStr = SqlStr & " and [单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
          End If
          If Me.txtfpdh.Text <> "" Then
            SqlStr = SqlStr & " and [发票单号] like '%" & SqlText(Me.txtfpdh.Text) & "%'"
          End If
          If Me.cmbjsr.GetGh <> "" Then
            SqlStr = SqlStr & " and 经手人 ='" & SqlText(Me.cmbjsr.GetGh) & "'"
          End If

          ' Optdwtype_all adds no unit condition. The customer and supplier options add the unit
          ' type, plus the chosen unit number only when their picker has one.
          If Me.Optdwtype_gs.Checked Then
            SqlStr += " and 单位类型 ='公司'"

          End If
          If Me.Optdwtype_kh.Checked Then
            SqlStr += " and 单位类型 ='客户'"
            If Uc_kh1.GetBh <> "" Then
              SqlStr = SqlStr & " and 单位类型_单位编号 ='" & SqlText(Uc_kh1.GetBh) & "'"
            End If
          End If
          If Me.Optdwtype_gys.Checked Then
            SqlStr += " and 单位类型 ='供应商'"
            If Uc_Gys1.GetBh <> "" Then
              SqlStr = SqlStr & " and 单位类型_单位编号 ='" & SqlText(Uc_Gys1.GetBh) & "'"
            End If
          End If


          If Me.cmbDj_State.Text <> "" Then

            ' "所有未完成" matches every state except '已完成'; any other non-empty text must match 单据状态
            ' exactly.
            Select Case Me.cmbDj_State.Text
              Case "所有未完成"
                SqlStr += " and [单据状态]<> '已完成'"
              Case Else
                SqlStr = SqlStr & " and [单据状态]= '" & SqlText(Me.cmbDj_State.Text) & "'"
            End Select
          End If

          If Me.cmbdjbz.Text <> "" Then
            SqlStr = SqlStr & " and 单据备注 like  '%" & SqlText(Me.cmbdjbz.Text) & "%'"
          End If
          If Me.cmbdk_flag.Text <> "所有" Then
            ' Any choice other than "所有" filters on 结款. "已到款" yields True and every other text
            ' yields False, and the Boolean is concatenated into the SQL as text.
            SqlStr &= " and [结款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False) & ""
          End If

          If Me.cmblb.Text <> "" Then
            ' Categories are stored on the detail lines, so a header row is kept when any of its
            ' lines in 收入费用明细 matches the category.
            sqlpart = "select 单据编号 from 收入费用明细 "

            If Me.Chkinsublb.Checked Then
              ' With Chkinsublb checked, the list returned by OC_Get_lb_Son is placed inside
              ' in(...), so sub-categories match too.
              sqlpart &= " where [类别] in ( " & OC_Get_lb_Son(Me.cmblb.Text, "费用") & ")"
            Else
              sqlpart += " where 类别 ='" & SqlText(Me.cmblb.Text) & "'"
            End If
            SqlStr = SqlStr & " and 单据编号 in (" & sqlpart & ")"

          End If
          ' Checking optdjtype_zsd returns only rows with 已审核 True; otherwise only unreviewed rows
          ' are returned.
          SqlStr &= " and 已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)

          If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
            '二个都勾选时
          ElseIf Me.chkzt_YXDJ.Checked Then
            SqlStr += " and [作废]= " & False & ""
          ElseIf Me.chkzt_ZFDJ.Checked Then
            SqlStr += " and [作废]= " & True & ""
          End If
        ' For any Find_Type other than "sql", every filter control is ignored, including the dates
        ' and 业务类型. The caller's text is appended right after "from 收入费用", so it must carry its
        ' own leading space and where clause.
        Case Else
          SqlStr += Outform_in_Sqlstr
      End Select

      ' Ordering applies in both branches, so external conditions must not end with their own
      ' order by.
      SqlStr += " order by 日期 "


      Prompt_Proc_Disp("软件正在处理，请稍等。。。")
      ' RunSql returns the reader through its second argument; the Finally block closes it.
      CNmain.RunSql(SqlStr.ToString, _SQLreader)
      '将查询结果填入表单Dgv
      Dt = New DataTable  '存放明细数据

      CLass_Dgv.T_Dt = Dt
      CLass_Dgv.T_SQLreader = _SQLreader
      CLass_Dgv.T_Dgv = DGV
      CLass_Dgv.T_Sumcol_Text = Sumcol_Text
      CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
      CLass_Dgv.T_Add_NO = True
      CLass_Dgv.T_RowHeadersVisible = True
      CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name

      CLass_Dgv.OC_SQLreader_fill_DT()

      ' The first two arguments name the 作废 column and the value "true". The category summary
      ' passes empty strings here instead, because its query has no 作废 column.
      CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '添加汇总行,通过金额列的合计作为有效否的判断依据，
      CLass_Dgv.OC_Dt_To_Dgv()
      ' This colouring relies on 作废 being in the select list above.
      CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "") '将已作废单据显示成灰色底红色字
      Check_Qx() '检查员工权限，显示/隐藏表格中价格所在列


    Catch Ex As Exception
      ' Errors only show a message. The Finally block still closes the reader, restores the cursor
      ' and closes the prompt, whether the query fails or not.
      MsgBox("查找费用支出出错！" & vbCrLf & vbCrLf & Ex.Message, MsgBoxStyle.Critical)
    Finally
      If Not IsNothing(_SQLreader) Then
        _SQLreader.Close()
      End If
      Me.Cursor = Cursors.Default
      Prompt_Proc_Close()
    End Try
  End Sub

  ''' <summary>
  ''' Lists one row per detail line, left-joined to its header. Base_SqlStr is saved before any
  ''' where clause so the "outform_in_sqlstr" path can drop every filter. For example, " where
  ''' 经手人='001'" becomes "... where 收入费用.单据编号 in (select 单据编号 from 收入费用 where 经手人='001')".
  ''' </summary>
  Private Sub Find_sp_mx(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")  '单据明细
    Dim _SQLreader As OleDbDataReader
    Dim Sumcol_Text As String = "结算方式"
    ' Detail lines are totalled on their own 金额 rather than the header 合计金额.
    Dim Sumcol_hjcols() As String = {"金额"}
    Dim sumsqlstr As String = ""
    _SQLreader = Nothing '设为空值
    Me.Cursor = Cursors.WaitCursor
    Try

      ' 单据编号 exists in both joined tables, so it is qualified. 业务类型 and 单位类型 are qualified further
      ' down for the same reason.
      SqlStr = "select  日期,单位类型,单位类型_单位编号 as 单位编号,收入费用.单据编号,已审核, 结算方式,合计金额,发票单号, 单据状态,类别,金额,摘要,作废"
      SqlStr += "  from 收入费用明细 left join 收入费用 on 收入费用明细.单据编号=收入费用.单据编号 "
      Dim Base_SqlStr As String = SqlStr
      Me.SqlStr = Me.SqlStr &
        " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
      SqlStr += " and 收入费用明细.业务类型='费用支出'"

      If (cmbjsfs.Text <> "") And (cmbjsfs.Text <> "所有结算方式") Then
        SqlStr = SqlStr & " and [结算方式] = '" & SqlText(cmbjsfs.Text) & "'"
      End If
      If Me.Txtdjbh.Text <> "" Then
        SqlStr = SqlStr & " and 收入费用明细.[单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
      End If
      If Me.txtfpdh.Text <> "" Then
        SqlStr = SqlStr & " and [发票单号] like '%" & SqlText(Me.txtfpdh.Text) & "%'"
      End If
      If Me.cmbjsr.GetGh <> "" Then
        SqlStr = SqlStr & " and 经手人 ='" & SqlText(Me.cmbjsr.GetGh) & "'"
      End If

      If Me.Optdwtype_gs.Checked Then
        SqlStr += " and 收入费用.单位类型 ='公司'"

      End If
      If Me.Optdwtype_kh.Checked Then
        SqlStr += " and 收入费用.单位类型 ='客户'"
        If Uc_kh1.GetBh <> "" Then
          SqlStr = SqlStr & " and 收入费用.单位类型_单位编号 ='" & SqlText(Uc_kh1.GetBh) & "'"
        End If
      End If
      If Me.Optdwtype_gys.Checked Then
        SqlStr += " and 收入费用.单位类型 ='供应商'"
        If Uc_Gys1.GetBh <> "" Then
          SqlStr = SqlStr & " and 收入费用.单位类型_单位编号 ='" & SqlText(Uc_Gys1.GetBh) & "'"
        End If
      End If
      If Me.cmbdk_flag.Text <> "所有" Then
        SqlStr &= " and [结款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False) & ""
      End If

      If Me.cmbDj_State.Text <> "" Then
        Select Case Me.cmbDj_State.Text
          Case "所有未完成"
            SqlStr += " and [单据状态]<> '已完成'"
          Case Else
            SqlStr = SqlStr & " and [单据状态]= '" & SqlText(Me.cmbDj_State.Text) & "'"

        End Select
      End If
      If Me.cmbdjbz.Text <> "" Then
        SqlStr = SqlStr & " and 单据备注 like  '%" & SqlText(Me.cmbdjbz.Text) & "%'"
      End If
      If Me.cmblb.Text <> "" Then
        If Me.Chkinsublb.Checked Then
          SqlStr = SqlStr & " and [类别] in ( " & OC_Get_lb_Son(Me.cmblb.Text, "费用") & ")"
        Else
          SqlStr = SqlStr & " and 类别 ='" & SqlText(Me.cmblb.Text) & "'"
        End If

      End If
      SqlStr &= " and 已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)

      If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
        '二个都勾选时
      ElseIf Me.chkzt_YXDJ.Checked Then
        SqlStr += " and [作废]= " & False & ""
      ElseIf Me.chkzt_ZFDJ.Checked Then
        SqlStr += " and [作废]= " & True & ""
      End If





      ' "sql" keeps the filter-built query. Any Find_Type other than "sql" or "outform_in_sqlstr"
      ' also keeps it, so only the exact lower-cased name switches to the external condition.
      Select Case Find_Type.ToLower
        Case "sql"
        Case "outform_in_sqlstr"
          sumsqlstr = Outform_in_Sqlstr
          SqlStr = Base_SqlStr & " where 收入费用.单据编号 in (select 单据编号 from 收入费用" & Outform_in_Sqlstr & ")"
      End Select

      ' Appended after the optional rewrite, so both paths end up ordered by date.
      SqlStr += " order by 日期 "

      Prompt_Proc_Disp("软件正在处理，请稍等。。。")
      CNmain.RunSql(SqlStr.ToString, _SQLreader)

      '将查询结果填入表单Dgv
      Dt = New DataTable  '存放明细数据

      CLass_Dgv.T_Dt = Dt
      CLass_Dgv.T_SQLreader = _SQLreader
      CLass_Dgv.T_Dgv = DGV
      CLass_Dgv.T_Sumcol_Text = Sumcol_Text
      CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
      CLass_Dgv.T_Add_NO = True
      CLass_Dgv.T_RowHeadersVisible = True
      CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name

      CLass_Dgv.OC_SQLreader_fill_DT()

      CLass_Dgv.OC_DT_Add_SumRow("作废", "true", "", "") '添加汇总行,通过金额列的合计作为有效否的判断依据，
      CLass_Dgv.OC_Dt_To_Dgv()
      CLass_Dgv.Set_Dgv_djzt_ZFDJ_THDJ_Color("作废", "") '将已作废单据显示成灰色底红色字
      Check_Qx() '检查员工权限，显示/隐藏表格中价格所在列
    Catch Ex As Exception
      MsgBox("查找费用出错！" & vbCrLf & vbCrLf & Ex.Message, MsgBoxStyle.Critical)
    Finally
      If Not IsNothing(_SQLreader) Then
        _SQLreader.Close()
      End If
      Me.Cursor = Cursors.Default
      Prompt_Proc_Close()
    End Try
  End Sub


  ''' <summary>
  ''' Sums 金额 of the matching detail lines per 类别, using the same filters and the same
  ''' external-condition rewrite as the detail view. Clauses must stay in the order where, group by,
  ''' order by.
  ''' </summary>
  Private Sub Find_sp_tj(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")  '单据类别汇总
    Dim _SQLreader As OleDbDataReader
    Dim Sumcol_Text As String = "类别"
    Dim Sumcol_hjcols() As String = {"金额"}
    Dim sumsqlstr As String = ""
    _SQLreader = Nothing '设为空值
    Me.Cursor = Cursors.WaitCursor
    Try

      ' Only 类别 and 金额 are returned, so this view cannot show documents and has no void colouring.
      SqlStr = "select 类别,sum(金额) as 金额 "
      SqlStr += " from 收入费用明细 left join 收入费用 on 收入费用明细.单据编号=收入费用.单据编号"
      Dim Base_SqlStr As String = SqlStr
      Me.SqlStr = Me.SqlStr &
        " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
      SqlStr += " and 收入费用明细.业务类型='费用支出'"

      If (cmbjsfs.Text <> "") And (cmbjsfs.Text <> "所有结算方式") Then
        SqlStr = SqlStr & " and [结算方式] = '" & SqlText(cmbjsfs.Text) & "'"
      End If
      If Me.Txtdjbh.Text <> "" Then
        SqlStr = SqlStr & " and 收入费用明细.[单据编号] like '%" & SqlText(Me.Txtdjbh.Text) & "%'"
      End If
      If Me.txtfpdh.Text <> "" Then
        SqlStr = SqlStr & " and [发票单号] like '%" & SqlText(Me.txtfpdh.Text) & "%'"
      End If
      If Me.cmbjsr.GetGh <> "" Then
        SqlStr = SqlStr & " and 经手人 ='" & SqlText(Me.cmbjsr.GetGh) & "'"
      End If
      If Me.Optdwtype_gs.Checked Then
        SqlStr += " and 收入费用.单位类型 ='公司'"
      End If
      If Me.Optdwtype_kh.Checked Then
        SqlStr += " and 收入费用.单位类型 ='客户'"
        If Uc_kh1.GetBh <> "" Then
          SqlStr = SqlStr & " and 收入费用.单位类型_单位编号 ='" & SqlText(Uc_kh1.GetBh) & "'"
        End If
      End If
      If Me.Optdwtype_gys.Checked Then
        SqlStr += " and 收入费用.单位类型 ='供应商'"
        If Uc_Gys1.GetBh <> "" Then
          SqlStr = SqlStr & " and 收入费用.单位类型_单位编号 ='" & SqlText(Uc_Gys1.GetBh) & "'"
        End If
      End If
      If Me.cmbDj_State.Text <> "" Then
        Select Case Me.cmbDj_State.Text
          Case "所有未完成"
            SqlStr += " and [单据状态]<> '已完成'"
          Case Else
            SqlStr = SqlStr & " and [单据状态]= '" & SqlText(Me.cmbDj_State.Text) & "'"

        End Select

      End If


      If Me.cmbdjbz.Text <> "" Then
        SqlStr = SqlStr & " and 单据备注 like  '%" & SqlText(Me.cmbdjbz.Text) & "%'"
      End If
      If Me.cmbdk_flag.Text <> "所有" Then
        SqlStr &= " and [结款]= " & IIf(Me.cmbdk_flag.Text = "已到款", True, False) & ""
      End If
      If Me.cmblb.Text <> "" Then
        If Me.Chkinsublb.Checked Then
          SqlStr = SqlStr & " and [类别] in ( " & OC_Get_lb_Son(Me.cmblb.Text, "费用") & ")"
        Else
          SqlStr = SqlStr & " and 类别 ='" & SqlText(Me.cmblb.Text) & "'"
        End If

      End If

      SqlStr &= " and 已审核=" & IIf(Me.optdjtype_zsd.Checked, True, False)
      If Me.chkzt_YXDJ.Checked And Me.chkzt_ZFDJ.Checked Then
        '二个都勾选时
      ElseIf Me.chkzt_YXDJ.Checked Then
        SqlStr += " and [作废]= " & False & ""
      ElseIf Me.chkzt_ZFDJ.Checked Then
        SqlStr += " and [作废]= " & True & ""
      End If

      Select Case Find_Type.ToLower
        Case "sql"
        Case "outform_in_sqlstr"
          sumsqlstr = Outform_in_Sqlstr
          SqlStr = Base_SqlStr & " where 收入费用.单据编号 in (select 单据编号 from 收入费用" & Outform_in_Sqlstr & ")"
      End Select

      ' group by must follow the rewritten where clause, because the external-condition path
      ' replaces SqlStr wholesale.
      SqlStr += " group by 类别 "
      SqlStr += " order by 类别 "

      Prompt_Proc_Disp("软件正在处理，请稍等。。。")
      CNmain.RunSql(SqlStr.ToString, _SQLreader)

      '将查询结果填入表单Dgv
      Dt = New DataTable  '存放明细数据

      CLass_Dgv.T_Dt = Dt
      CLass_Dgv.T_SQLreader = _SQLreader
      CLass_Dgv.T_Dgv = DGV
      CLass_Dgv.T_Sumcol_Text = Sumcol_Text
      CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
      CLass_Dgv.T_Add_NO = True
      CLass_Dgv.T_RowHeadersVisible = True
      CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name

      CLass_Dgv.OC_SQLreader_fill_DT()


      ' Empty arguments because this result has no 作废 column to test.
      CLass_Dgv.OC_DT_Add_SumRow("", "", "", "") '添加汇总行
      CLass_Dgv.OC_Dt_To_Dgv()
      Check_Qx() '检查员工权限，显示/隐藏表格中价格所在列

    Catch Ex As Exception
      MsgBox("查找费用出错！" & vbCrLf & vbCrLf & Ex.Message, MsgBoxStyle.Critical)
    Finally
      If Not IsNothing(_SQLreader) Then
        _SQLreader.Close()
      End If
      Me.Cursor = Cursors.Default
      Prompt_Proc_Close()
    End Try
  End Sub


  Private Sub DGV_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
    ' Only the column index is passed; what happens to the grid is up to CLass_Dgv.
    CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
  End Sub

  Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
    Me.Close()
  End Sub
  Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
    ' The settings menu opens at the mouse position, next to the button that was clicked.
    Dim frm As frmDgvMenu = New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)
    frm.Left = Control.MousePosition.X
    frm.Top = Control.MousePosition.Y
    frm.ShowDialog()
    frm.Dispose()
  End Sub

  Private Sub btnlook_Click(sender As Object, e As EventArgs) Handles btnlook.Click
    Dim Ls As String = ""

    ' CurrentRow is Nothing when the grid is empty or nothing has been clicked yet.
    If IsNothing(Me.DGV.CurrentRow) Then MsgBox("请先在表格中选择一行！") : Exit Sub

    Ls = Me.DGV.CurrentRow.Cells.Item("单据编号").Value.ToString
    Ywdj_Look_DJ(Ls, "费用支出", False, "", False)


  End Sub

  Private Function Check_Btn_Allow() As Boolean
    ' In the category summary each row is a 类别 total, not a document, so every document action is
    ' refused there.
    If Me.Optdispmode_tj.Checked Then
      MessageBox.Show("当前是在产品汇总方式，不可以做此项操作！")
      Return False
    End If
    Return True

  End Function

  Private Sub optdjtype_zsd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_zsd.CheckedChanged
    ' Both type radios recompute the type from optdjtype_zsd, so whichever event fires first gives
    ' the same result. Each searches only when its own button became checked, so one switch causes
    ' one query, not two.
    Cur_Find_DJ_TYPE = IIf(Me.optdjtype_zsd.Checked, Me.optdjtype_zsd.Name, Me.optdjtype_ydd.Name)

    ' The Me.Visible test keeps these handlers from querying while the form is not shown.
    If Me.Visible And Me.optdjtype_zsd.Checked Then Me.Find_sp("sql")

  End Sub

  Private Sub optdjtype_ydd_CheckedChanged(sender As Object, e As EventArgs) Handles optdjtype_ydd.CheckedChanged
    Cur_Find_DJ_TYPE = IIf(Me.optdjtype_zsd.Checked, Me.optdjtype_zsd.Name, Me.optdjtype_ydd.Name)
    If Me.Visible And Me.optdjtype_ydd.Checked Then Me.Find_sp("sql")
  End Sub


  Private Sub Optdispmode_dj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_dj.CheckedChanged
    If Me.Visible And Me.Optdispmode_dj.Checked Then Me.Find_sp("sql")
  End Sub


  Private Sub Optdispmode_mx_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_mx.CheckedChanged
    ' Switching display mode re-queries at once with the current filters.
    If Me.Visible And Me.Optdispmode_mx.Checked Then Me.Find_sp("sql")
  End Sub

  Private Sub Optdispmode_tj_CheckedChanged(sender As Object, e As EventArgs) Handles Optdispmode_tj.CheckedChanged
    If Me.Visible And Me.Optdispmode_tj.Checked Then Me.Find_sp("sql")
  End Sub


  ''' <summary>
  ''' Asks for confirmation, collects the 单据编号 of the selected rows through Select_Dgv_Rows, deletes
  ''' them through Ywdj_Del, then renumbers and reloads. If no rows are selected, nothing is
  ''' deleted.
  ''' </summary>
  Private Sub btndelydd_Click(sender As Object, e As EventArgs) Handles btndelydd.Click
    If Not Check_Btn_Allow() Then Exit Sub
    If MsgBox("您确认要删除这些选中的单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
    Dim rowsSelected() As String = {} '选中的行
    If Mdl_公共子程序.Select_Dgv_Rows(DGV, CType("单据编号", String), rowsSelected, False, False, True, False) Then
      MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(rowsSelected, "费用支出", False, True, True)
      CLass_Dgv.OC_Dgv_XH_rewrite() '刷新Dgv的序号列数字
      MsgBox("删除操作完成！", MsgBoxStyle.Information)
      Me.Find_sp("sql")
    Else
      MsgBox("您还没有选中单据，请点击表格进行选择")
    End If

  End Sub


  ''' <summary>
  ''' With no rows selected it falls back to the current row; otherwise it takes every selected row.
  ''' Rows whose 日期 is not a date, such as an empty cell, are skipped. The arrays end up exactly as
  ''' long as the rows kept; for example, three selected rows with one dateless row give length 2.
  ''' </summary>
  Private Function Ret_djbh() As Boolean
    If Me.DGV.SelectedRows.Count = 0 Then   '当没有选择行时，自动选择一行
      ' Select_djbh is reset to a single "" before the checks, so a failure here leaves that empty
      ' entry rather than an old selection. Select_rq is not reset.
      ReDim Select_djbh(0)
      Select_djbh(0) = ""
      If IsNothing(Me.DGV.CurrentRow) Then MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information) : Return False
      If Not IsDate(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("日期").Value) Then Return False
      ReDim Select_djbh(0)
      Select_djbh(0) = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("单据编号").Value.ToString
      ReDim Select_rq(0)
      Select_rq(0) = CType(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("日期").Value, Date)

    Else
      Dim i As Integer = -1
      For ii As Integer = 0 To Me.DGV.SelectedRows.Count - 1
        If Not IsDate(Me.DGV.SelectedRows.Item(ii).Cells("日期").Value) Then Continue For
        i += 1
        ' ReDim Preserve grows the array one slot at a time and, on the last pass, also trims any
        ' longer array left over from an earlier call.
        ReDim Preserve Select_djbh(i)
        Select_djbh(i) = Me.DGV.SelectedRows.Item(ii).Cells("单据编号").Value.ToString
        ReDim Preserve Select_rq(i)
        Select_rq(i) = CType(Me.DGV.SelectedRows.Item(ii).Cells("日期").Value, Date)

      Next
      If i = -1 Then
        MsgBox("请先选择表格中的记录！", MsgBoxStyle.Information)
        Return False
      End If

    End If
    Return True
  End Function


  ''' <summary>
  ''' Acts only on the first chosen document (index 0), after checking its date with Check_JZ_Date.
  ''' The frmyw_fyzc instance is never shown; it only calls Dj_CXZF. The list reloads only when the
  ''' call succeeds.
  ''' </summary>
  Private Sub btndj_cxzf_Click(sender As Object, e As EventArgs) Handles btndj_cxzf.Click
    If Not Check_Btn_Allow() Then Exit Sub
    If Not Ret_djbh() Then Exit Sub

    If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub
    Dim Frm As frmyw_fyzc = New frmyw_fyzc(True)
    If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
    If Frm.Dj_CXZF(Me.Select_djbh(0)) Then
      Me.Find_sp("sql")
    End If
    Frm.Dispose()
  End Sub


  ''' <summary>
  ''' Same pattern as undo-void, but calls Dj_ZF on the first chosen document.
  ''' </summary>
  Private Sub btndj_zf_Click(sender As Object, e As EventArgs) Handles btndj_zf.Click
    If Not Check_Btn_Allow() Then Exit Sub
    If Not Ret_djbh() Then Exit Sub

    If Not Check_JZ_Date(Select_rq(0)) Then Exit Sub
    Dim Frm As frmyw_fyzc = New frmyw_fyzc(True)
    If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
    If Frm.Dj_ZF(Me.Select_djbh(0)) Then
      Me.Find_sp("sql")
    End If
    Frm.Dispose()
  End Sub

  ''' <summary>
  ''' Creates a fresh frmyw_fyzc for each selected document and stops at the first one whose DJ_SH
  ''' fails. Documents before it stay reviewed, and the list reloads either way.
  ''' </summary>
  Private Sub BtnDjsh_Click(sender As Object, e As EventArgs) Handles BtnDjsh.Click
    '审核单据
    If Not Check_Btn_Allow() Then Exit Sub

    Dim rowsSelected() As String = {} '选中的行
    If Mdl_公共子程序.Select_Dgv_Rows(DGV, CType("单据编号", String), rowsSelected, False, False, True, False) Then
      For ii As Integer = 0 To rowsSelected.GetUpperBound(0)
        Dim Frm As frmyw_fyzc = New frmyw_fyzc(True)
        If Not Frm.DJ_SH(rowsSelected(ii), True, True) Then
          Frm.Dispose()
          Exit For
        End If
        Frm.Dispose()
      Next
      Me.Find_sp("sql")
    Else
      MsgBox("您还没有选中单据，请点击表格选择单据")
    End If

  End Sub


  ''' <summary>
  ''' Same loop as review, calling DJ_CxSH with False. It also stops at the first failure and
  ''' reloads afterwards.
  ''' </summary>
  Private Sub Btncxsh_Click(sender As Object, e As EventArgs) Handles BtnCxsh.Click
    If Not Check_Btn_Allow() Then Exit Sub

    Dim rowsSelected() As String = {} '选中的行
    If Mdl_公共子程序.Select_Dgv_Rows(DGV, CType("单据编号", String), rowsSelected, False, False, True, False) Then
      For ii As Integer = 0 To rowsSelected.GetUpperBound(0)
        Dim Frm As frmyw_fyzc = New frmyw_fyzc(True)
        If Not Frm.DJ_CxSH(rowsSelected(ii), False) Then
          Frm.Dispose()
          Exit For
        End If
        Frm.Dispose()
      Next
      Me.Find_sp("sql")
    Else
      MsgBox("您还没有选中单据，请点击表格选择单据")
    End If
  End Sub

  ''' <summary>
  ''' Handles both the button and a grid double-click. The button is visible only in the "单选" state;
  ''' there, setting DialogResult on the modal form closes it with Select_djbh filled. Otherwise a
  ''' double-click just opens the current document.
  ''' </summary>
  Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click, DGV.DoubleClick
    If Not Check_Btn_Allow() Then Exit Sub
    If Me.BtnSelect_djbh.Visible Then
      If Ret_djbh() Then
        Me.DialogResult = Windows.Forms.DialogResult.OK

      End If
    Else
      btnlook_Click(Me.DGV, e)
    End If
  End Sub

  Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
    ' The edit menu pops up at the mouse position.
    Me.ContextMenuStrip更改.Show(System.Windows.Forms.Control.MousePosition)
  End Sub

  Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
    ' Every chosen document's date must pass Check_JZ_Date; one failure cancels the whole change.
    ' The reload reuses the last external condition if one was recorded, so the list keeps the
    ' same scope.
    If Not Check_Btn_Allow() Then Exit Sub
    If Not Ret_djbh() Then Exit Sub
    For ii As Integer = 0 To Me.Select_rq.GetUpperBound(0)
      If Not Check_JZ_Date(Select_rq(ii)) Then Exit Sub
    Next
    If Chg_Djbz_Window(Me.Select_djbh, "费用支出") Then
      If Me._Outform_in_Sqlstr = "" Then
        Me.Find_sp("sql")
      Else
        Me.Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
      End If

    End If
  End Sub

  Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
    ' Same date gate and reload rule as the remark change, applied to the document-state change.
    If Not Check_Btn_Allow() Then Exit Sub
    If Not Ret_djbh() Then Exit Sub
    For ii As Integer = 0 To Me.Select_rq.GetUpperBound(0)
      If Not Check_JZ_Date(Select_rq(ii)) Then Exit Sub
    Next
    If Chg_DjZT_Window(Select_djbh, "费用支出") Then
      If Me._Outform_in_Sqlstr = "" Then
        Me.Find_sp("sql")
      Else
        Me.Find_sp("outform_in_sqlstr", Me._Outform_in_Sqlstr)
      End If
    End If
  End Sub



  Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
    If e.Button = Windows.Forms.MouseButtons.Right Then
      ' Only right-button releases are passed on, along with the screen mouse position and "费用支出".
      Call proc_dgv_mouse_right(sender, e, MousePosition, "费用支出")
    End If
  End Sub

  Private Sub btnadd_Click(sender As Object, e As EventArgs) Handles btnadd.Click
    MainWindow_Menu.Mdl_MainWindow_Menu.Menu_费用支出()
  End Sub

  ''' <summary>
  ''' Set only by Find_sp_hz. An empty value means the last search used this form's own filters.
  ''' </summary>
  Dim _Outform_in_Sqlstr As String = ""

  ''' <summary>
  ''' A single handler serves all four unit-type radios. Hiding a picker is safe for the searches
  ''' because each picker's value is read only when its own radio is checked.
  ''' </summary>
  Private Sub Optdwtype_kh_CheckedChanged(sender As Object, e As EventArgs) Handles Optdwtype_kh.CheckedChanged, Optdwtype_gys.CheckedChanged, Optdwtype_all.CheckedChanged, Optdwtype_gs.CheckedChanged
    If Me.Optdwtype_gs.Checked Or Me.Optdwtype_all.Checked Then
      Me.Uc_kh1.Visible = False
      Me.Uc_Gys1.Visible = False
    End If
    If Me.Optdwtype_gys.Checked Then
      Me.Uc_Gys1.Visible = True
      Me.Uc_kh1.Visible = False
    End If
    If Me.Optdwtype_kh.Checked Then
      Me.Uc_kh1.Visible = True
      Me.Uc_Gys1.Visible = False
    End If
  End Sub
End Class
