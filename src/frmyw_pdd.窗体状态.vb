' Sets up and resets a stock-count document window. The constructor gates access with a permission
' check and sets the visibility of three cost labels. Set_Window_Work_State then uses a mode
' string to decide whether inputs are locked through Lock_All. On load, system values are read and
' Clear_val resets the grid, number, date, combo boxes and status labels. The Dj_Sh_Flag and
' Dj_ZF_Flag setters keep their backing fields and labels in step. Key handlers turn Enter into
' moving focus, and F3, F4 and F5 into clicks on the matching buttons.
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu
Partial Public Class frmyw_pdd
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree

    ''' <summary>
    ''' Four parallel arrays with 101 slots each (indexes 0 to 100, since VB array bounds are
    ''' inclusive).
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Dim SqlStr As String = ""
    Dim Sp As New Class_SP

    Dim Work_State_str As String = ""
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False

    Public wxxcx_in_djbh As String = ""

    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        ' Skipping the checks with False leaves the cost labels at their designer visibility.
        If Check_Qx_Flag Then
            ' Without the view permission the form closes during construction, and the label setup
            ' below never runs.
            If Not Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_查看单据", True, "") Then
                Me.Close()
                Exit Sub
            End If
            lbhjcb_yk.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
            LBhjcb_pdq.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
            Lbhjcb_Pd.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
            ' Runs on all three labels after their visibility has been set from the same
            ' permission.
            Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(New System.Windows.Forms.Label() {Lbhjcb_Pd, LBhjcb_pdq, lbhjcb_yk})
        End If
    End Sub

    Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value

            ' With no source document number the review label stays blank whatever the flag is:
            ' True with Sou_djbh empty gives "", and True with a number gives the reviewed text.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property
    Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str

        ' Runs before the mode switch, so the date picker is disabled in every mode when the
        ' date-change permission is missing.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' New mode needs at least one of the two save permissions. If both are missing,
                ' the form closes and False is returned; otherwise the result is True.
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_存为待审核单", False, "") And Not Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            ' Edit mode locks inputs only when the edit permission is missing. Mode strings not
            ' listed leave the inputs unlocked.
            Case "更改待审核单"
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_待审核单_更改", False, "") Then
                    Lock_All()
                End If
        End Select
        Return True
    End Function
    Private Sub Lock_All()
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
        ' The picture list stays usable only with the save-as-formal permission; without it, the
        ' list is hidden and disabled.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("盘点单_存为正式单", False, "") Then
            lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' A prompt is shown only when the prompt flag is set, the save button is visible and
        ' enabled, and the grid has input in the product-number column; answering No cancels the
        ' close.
        If Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    Else
                    End If
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub
    Private Sub frmyw_pdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbck.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moves focus forward through tab-stop controls, including nested ones, and wraps
            ' around at the end.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub frmyw_pdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' Each shortcut works only while its button is visible and enabled, so locked
                ' modes that hide buttons also disable their keys.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then
                    BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Mdl_填充.SysVal_read("单据状态")
        Mdl_填充.SysVal_read("业务单据的备注")
        ' Reads the system values before Clear_val, which fills combo boxes.
        Clear_val()

        Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    Private Sub Clear_val()
        Dgv_init()

        ' Cleared before Dj_Sh_Flag is set below, so the review label comes out blank.
        Sou_djbh = ""
        TxtDjbh.Text = GetORSet_New_Djbh("盘点单", False, True)
        DTPrq.Value = Now

        Mdl_填充.Fill_Ck(cmbck, "盘点单", False, True)

        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""

        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        CmbJsr.Text = ""

        Lbgh.Text = OC_Curr_Gh
        Re_Cmp_HjVal()

        Mdl_填充.Fill_DjState(cmbDj_State, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        ' Clearing first removes entries from any earlier call before the combo is refilled.
        cmbsendywlx.Items.Clear()
        Mdl_填充.Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Pdd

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

    End Sub
End Class
