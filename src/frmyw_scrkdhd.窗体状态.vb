' Sets up the state of a data-entry form for one slip document: a new blank slip, an existing one
' opened read-only, or a pending one being edited. The constructor can refuse to open the form
' when a permission check fails. On load, Clear_val resets every field to a fresh slip with a new
' number. Set_Window_Work_State then picks the mode and calls Lock_All to make the form read-only
' where needed. The two flag properties mirror their values into status labels.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.Converter
Imports NPOI.SS.Converter

Partial Public Class frmyw_scrkdhd
    Inherits System.Windows.Forms.Form

    Dim UCLeftTree As New UC_LeftTree

    Dim Gys As New Class_GYS
    ''' <summary>
    ''' These four arrays run in parallel, and each has 101 slots (index 0 through 100) because VB
    ''' array bounds are inclusive.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Dim SqlStr As String = ""

    Dim Sp As New Class_SP

    Dim Work_State_str As String = ""
    ''' <summary>
    ''' An empty value means no saved slip is loaded, which the Dj_Sh_Flag setter relies on to blank
    ''' its label.
    ''' </summary>
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then


            ' When the check fails the form closes and the constructor returns. Passing False
            ' skips the check entirely.
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产到货单_查看单据", True, "") Then
                Me.Close()
                Exit Sub

            End If
        End If
    End Sub
    ''' <summary>
    ''' The setter reads Sou_djbh, so Sou_djbh must be assigned before this flag or the label will
    ''' be stale. Clear_val follows this order.
    ''' </summary>
    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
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

            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property


    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' Locks the date picker in every work state, before the mode is chosen.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then
            DTPrq.Enabled = False
        End If
        ' Any state not listed falls through, returning True with nothing locked.
        Select Case Work_State_str
            Case "查看"

                Lock_All()
            Case "新增"
                ' The form closes only when both save permissions are missing, so either one is
                ' enough to create a slip.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产到货单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产到货单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If

            Case "更改待审核单"
                ' Without edit permission the form becomes read-only instead of closing, and True
                ' is still returned.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产到货单_待审核单_更改", False, "") Then
                    Lock_All()
                End If

        End Select
        Return True
    End Function

    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False

        cmbDj_State.Enabled = False

        BtnSelect_yggh.Visible = False

        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' Users with the formal-save permission keep the picture list working against the
        ' database, while others have it disabled and its label hidden.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产到货单_存为正式单", False, "") Then
            lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            Me.UC_ywdj_pic_list1.Work_db_flag = True
        End If


    End Sub
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Warns only when the global flag is on and the save button is usable. Lock_All hides the
        ' button, so read-only forms close without a prompt.
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            Dim DJ_YN_MSG As MsgBoxResult

            If BtnSave.Enabled And BtnSave.Visible Then
                ' Rows count as entered based on the product number column. Answering No cancels
                ' the close.
                If Me.DGV.YwDjTable.Dgv_Have_Input_Flag(Me.DGV, "产品编号") Then

                    DJ_YN_MSG = MsgBox("表格里已录入了记录，您确认要关闭吗？", vbYesNo)
                    If DJ_YN_MSG = vbNo Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Else

                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' One handler serves the form and its header controls. Enter moves focus forward with
    ''' wrap-around. F3, F4 and F5 run their button handlers with Nothing as the event args, and
    ''' only if the button is visible and enabled.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DTPrq.KeyDown, CmbJsr.KeyDown, txtscrwdh.KeyDown, cmbdjbz.KeyDown, TxtDjbh.KeyDown, cmbDj_State.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)

            Case Keys.F3
                If Me.BtnDj_Up.Visible And Me.BtnDj_Up.Enabled Then
                    Call Me.BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If Me.BtnDj_Down.Visible And Me.BtnDj_Down.Enabled Then
                    Call Me.BtnDj_down_Click(Me, Nothing)

                End If
            Case Keys.F5
                If Me.btnfind_dj.Visible And Me.btnfind_dj.Enabled Then
                    Call Me.btnfind_dj_Click(Me, Nothing)

                End If

        End Select

    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' System values are read before Clear_val, which fills combos from them.
        Call Mdl_填充.SysVal_read("供应商类别")
        Call Clear_val()
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(Me.UCLeftTree, Me.PanMenu)

    End Sub
    Private Sub Clear_val()

        ' The grid is reset first so the totals recomputed further down start from empty rows.
        Me.Dgv_init()

        Me.Sou_djbh = ""
        Me.TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("生产到货单", False, True)

        Me.DTPrq.Value = Now
        Mdl_填充.Fill_Ywdjbz(Me.cmbdjbz)
        ' Each combo is filled and then cleared, so no entry starts selected.
        Me.cmbdjbz.Text = ""
        Me.CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""

        Me.txtscrwdh.Text = ""

        Me.Lbgh.Text = Mdl_全局变量.OC_Curr_Gh

        Call Me.Re_Cmp_HjVal()
        Mdl_填充.Fill_DjState(Me.cmbDj_State, False)

        ' Sou_djbh was already cleared, so the review label ends up blank.
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Mdl_填充.Fill_ALL_ywlx(Me.cmbsendywlx, False)
        Me.cmbsendywlx.Text = Mdl_全局变量.LOA_Str_sendmessage_scrkdhd

        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""

        Mdl_填充.Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""

        Me.UC_ywdj_pic_list1.cls()

        Call Me.lbdispic_text()
    End Sub
End Class
