' Drives the window for a 外加工出库单: the constructor checks view permission, the load handler resets
' every field to a blank new document, and the caller must then pass a work mode to
' Set_Window_Work_State, which may lock the form. The three flag properties keep the title and
' status labels in step with the document's return, audit and void state. Sou_djbh is shared
' state: while it is empty the audit label stays blank. Closing warns when an editable grid
' already holds product rows.
Imports lanrinia.MyDJBH
Imports lanrinia.MyGYS
Imports lanrinia.MyProg.Mdl_相关函数
Imports lanrinia.MySp
Imports lanrinia.MySQL
Imports lanrinia.MySQLOC_KCGL
Imports lanrinia.MyTime.Mdl_相关函数_时间
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu
Imports lanrinia.Mdl_填充
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Mdl_全局变量
Imports lanrinia.MyYWDJ

Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With Check_Qx_Flag False the view-permission check and the hiding of the total cost and
    ''' amount labels are both skipped.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        Call InitializeComponent()
        '*****************************************
        If Check_Qx_Flag Then
            ' A failed view check closes the form and returns before the labels are passed to
            ' Proc_Disa_Look_DjJe_Label.
            If OC_Check_Ygqx("外加工出库单_查看单据", True, "") = False Then Me.Close() : Exit Sub
            Call Proc_Disa_Look_DjJe_Label((New Label() {lbhjcb, lbhjje}))
        End If
    End Sub
    Dim UClefttree As New UC_LeftTree
    Dim Gys As New Class_GYS
    ''' <summary>
    ''' Parallel per-column arrays declared with upper bound 100, so each has 101 slots (0 to 100).
    ''' </summary>
    Dim DGVCOL_name(100) As String, DGVCOL_Type(100) As Type, DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP

    Dim Work_State_str As String = ""
    Dim Sou_djbh As String = ""
    Dim Sou_Dj_Sh_Flag As Boolean = False '查看的原始单据是否已审核 
    Dim Sou_Dj_ZF_Flag As Boolean = False '查看的原始单据是否已作废 
    Dim Sou_Dj_TH_Flag As Boolean = False '查看的原始是否为退货 

    ''' <summary>
    ''' Setting True retitles the window as the return variant and shows 退货; setting False restores
    ''' the plain title and clears the label.
    ''' </summary>
    Public Property Dj_TH_Flag() As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal value As Boolean)
            _TH_Flag = value
            '*********
            If _TH_Flag = False Then
                LBmain.Text = "外加工出库单"
                LbTh_State.Text = ""
            Else
                LBmain.Text = "外加工出库单_退货"
                LbTh_State.Text = "退货"
            End If
        End Set
    End Property

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            '*********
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
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            '**********
            If _ZF_Flag Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If

        End Set
    End Property


    ''' <summary>
    ''' Returns False only in 新增 mode when both save permissions are missing. Any other mode string
    ''' leaves the form editable and returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' The document date is locked without this permission, whatever the mode.
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then DTPrq.Enabled = False

        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' And evaluates both checks; the form closes only when the user holds neither save
                ' permission.
                If OC_Check_Ygqx("外加工出库单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工出库单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！") : Me.Close() : Return False
                End If
            Case "更改待审核单"
                '*****************
                If OC_Check_Ygqx("外加工出库单_待审核单_更改", False, "") = False Then
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function


    ''' <summary>
    ''' Disables every input and hides the save, edit and selection buttons. The picture list stays
    ''' usable only for users allowed to save formal documents.
    ''' </summary>
    Private Sub Lock_All()
        '****************
        txtscrwdh.Enabled = False : BtnSelect_djbh.Visible = False
        Uc_Gys1.LockAll() : DGV.ReadOnly = True
        DTPrq.Enabled = False : cmbck.Enabled = False : CmbJsr.Enabled = False : cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False : BtnSave.Visible = False : BtnEdit.Visible = False
        cmbDj_State.Enabled = False : BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False : cmbsendbz.Enabled = False
        If OC_Check_Ygqx("外加工出库单_存为正式单", False, "") = False Then

            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If

    End Sub
    ''' <summary>
    ''' The prompt appears only when prompting is globally on, the save button is both enabled and
    ''' visible (so the form is editable), and the grid has a product number entered. Answering No
    ''' cancels the close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Close_Window_Prompt_Flag Then

            If BtnSave.Enabled And BtnSave.Visible = True Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True : Exit Sub
                    Else
                    End If
                Else
                End If

            Else

            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control. F3, F4 and F5 fire the previous, next and find
    ''' buttons only when that button is visible and enabled, passing Nothing as event args.
    ''' </summary>
    Private Sub frmyw_wjgckd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtscrwdh.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then BtnDj_Up_Click(Me, Nothing) : Exit Sub
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then BtnDj_down_Click(Me, Nothing) : Exit Sub

            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing) : Exit Sub


        End Select

    End Sub
    ''' <summary>
    ''' Supplier categories are read before Clear_val, which fills the supplier control.
    ''' </summary>
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SysVal_read("供应商类别")
        Clear_val()
        '*******************
        Load_UCleftTree(Me.UClefttree, Me.panmenu)
    End Sub
#Region "日常登记"
    Private Sub Clear_val()

        Uc_Gys1.Fill_Val() : Uc_Gys1.cmbgys.Text = ""
        Call Dgv_init()
        ' Cleared before Dj_Sh_Flag is set below, so the audit label comes out blank.
        Sou_djbh = ""

        ' The new number comes from GetORSet_New_Djbh for this document type, and the date
        ' defaults to now.
        TxtDjbh.Text = GetORSet_New_Djbh("外加工出库单", False, True) : DTPrq.Value = Now()
        Call Fill_Ck(cmbck, "外加工出库单", False, True) : Call Fill_Ywdjbz(cmbdjbz) : cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False) : CmbJsr.Text = ""

        Lbgh.Text = OC_Curr_Gh
        Re_Cmp_HjVal()
        '************************ 
        Call Fill_DjState(cmbDj_State, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False : txtscrwdh.Text = ""
        '*************************
        Call Fill_ALL_ywlx(cmbsendywlx, False)
        ' Default business type for the outgoing message.
        cmbsendywlx.Text = LOA_Str_sendmessage_Wjgckd

        lbzfr.Text = "" : lbzfrq.Text = "" : lbshr.Text = "" : lbshrq.Text = ""
        lbrecrq.Text = "" : lbDj_Staterq.Text = ""

        Call Fill_Ywdjbz(cmbsendbz) : cmbsendbz.Text = ""

        ' The picture list is emptied before lbdispic_text refreshes its label.
        UC_ywdj_pic_list1.cls()
        Call lbdispic_text()
    End Sub

#End Region


End Class
