' Runs the expense-payment entry form's screen state: it builds the editable line-item grid,
' resets the header controls for a new document, and locks or unlocks the form according to
' permission checks. Load calls Clear_val, which calls Dgv_init, which calls Check_Qx, so the grid
' is rebuilt whenever the form is reset. Sou_djbh is the shared marker of which saved document is
' shown; an empty value means an unsaved new one. Lock_All hides BtnSave, and Dgv_init and
' FormClosing both read BtnSave's state, so locking before the grid is rebuilt makes the whole
' grid read-only.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg

Partial Public Class frmyw_fyzc
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree
    ''' <summary>
    ''' Number of blank rows Dgv_init pre-creates, so serials 1 to 50 exist before anything is
    ''' typed.
    ''' </summary>
    Dim Row_Num As Int32 = 50
    Public Sou_djbh As String = "" '从哪个单据过来
    Public Sou_Dj_Sh_Flag As Boolean = False  '单据是否已审核
    Public Sou_Dj_ZF_Flag As Boolean = False  '单据是否已作废
    ''' <summary>
    ''' Column metadata sized 0 to 100, then cut to the four used entries by ReDim Preserve in
    ''' Dgv_init.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String '保存临时排序
    Dim Class_Dgv As New Class_SQLRD_DT_DGV '构建DGV的结构
    Dim SqlStr As String = ""
    Dim Dt As New DataTable

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag = True Then
            ' When the check for viewing this document type returns False, Close is called from
            ' inside the constructor.
            If OC_Check_Ygqx("费用支出_查看单据", True, "") = False Then
                Me.Close()
            End If
        End If
    End Sub

#Region "主界面"
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    Private Sub frmpf_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The unsaved-rows warning applies only while saving is possible; a locked form closes
        ' without asking.
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            Dim row As DataGridViewRow
            Dim Tmp_Rows_Flag As Boolean = False
            For Each row In Me.DGV.Rows
                ' Convert.ToString turns Nothing or DBNull into "", so only a row with a typed
                ' 费用类别 counts as entered.
                If Convert.ToString(row.Cells("费用类别").Value) <> "" Then '表格里已录入了记录,则询问是否确认关闭本窗口
                    Tmp_Rows_Flag = True
                    Exit For
                End If
            Next
            If Tmp_Rows_Flag = True Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    Private Sub frmyw_fyzc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                If Me.btnfind_dj.Visible = True And Me.btnfind_dj.Enabled = True Then
                    ' Calls the find handler directly with Nothing as its event args, and only
                    ' when that button could be clicked.
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' False skips the "clear contents?" prompt, because the grid is still empty at load time.
        Clear_val(False)
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, Me.panmenu) '动态载入左菜单
    End Sub

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' An empty Sou_djbh means a new document, so no review status is shown; Clear_val
            ' clears Sou_djbh before setting this flag, which leaves the label blank.
            If Sou_djbh = "" Then
                Me.LbSh_State.Text = ""
            Else
                Me.LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
            End If
        End Set
    End Property
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag = True Then
                Me.LBZF_state.Text = "已作废"
            Else
                Me.LBZF_state.Text = ""
            End If
        End Set
    End Property
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' Runs for every work state, so without this right the date picker stays disabled even in
        ' new mode.
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            Me.DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' New mode needs at least one of the two save rights; without both, the form
                ' closes and returns False.
                If OC_Check_Ygqx("费用支出_存为待审核单", False, "") = False And _
                  OC_Check_Ygqx("费用支出_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            ' Unlisted states fall through with the form left editable, and the function returns
            ' True.
            Case "更改待审核单"
                If OC_Check_Ygqx("费用支出_待审核单_更改", False, "") = False Then
                    Lock_All()
                End If
        End Select
        Return True
    End Function
    Private Sub Lock_All()
        Me.BtnSave.Visible = False
        Me.Btncls.Visible = False
        Me.DTPrq.Enabled = False
        Me.cmbjsfs.Enabled = False
        Me.cmbdjbz.Enabled = False
        Me.cmbjsr.Enabled = False
        Me.txtfp_code.Enabled = False
        Me.cmbfp_lx.Enabled = False
        Me.txtfp_rq.Enabled = False
        Me.dtpfp_rq.Visible = False
        Me.Optdwtype_gs.Enabled = False
        Me.Optdwtype_gys.Enabled = False
        Me.Optdwtype_kh.Enabled = False
        Me.cmbDj_State.Enabled = False
        Me.Uc_Gys1.LockAll()
        Me.Uc_kh1.LockAll()
        Me.DGV.ReadOnly = True
        Me.BtnSelect_yggh.Visible = False
        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False
        ' The picture list also follows the save-as-formal right: without it the list is disabled;
        ' with it, Work_db_flag is set.
        If OC_Check_Ygqx("费用支出_存为正式单", False, "") = False Then
            Me.lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub
    Private Sub Clear_val(ByVal Prompt_Flag As Boolean)
        If Prompt_Flag = True Then
            If Not IsNothing(Me.DGV.DataSource) Then
                ' Because Dgv_init always adds Row_Num blank rows, this count is above zero once a
                ' source is bound, so the prompt appears even when nothing was typed.
                If Me.DGV.Rows.Count > 0 Then
                    If MessageBox.Show("您确认要将当前窗口录入的内容清空吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        Dgv_init(Row_Num)
        Sou_djbh = ""
        ' Requests the next document number for 费用支出 on every reset.
        Me.Txtdjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("费用支出", False, True) '新单据号
        Fill_Ywdjbz(Me.cmbdjbz)
        Fill_JSFS(Me.cmbjsfs, "费用支出", False)
        Me.cmbjsr.Fill_Val(SysVal_Yginfo, False)
        Me.cmbjsr.Text = ""
        Fill_DjState(Me.cmbDj_State, False)
        Me.DTPrq.Value = Now '登记日期
        Me.cmbdjbz.Text = "" '摘要
        Me.txtfp_code.Text = ""
        ' Shows a zero total in the LOA_Str_dj_xsd number format.
        Me.txthjje.Text = (0).ToString(LOA_Str_dj_xsd)
        Me.txtgh.Text = OC_Curr_Gh
        Me.Uc_kh1.Fill_Val()
        Me.Uc_Gys1.Fill_Val()
        ' The final state is the company option checked with both the customer and supplier panels
        ' hidden.
        Me.Optdwtype_kh.Visible = True
        Me.Optdwtype_gys.Visible = True
        Me.Pankh.Visible = True
        Me.Pangys.Visible = True
        Me.Optdwtype_gs.Visible = True
        Me.Optdwtype_gs.Checked = True
        Me.Pankh.Visible = False
        Me.Pangys.Visible = False
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        Fill_ALL_ywlx(Me.cmbsendywlx, False) '其它业务类型
        Me.cmbsendywlx.Text = LOA_Str_sendmessage_Fyzc
        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""
        Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""
        UC_ywdj_pic_list1.cls()
        Me.lbdispic_text()
        Me.txtsfkd_djbh.Text = ""
        Me.chkdk_flag.Checked = False
        Me.txtfp_code.Text = ""
        Fill_fplx(Me.cmbfp_lx)
        Me.txtfp_rq.Text = ""
    End Sub
    Private Sub focusmove_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfp_code.KeyDown, cmbdjbz.KeyDown, cmbjsr.KeyDown, cmbjsfs.KeyDown, DTPrq.KeyDown
        If e.KeyCode = Keys.Return Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub Dgv_init(ByVal dgvrows As Int32)

        Dim i As Int32 = 0
        ' Each entry fills index i of all four arrays; there are four entries, so i ends at 3.
        DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(Int32) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
        i = i + 1
        DGVCOL_name(i) = "费用类别" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
        i = i + 1
        DGVCOL_name(i) = "金额" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
        i = i + 1
        DGVCOL_name(i) = "摘要" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
        ' Shrinks the three arrays to upper bound 3, so the loop below adds exactly four columns.
        ' DGVCOL_Sort keeps its 101 slots. Later calls write only indices 0 to 3, so they still
        ' fit.
        ReDim Preserve DGVCOL_name(i) : ReDim Preserve DGVCOL_Type(i) : ReDim Preserve DGVCOL_DispFlag(i)
        Dt = New DataTable
        For ii As Int32 = 0 To DGVCOL_name.GetUpperBound(0)
            Dt.Columns.Add(DGVCOL_name(ii), DGVCOL_Type(ii))
        Next
        '给DT加入Row,便于后面更新数据需要
        For i0 As Int32 = 1 To dgvrows
            Dim nrow As DataRow = Dt.NewRow() '增加一个Row
            nrow.Item("序号") = i0
            nrow.Item("费用类别") = ""
            nrow.Item("金额") = 0
            nrow.Item("摘要") = ""
            Dt.Rows.Add(nrow)
        Next
        '开始构建DGV
        Class_Dgv.T_Add_NO = True
        Class_Dgv.T_Dgv = DGV
        Class_Dgv.T_Dt = Dt
        Class_Dgv.T_RowHeadersVisible = True
        Class_Dgv.T_SQLreader = Nothing
        ' ReDim to -1 leaves a zero-length array, so no total columns are passed.
        ReDim Class_Dgv.T_Sumcol_hjcols(-1)
        Class_Dgv.T_Sumcol_Text = ""
        ' The key is the form's Name and the grid's Name joined by a dot.
        Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
        Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name()
        Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag()
        Class_Dgv.OC_Dt_To_Dgv()
        '构建结束
        DGV.ReadOnly = False
        ' Sorting is turned off so that the serial numbers keep matching the row positions.
        For i0 = 0 To DGV.Columns.Count - 1
            DGV.Columns(i0).SortMode = DataGridViewColumnSortMode.NotSortable '全部不排
        Next
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            For i00 As Int32 = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i00).Name
                    ' Only the three data columns become editable; 序号 stays read-only.
                    Case "费用类别", "金额", "摘要"
                        DGV.Columns(i00).ReadOnly = False '都能改
                    Case Else
                        DGV.Columns(i00).ReadOnly = True
                End Select
            Next
        Else
            DGV.ReadOnly = True '都不能改
        End If
        Call Check_Qx()
    End Sub

    Private Sub Check_Qx()
        ' Grid permission rules are applied after the edit flags are set, so they act on the final
        ' column state.
        Call Set_DGV_YgQx(DGV, Nothing, Nothing)
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            ' Masks the total with "*" for users barred from seeing prices and amounts.
            Me.txthjje.PasswordChar = "*"
        End If
    End Sub

#End Region


End Class
