' Supports the production warehouse-in slip form by keeping its return, audit and void flags in
' step with their status labels, and by choosing which inputs stay editable from the work state
' passed in and the current user's permissions. The constructor checks viewing rights first.
' Set_Window_Work_State then takes a work-state string and calls Lock_All for read-only use. The
' audit label reads the shared Sou_djbh field. Keyboard handlers add Enter-to-next-field and
' F3/F4/F5 shortcuts, and closing asks for confirmation while unsaved grid rows exist.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports LitJson
Imports lanrinia.MyProg
Imports lanrinia.MyPub
Imports lanrinia.MySqlHelper
Imports lanrinia.MyProg.Lib_Common_Analysis_Control
Imports lanrinia.MyBrowser.LibBrowser_Action
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu


Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting this flag also retitles the form: False restores the normal title and blanks the
    ''' return label.
    ''' </summary>
    Public Property Dj_TH_Flag() As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal Value As Boolean)
            _TH_Flag = Value

            If _TH_Flag = False Then
                LBmain.Text = "生产入库单"
                LbTh_State.Text = ""
            Else
                LBmain.Text = "生产入库单_退货"
                LbTh_State.Text = "退货"
            End If
        End Set
    End Property

    Public UClefttree As New UC_LeftTree

    Public constr As String

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal Value As Boolean)
            _Sh_Flag = Value

            ' An empty slip number means the slip is not saved yet, so no audit text is shown;
            ' Sou_djbh must be assigned before this flag for the label to be right.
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
        Set(ByVal Value As Boolean)
            _ZF_Flag = Value
            ' The void label is only filled while the flag is True.
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each array has upper bound 100, so it holds 101 entries (indexes 0 to 100).
    ''' </summary>
    Dim DGVCOL_name(100) As String, DGVCOL_Type(100) As System.Type '定义字段属性
    Dim DGVCOL_DispFlag(100) As Boolean '定义字段是否在DGV中显示
    Dim DGVCOL_Sort(100) As String '定义排序

    Dim Class_Dgv As New Class_SQLRD_DT_DGV, SqlStr As String = ""
    Dim Sp As New Class_SP

    ''' <summary>
    ''' Passing False skips every permission check, leaving lbhjcb as the designer set it.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            If OC_Check_Ygqx("生产入库单_查看单据", True, "") = False Then
                Me.Close()
                ' Exit Sub skips the cost-label setup once the form is closing for lack of viewing
                ' rights.
                Exit Sub
            End If

            lbhjcb.Visible = OC_Check_Ygqx("查看进货价", False, "")
            Proc_Disa_Look_DjJe_Label(New Label() {lbhjcb})
        End If
    End Sub

#Region "定义变量"
    Dim Work_State_str As String = "" 'Work_State进入本窗体的工作状态(查看、新增、更改待审核单)
    Dim Sou_djbh As String = "" '源单(单据)编号
    Dim Sou_Dj_Sh_Flag As Boolean = False ' 源单(单据)是否审核
    Dim Sou_Dj_ZF_Flag As Boolean = False 'Sou_Dj_ZF_Flag 源单(单据)是否作废
    Dim Sou_Dj_TH_Flag As Boolean = False '生产入库单_查看单据_退货
    Public wxxcx_in_djbh As String = ""
#End Region

    ''' <summary>
    ''' Returns False only in 新增 mode when the user holds neither save permission; any other state
    ''' string returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str

        ' This runs before the state switch, so the date picker is locked in every mode for users
        ' without this right.
        If Not OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' And evaluates both permission checks; the form is refused only when both are
                ' missing.
                If Not OC_Check_Ygqx("生产入库单_存为待审核单", False, "") And Not OC_Check_Ygqx("生产入库单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！", MsgBoxStyle.OkOnly)
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Without the change right, editing a pending slip degrades to the same read-only
                ' view as 查看.
                If Not OC_Check_Ygqx("生产入库单_待审核单_更改", False, "") Then Lock_All()
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Disables the inputs and hides save, edit and picker buttons. Users with the save-as-formal
    ''' right keep a working picture list.
    ''' </summary>
    Public Sub Lock_All()
        cmbrkr.Enabled = False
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
        BtnSelect_yggh_jsr.Visible = False
        BtnSelect_yggh_rkr.Visible = False
        btnscrwd_in.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        cmbgx.Enabled = False
        btnscrwd_bcpin.Visible = False

        If Not OC_Check_Ygqx("生产入库单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                ' Asks only when the global prompt flag is on, saving is still possible and the
                ' 产品编号 column has input; answering No cancels the close.
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtscrwdh.KeyDown, cmbllr.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown, cmbrkr.KeyDown
        ' Enter moves focus to the next control in tab order, wrapping around at the end.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    Private Sub frmyw_scrkd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' Each shortcut fires only when its button is visible and enabled, passing Nothing
                ' as event args to the click handler.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reads both system value lists before Clear_val resets the form, then loads the left tree
        ' into panmenu.
        Mdl_填充.SysVal_read("单据状态")
        Mdl_填充.SysVal_read("业务单据的备注")
        Clear_val()
        Load_UCleftTree(UClefttree, panmenu)
    End Sub

End Class
