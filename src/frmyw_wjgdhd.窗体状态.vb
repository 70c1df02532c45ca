' Holds the state logic for a document-entry form whose permission checks name the
' outsourced-processing arrival document. The audit and void flags are properties that keep their
' status labels in step. Permission checks run in the constructor and again in
' Set_Window_Work_State, which can lock every input through Lock_All. Load fills the
' supplier-category values first and then resets the form to a blank new document. The close
' prompt applies only while the save button is still shown and enabled.
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty value means no source document is loaded, and the Dj_Sh_Flag setter then blanks the
    ''' audit label, so assign this field before setting that flag.
    ''' </summary>
    Public Sou_djbh As String = ""                                          '来源单据编号

    ''' <summary>
    ''' The setter stores the value in _Sh_Flag and refreshes LbSh_State. For example, with Sou_djbh
    ''' set, True shows "已审核"; with Sou_djbh empty, the label is cleared whatever the value.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        '=True,审核；=false，未审核
        Set(ByVal Val As Boolean)
            _Sh_Flag = Val
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
        Get
            Return _Sh_Flag
        End Get

    End Property

    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False

    ''' <summary>
    ''' Only a True value puts text on LBZF_state; False clears it.
    ''' </summary>
    Public Property Dj_ZF_Flag() As Boolean
        '=True,已作废；=false，未作废
        Set(ByVal Val As Boolean)
            _ZF_Flag = Val
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
        Get
            Return _ZF_Flag
        End Get

    End Property


    Dim UCLeftTree As New UC_LeftTree
    Dim Gys As New Class_GYS

    ''' <summary>
    ''' Passing False skips the view-permission check; when that check fails, Close is called right
    ''' after InitializeComponent.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            Dim Qx_name As String
            Qx_name = "外加工到货单_查看单据"

            If Not Mdl_相关函数_员工.OC_Check_Ygqx(Qx_name, True, "") Then Me.Close()

        End If
    End Sub
    Dim DGVCOL_name(100) As String         '标注中文列名
    Dim DGVCOL_Type(100) As Type          '标注列的类型
    Dim DGVCOL_DispFlag(100) As Boolean    '列是否显示的标志
    Dim DGVCOL_Sort(100) As String       '默认排序
    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Dim SqlStr As String = ""
    Public Work_State_str As String = ""      '用于记录本窗体是新增，还是审核单，待审核单等
    Dim Sp As New Class_SP

    ''' <summary>
    ''' The date-change permission is checked for every state. Only the "新增" branch can return
    ''' False, and it closes the form first; any unlisted state string returns True with no further
    ''' change.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str

        If Not Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Plain And evaluates both checks, and the form closes only when the user lacks
                ' both save permissions.
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("外加工到货单_存为待审核单", False, "") And Not Mdl_相关函数_员工.OC_Check_Ygqx("外加工到货单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！", MsgBoxStyle.OkOnly)
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Without edit permission, a pending document gets the same lock as view mode.
                If Not Mdl_相关函数_员工.OC_Check_Ygqx("外加工到货单_待审核单_更改", False, "") Then Lock_All()
        End Select
        Return True
    End Function

    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPjhrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False

        ' Even when locked, the picture list stays usable in database mode for users allowed to
        ' save formal documents.
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("外加工到货单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            ' Lock_All hides BtnSave, so a locked form never asks before closing; the close is
            ' cancelled only on a No answer.
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbdjbz.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, DTPjhrq.KeyDown, CmbJsr.KeyDown, cmbDj_State.KeyDown, txtscrwdh.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus to the next control, wrapping around at the end.
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                ' Function keys run a button's handler only while that button is visible and
                ' enabled.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)

        End Select
    End Sub

    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The supplier-category values are read before Clear_val fills the supplier control.
        Mdl_填充.SysVal_read("供应商类别")
        Clear_val()
        Load_UCleftTree(UCLeftTree, PanMenu)
    End Sub

    Private Sub Clear_val()

        Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""

        Dgv_init()
        ' Cleared before Dj_Sh_Flag is set at the end of this routine, so the audit label ends up
        ' blank.
        Sou_djbh = ""
        TxtDjbh.Text = Mdl_单据编号.GetORSet_New_Djbh("外加工到货单", False, True)
        DTPrq.Value = Now
        DTPjhrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        CmbJsr.Text = ""
        txtscrwdh.Text = ""


        Lbgh.Text = Mdl_全局变量.OC_Curr_Gh

        ' Called after Dgv_init, so it runs against the freshly initialised grid.
        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)

        ' Both flag setters also reset their status labels.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_wjgdhd

        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""

        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

        ' The picture list is emptied before lbdispic_text refreshes its label.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()

    End Sub
End Class
