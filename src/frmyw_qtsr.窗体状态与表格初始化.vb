' Builds and resets the entry form for 其它收入 documents, whose grid holds 收入类别, 金额 and 摘要 rows, and
' locks it according to the current user's permissions. Load calls Clear_val, which calls Dgv_init
' and then Check_Qx. Set_Window_Work_State is meant to be called afterwards with a work state, and
' may call Lock_All. Lock_All hides BtnSave, and FormClosing, Dgv_init and the F5 handler all test
' whether BtnSave is enabled and visible, so locking must happen before the grid is rebuilt for
' the read-only columns to apply.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_qtsr
    Inherits System.Windows.Forms.Form

    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            ' When the check fails the form is closed during construction, before Load runs.
            ' Passing False skips the permission check entirely.
            If Not Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_查看单据", True, "") Then
                Me.Close()
            Else

            End If
        Else

        End If


    End Sub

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
  
    Private Sub frmpf_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an editable form (save button enabled and visible) asks for confirmation, and only
        ' if at least one row has a non-empty 收入类别. Convert.ToString turns DBNull into "", so an
        ' untouched row counts as empty.
        If BtnSave.Enabled And BtnSave.Visible Then
            Dim Rows_Flag As Boolean = False
            For Each DGVR As DataGridViewRow In DGV.Rows
                If Convert.ToString(DGVR.Cells("收入类别").Value) <> "" Then
                    Rows_Flag = True
                    Exit For
                End If
            Next
            If Rows_Flag Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            Else

            End If
        Else

        End If
    End Sub

    Private Sub frmyw_qtsr_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F5
                ' F5 behaves like clicking btnfind_dj, but only while that button is usable.
                If btnfind_dj.Visible And btnfind_dj.Enabled Then
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select

    End Sub

   
    Private Sub my_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' False suppresses the "clear?" prompt, since nothing has been entered yet.
        Clear_val(False)
        Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)

    End Sub

    Private UClefttree As New UC_LeftTree

    Private Row_Num As Integer = 50
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(value As Boolean)
            _Sh_Flag = value
            ' The label depends on Sou_djbh, so Sou_djbh must be set before this property. With no
            ' source document the audit label stays blank whatever the flag is.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If

        End Set
    End Property
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' This check runs for every work state, so the date picker can be disabled even for a new
        ' document.
        If Not (OC_Check_Ygqx("录入单据时制单日期允许更改", False, "")) Then
            Me.DTPrq.Enabled = False
        End If

        Select Case _Work_State_str

            Case "查看"
                Lock_All()
            Case "新增"
                ' A new document needs at least one of the two save permissions. Without either,
                ' the form closes and False is returned. Unrecognised states change nothing and
                ' return True.
                If Not OC_Check_Ygqx("其它收入_存为待审核单", False, "") And Not OC_Check_Ygqx("其它收入_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If Not OC_Check_Ygqx("其它收入_待审核单_更改", False, "") Then
                    ' Without the change permission, an existing pending document opens read-only,
                    ' the same as "查看".
                    Lock_All()
                End If

        End Select
        Return True
    End Function
    Private Sub Lock_All()
        BtnSave.Visible = False
        Btncls.Visible = False
        DTPrq.Enabled = False
        cmbjsfs.Enabled = False
        cmbdjbz.Enabled = False
        cmbjsr.Enabled = False
        txtfp_code.Enabled = False
        cmbfp_lx.Enabled = False
        txtfp_rq.Enabled = False
        dtpfp_rq.Visible = False
        Optdwtype_gs.Enabled = False
        Optdwtype_gys.Enabled = False
        Optdwtype_kh.Enabled = False
        cmbDj_State.Enabled = False
        Uc_Gys1.LockAll()
        Uc_kh1.LockAll()
        DGV.ReadOnly = True
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False

        ' With the 存为正式单 permission the picture list stays active with Work_db_flag set. Otherwise
        ' it is disabled and its label hidden.
        If Not OC_Check_Ygqx("其它收入_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub
    Private Sub Clear_val(ByVal Prompt_Flag As Boolean)

        If Prompt_Flag Then
            ' The prompt only appears once the grid has been bound and has rows. After the first
            ' load it always has Row_Num blank rows, so the prompt shows even when nothing was
            ' typed.
            If Not IsNothing(DGV.DataSource) Then
                If DGV.Rows.Count > 0 Then
                    If MessageBox.Show("您确认要将当前窗口录入的内容清空吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dgv_init(Row_Num)
        ' Sou_djbh is cleared before Dj_Sh_Flag is set below, so the audit label ends up blank
        ' rather than "待审核".
        Sou_djbh = ""
        Txtdjbh.Text = Mdl_单据编号.GetORSet_New_Djbh("其它收入", False, True)
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        Mdl_填充.Fill_JSFS(cmbjsfs, "其它收入", False)
        cmbjsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        Mdl_填充.Fill_DjState(cmbDj_State, False)
        DTPrq.Value = Now
        cmbdjbz.Text = ""
        txtfp_code.Text = ""
        ' The zero total is formatted with the same LOA_Str_dj_xsd format string used for document
        ' amounts.
        txthjje.Text = (0).ToString(LOA_Str_dj_xsd)
        txtgh.Text = Mdl_全局变量.OC_Curr_Gh
        Uc_kh1.Fill_Val()
        Uc_Gys1.Fill_Val()
        Optdwtype_kh.Visible = True
        Optdwtype_gys.Visible = True
        Pankh.Visible = True
        Pangys.Visible = True
        Optdwtype_gs.Visible = True
        ' The net effect of these lines is that all three option buttons are shown, Optdwtype_gs
        ' is selected, and both Pankh and Pangys end hidden.
        Optdwtype_gs.Checked = True
        Pankh.Visible = False
        Pangys.Visible = False
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        Mdl_填充.Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Qtsr
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Mdl_填充.Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
        txtsfkd_djbh.Text = ""
        chkdk_flag.Checked = False
        txtfp_code.Text = ""
        Mdl_填充.Fill_fplx(cmbfp_lx)
        txtfp_rq.Text = ""

    End Sub

    Private Sub focusmove_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbdjbz.KeyDown, cmbjsr.KeyDown, cmbjsfs.KeyDown, txtfp_code.KeyDown, DTPrq.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus forward through the tab order and wraps at the end.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' These arrays are cut down to the real column count inside Dgv_init, and Get_DGVCOL_Name and
    ''' Get_DGVCOL_DispFlag hand the arrays themselves to Class_Dgv.
    ''' </summary>
    Private DGVCOL_name(100) As String
    Private DGVCOL_Type(100) As Type
    Private DGVCOL_DispFlag(100) As Boolean
    Private DGVCOL_Sort(100) As String
    Private Class_Dgv As New Class_SQLRD_DT_DGV
    Private SqlStr As String = ""
    Private Dt As New DataTable
    Private Sub Dgv_init(ByVal dgvrows As Integer)

        Dim I As Integer = 0

        DGVCOL_name(I) = "序号"
        DGVCOL_Type(I) = GetType(Integer)
        DGVCOL_DispFlag(I) = True
        DGVCOL_Sort(I) = ""

        I += 1
        DGVCOL_name(I) = "收入类别"
        DGVCOL_Type(I) = GetType(String)
        DGVCOL_DispFlag(I) = True
        DGVCOL_Sort(I) = ""
        I += 1
        DGVCOL_name(I) = "金额"
        DGVCOL_Type(I) = GetType(Decimal)
        DGVCOL_DispFlag(I) = True
        DGVCOL_Sort(I) = ""

        I += 1
        DGVCOL_name(I) = "摘要"
        DGVCOL_Type(I) = GetType(String)
        DGVCOL_DispFlag(I) = True
        DGVCOL_Sort(I) = ""

        ' After this, the arrays hold indices 0 to 3, so later calls to Dgv_init write only within
        ' that range. Adding a column requires resizing the arrays before the assignments above,
        ' otherwise re-initialisation indexes past the end.
        ReDim Preserve DGVCOL_name(I)
        ReDim Preserve DGVCOL_Type(I)
        ReDim Preserve DGVCOL_DispFlag(I)
       
        Dt = New DataTable

        ' GetUpperBound is 3 here, giving four DataTable columns.
        For I = 0 To DGVCOL_name.GetUpperBound(0)
            Dt.Columns.Add(DGVCOL_name(I), DGVCOL_Type(I))
        Next

        Dim DR As DataRow
      
        ' For example, with Row_Num = 50 the table gets rows numbered 1 to 50, each with empty
        ' text and 金额 = 0.
        For I = 1 To dgvrows
            DR = Dt.NewRow
            DR.Item("序号") = I
            DR.Item("收入类别") = ""
            DR.Item("金额") = 0
            DR.Item("摘要") = ""

            Dt.Rows.Add(DR)
        Next

        Class_Dgv.T_Add_NO = True
        Class_Dgv.T_Dgv = DGV
        Class_Dgv.T_Dt = Dt
        Class_Dgv.T_RowHeadersVisible = True
        Class_Dgv.T_SQLreader = Nothing
        Class_Dgv.T_Sumcol_hjcols = {}
        Class_Dgv.T_Sumcol_Text = ""
        Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
        Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
        Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
        Class_Dgv.OC_Dt_To_Dgv()

        DGV.ReadOnly = False '//防止设置表格列不能加

        For I = 0 To DGV.Columns.Count - 1
            DGV.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' On an editable form, only the three entry columns accept input and 序号 stays read-only.
        ' When saving is unavailable, the whole grid is read-only.
        If BtnSave.Enabled = True And BtnSave.Visible Then
            For I = 0 To DGV.Columns.Count - 1
                SqlStr = DGV.Columns(I).Name
                If SqlStr = "收入类别" _
                    Or SqlStr = "金额" _
                    Or SqlStr = "摘要" _
                    Then
                    DGV.Columns(I).ReadOnly = False
                Else
                    DGV.Columns(I).ReadOnly = True
                End If
            Next

        Else
            DGV.ReadOnly = True

        End If
        ' Permissions are applied last, after binding and the per-column read-only settings, so
        ' they act on the final columns.
        Check_Qx()

    End Sub
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, Nothing, Nothing)
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            ' A user who holds the 禁看所有单价金额 permission sees the total masked with "*".
            txthjje.PasswordChar = "*"

        End If
    End Sub

End Class
