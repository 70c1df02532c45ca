' Manages the state of a document entry form. The constructor can close the form when a permission
' check fails, and Load resets every field through Clear_val. Set_Window_Work_State then unlocks
' or locks controls for the requested mode. Dj_Sh_Flag and Dj_ZF_Flag copy their values onto
' status labels, and Sou_djbh has to be set before Dj_Sh_Flag for its label to show. Key handlers
' move focus or press buttons, and closing asks for confirmation when the grid holds input.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree

    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False '用于存放单据审核否
    Public Sou_Dj_ZF_Flag As Boolean = False '用于存放单据作废否

    ''' <summary>
    ''' Check_Qx_Flag = False skips both permission checks, which leaves lbhjcb exactly as it was
    ''' designed.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            ' Close is called straight after InitializeComponent, so the label setup in the Else
            ' branch never runs for a form that is being closed.
            If Mdl_相关函数_员工.OC_Check_Ygqx("报废单_查看单据", True, "") = False Then
                Me.Close()
            Else
                lbhjcb.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
                Proc_Disa_Look_DjJe_Label(New Label() {lbhjcb})
            End If
        End If
    End Sub

    ''' <summary>
    ''' The setter also rewrites LbSh_State. With an empty Sou_djbh the label is blanked whatever
    ''' the value, so Clear_val's False gives "" and not "待审核".
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
            End If
        End Set
    End Property
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            ' True shows "已作废", and False blanks LBZF_state.
            _ZF_Flag = value
            If _ZF_Flag = True Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' A state other than the three listed falls through and returns True with no controls changed.
    ''' Only "新增" can return False, and it closes the form first, so callers should test the result
    ''' before using the form.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' And is not short-circuiting, so both permission checks always run. The form
                ' closes only when both of them fail.
                If Mdl_相关函数_员工.OC_Check_Ygqx("报废单_存为待审核单", False, "") = False And Mdl_相关函数_员工.OC_Check_Ygqx("报废单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If Mdl_相关函数_员工.OC_Check_Ygqx("报废单_待审核单_更改", False, "") = False Then
                    ' Without edit permission, a pending document opens read-only, just as in
                    ' "查看".
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Nothing in this code enables or shows these controls again, so a locked form stays
    ''' read-only.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        BtnSelect_djbh.Visible = False
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        cmbck.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = True Then
            ' The prompt appears only when saving is possible and some row has a value in "产品编号".
            ' Answering No cancels the close.
            If BtnSave.Enabled = True And BtnSave.Visible = True Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", vbYesNo) = vbNo Then e.Cancel = True
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub frmyw_bfd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, DTPrq.KeyDown, TxtDjbh.KeyDown, txtscrwdh.KeyDown
        ' Enter moves focus to the next tab stop, wrapping at the end, so these header fields can
        ' be filled in from the keyboard.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub frmyw_bfd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' Each key acts only if its button is visible and enabled. The click handlers get
                ' Nothing as their event args.
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")

        Call Clear_val()
        Call mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, PanMenu)
    End Sub

    Private Sub Clear_val()
        Dgv_init()

        Sou_djbh = ""
        ' Sou_djbh is emptied before the flags are reset below, so the review label comes out
        ' blank.
        TxtDjbh.Text = GetORSet_New_Djbh("报废单", False, True)
        DTPrq.Value = Now()
        Fill_Ck(cmbck, "报废单", False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh

        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        txtscrwdh.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        ' The default message type is set only after the list has been filled.
        cmbsendywlx.Text = LOA_Str_sendmessage_Bfd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""

        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

    End Sub


End Class
