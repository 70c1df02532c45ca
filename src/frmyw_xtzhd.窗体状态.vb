' Drives the window state of the 形态转换单 editing form. The constructor checks the view permission
' and shows the cost-total labels only to users allowed to see purchase prices.
' Set_Window_Work_State turns a work-state string into editable or locked controls, based on the
' user's permissions. On load, the form reads system values and calls Clear_val, which resets both
' grids and every header field to a blank new document. The two flag properties keep the audit and
' void status labels in step with their backing fields.
Partial Public Class frmyw_xtzhd
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree
    '慢查询相关函数======================
    Dim DGVCOL_nameq(100) As String, DGVCOL_Typeq(100) As Type, DGVCOL_DispFlagq(100) As Boolean, DGVCOL_Sortq(100) As String
    Dim Class_Dgvq As New Class_SQLRD_DT_DGV
    '=================================
    '慢查询相关函数======================
    Dim DGVCOL_nameh(100) As String, DGVCOL_Typeh(100) As Type, DGVCOL_DispFlagh(100) As Boolean, DGVCOL_Sorth(100) As String
    Dim Class_Dgvh As New Class_SQLRD_DT_DGV
    '=================================
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP

    Dim Work_State_str As String = ""

    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False
    Dim Cur_Dgv As DataGridViewYwDj = DGVq

    Public Sub New(Optional Check_Qx_Flag As Boolean = True)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If (Check_Qx_Flag) Then
            ' Without the view permission the form closes and returns at once, so the cost-label
            ' setup below is skipped.
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_查看单据", True, "") Then
                Me.Close()
                Return
            End If
            ' Both labels depend on the same 查看进货价 permission, so they are always shown or hidden
            ' together.
            lbhjcbq.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
            lbhjcbh.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(New Label() {lbhjcbh, lbhjcbq})
        End If
    End Sub

    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' With no source document number the audit label stays blank whatever the flag.
            ' Clear_val relies on this by clearing Sou_djbh before it sets the flag.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    Public Property Dj_ZF_Flag As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            ' When not voided, the label is emptied rather than showing a status text.
            If _ZF_Flag Then
                Me.LBZF_state.Text = "已作废"
            Else
                Me.LBZF_state.Text = ""
            End If
        End Set
    End Property

    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Me.Work_State_str = _Work_State_str
        ' This check runs for every work state, so the date picker stays locked in any mode when
        ' the permission is missing.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then Me.DTPrq.Enabled = False
        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' New mode needs at least one of the two save permissions. With neither, the form
                ' closes and returns False; every other path returns True. A state string that
                ' matches no case leaves the controls as they are.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            ' Without the change permission, editing a pending document falls back to the same
            ' locked view as 查看.
            Case "更改待审核单"
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("形态转换单_待审核单_更改", False, "") Then
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Disables the inputs and hides the save, edit and select buttons. Nothing shown here
    ''' re-enables them.
    ''' </summary>
    Private Sub Lock_All()
        Me.DGVq.ReadOnly = True
        Me.DGVh.ReadOnly = True
        Me.DTPrq.Enabled = False
        Me.cmbck.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.cmbdjbz.Enabled = False
        Me.TxtDjbh.Enabled = False
        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False
        Me.cmbDj_State.Enabled = False
        Me.BtnSelect_yggh_jsr.Visible = False
        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False
    End Sub
    ''' <summary>
    ''' The prompt appears only when the global flag is set, the save button is usable, and DGVq has
    ''' a value in its 产品编号 column. DGVh is not checked.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If Me.DGVq.YwDjTable.Dgv_Have_Input_Flag(Me.DGVq, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each hotkey fires only when its button is visible and enabled, so F3, F4 and F5 follow the
    ''' same locks and permissions as the buttons.
    ''' </summary>
    Private Sub frmyw_xtzhd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If Me.BtnDj_Up.Visible And Me.BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If Me.BtnDj_Down.Visible And Me.BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If Me.btnfind_dj.Visible And Me.btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SysVal_read("单据状态")
        Call SysVal_read("业务单据的备注")

        Call Clear_val()
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    Private Sub Clear_val()
        Call Dgvq_init()
        Call DGVh_init()
        Sou_djbh = ""
        ' Fetches the next number for 形态转换单 from MyDJBH as the default document number.
        Me.TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("形态转换单", False, True)
        Me.DTPrq.Value = Now
        Call Fill_Ck(Me.cmbck, "形态转换单", False, True)
        Call Fill_Ywdjbz(Me.cmbdjbz)
        Me.cmbdjbz.Text = ""
        Me.CmbJsr.Fill_Val(SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""
        Me.Lbgh.Text = OC_Curr_Gh
        ' Totals are recomputed after both grids are reinitialised, so the labels match the empty
        ' grids.
        Call Re_Cmp_HjVal()
        Call Fill_DjState(Me.cmbDj_State, False)
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Xtzhd
        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
    End Sub

End Class
