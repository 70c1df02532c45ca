' A purchase-acceptance document form: this part holds its state fields, the permission checks,
' the mode-dependent locking, keyboard shortcuts, the close prompt and the reset of every input.
' Load calls Clear_val, which blanks the original document number, draws a fresh one and resets
' both status flags through their property setters, so their labels follow. A caller then passes a
' mode string to Set_Window_Work_State, which decides what stays editable. Sou_djbh is shared
' state: while it is empty the form counts as holding no saved document.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports NPOI
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree
    Dim Gys As New Class_GYS

    ''' <summary>
    ''' In VB an upper bound of 100 gives 101 slots, indices 0 through 100; the same holds for the
    ''' next three arrays.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""
    Dim Sou_djbh As String = ""

    ''' <summary>
    ''' With the default True, a failed "采购验收_查看单据" check asks the form to close right after its
    ''' controls are built; passing False skips the check.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

        If Check_Qx_Flag = True Then
            If Mdl_相关函数_员工.OC_Check_Ygqx("采购验收_查看单据", True, "") = False Then
                Me.Close()
            Else

            End If
        Else

        End If

    End Sub

    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False


    ''' <summary>
    ''' The setter stores the value first and then updates the label. While Sou_djbh is empty the
    ''' label is blanked whatever the value, so a new document shows neither "已审核" nor "待审核".
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
                Exit Property
            End If
            LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
        End Set
    End Property
    ''' <summary>
    ''' Unlike the audit flag, this label depends only on the value: True shows "已作废", False blanks
    ''' it.
    ''' </summary>
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag = True Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property


    ''' <summary>
    ''' The date check runs before the mode switch, so it applies in every mode. An unknown mode
    ''' string changes nothing else and returns True. False comes back only from "新增" when both save
    ''' permissions are missing, after Close has been called.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看" '不能更改
                Lock_All()
            Case "新增"
                '如果是输入单据最重要的是查看有没有输入单据的权限，修改的权限也放在这里
                '新增,存为正式订单，待审核订单都要定位到这儿来，那么如果锁住，不能输入
                If OC_Check_Ygqx("采购验收_存为待审核单", False, "") = False And OC_Check_Ygqx("采购验收_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Without the edit right the form is locked, but the call still returns True.
                If OC_Check_Ygqx("采购验收_待审核单_更改", False, "") = False Then
                    Lock_All()
                End If
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Everything is locked except the picture list. It stays usable in database mode for users
    ''' with "采购验收_存为正式单" and is hidden and disabled for everyone else.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True '设置表格只读
        DTPrq.Enabled = False
        DTPyxrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbcg_type.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False '单据状态不能改变
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        If OC_Check_Ygqx("采购验收_存为正式单", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = True Then
            ' A visible, enabled save button stands for unsaved editing. Confirmation is asked
            ' only when the "产品编号" column has input, and answering No cancels the close.
            If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then e.Cancel = True : Exit Sub
                Else

                End If
            Else

            End If
        Else

        End If
    End Sub

    Private Sub frmyw_cgys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbDj_State.KeyDown, cmbdjbz.KeyDown, cmbcg_type.KeyDown, CmbJsr.KeyDown, DTPyxrq.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, txtscrwdh.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The arguments mean forward, tab stops only, nested controls, wrap around, so
                ' Enter behaves like Tab.
                SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                ' The handlers are called directly with Nothing as event args, only when their
                ' button could be clicked.
                If Me.BtnDj_Up.Visible = True And Me.BtnDj_Up.Enabled = True Then Call BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If Me.BtnDj_Down.Visible = True And Me.BtnDj_Down.Enabled = True Then Call BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If Me.btnfind_dj.Visible = True And Me.btnfind_dj.Enabled = True Then Call btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SysVal_read("供应商类别")
        Call Clear_val()
        Call Load_UCleftTree(UClefttree, Me.panmenu)
    End Sub

    Private Sub Clear_val()
        Call Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""
        Call Dgv_init()
        Sou_djbh = "" '征对原单清0
        TxtDjbh.Text = GetORSet_New_Djbh("采购验收", False, True)

        DTPrq.Value = Now
        DTPyxrq.Value = Now
        Call Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Call Fill_cgtype(cmbcg_type, False)
        cmbcg_type.Text = ""
        Call CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        txtscrwdh.Text = ""

        Lbgh.Text = OC_Curr_Gh
        Call Re_Cmp_HjVal()
        Call Fill_DjState(cmbDj_State, False)
        ' Sou_djbh was cleared above, so this setter leaves the audit label blank.
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False

        Call Fill_ALL_ywlx(Me.cmbsendywlx, False)
        Me.cmbsendywlx.Text = LOA_Str_sendmessage_Cgys
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Call Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

End Class
