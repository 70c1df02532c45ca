' Builds and resets a document-entry form whose header controls, grid and picture list are gated
' by employee permission checks. The constructor can check view permission, and
' Set_Window_Work_State then locks or allows editing depending on a state string and further
' permissions. On load, Clear_val resets every field to a blank new document. Sou_djbh is shared
' state: the review-status label only shows text once it is non-empty, so it must be set before
' Dj_Sh_Flag is assigned.
Imports CLASS_DGV_DJ.Class_Ywdj_Table
Imports CLASS_File

Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree
    Private Gys As New Class_GYS
    ''' <summary>
    ''' Each of these parallel arrays holds 101 slots, indices 0 to 100, one per grid column.
    ''' </summary>
    Private DGVCOL_name(100) As String : Private DGVCOL_Type(100) As Type
    Private DGVCOL_DispFlag(100) As Boolean
    Private DGVCOL_Sort(100) As String
    Private Class_Dgv As New Class_SQLRD_DT_DGV
    Private SqlStr As String = ""
    Private Sp As New Class_SP
    ''' <summary>
    ''' Only "查看", "新增" and "更改待审核单" get special handling in Set_Window_Work_State; any other value,
    ''' including "更改", leaves the form editable.
    ''' </summary>
    Private Work_State_str As String = "" '记录窗体的处理状态: 查看 新增 更改 更改待审核单    
    Public Sou_djbh As String = "" '记录原始单据编号
    Public Sou_Dj_Sh_Flag As Boolean = False '记录原始单据状态
    Public Sou_Dj_ZF_Flag As Boolean = False '记录原始单据作废状态
    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value

            ' With Sou_djbh empty the label is blanked even when the flag is True, so a loaded
            ' document needs Sou_djbh set first.
            If Sou_djbh = "" Then LbSh_State.Text = "" Else LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核") '在读取一张旧单以的状态时在其他位置赋值

        End Set
    End Property
    Public Property Dj_ZF_Flag As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value

            If _ZF_Flag = True Then LBZF_state.Text = "已作废" Else LBZF_state.Text = "" '在读取一张旧单以的状态时在其他位置赋值
        End Set
    End Property
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)  ' 此调用是设计器所必需的。
        InitializeComponent()          ' 在 InitializeComponent() 调用之后添加任何初始化。 
        '------------------------------------------------------
        If Check_Qx_Flag Then '如果是手工创建，需要检查员工是否有权限，如果是调拨创建单据，则是调用已有的函数，这里就不需要
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_查看单据", True, "") Then
                Me.Close()
            Else

            End If

        Else

        End If

    End Sub
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean '设置定点的处理状态: 查看 新增 更改 更改待审核单
        Work_State_str = _Work_State_str

        ' The date picker is locked by this separate permission whatever state is requested.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then
            DTPrq.Enabled = False '不允许更改制单日期
        End If

        ' Returns False only from the "新增" branch; every other path returns True, even after
        ' Lock_All.
        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' The form closes only when the user lacks both save permissions; holding either
                ' one is enough to continue.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_待审核单_更改", False, "") Then
                    ' An unapproved document without edit permission ends up as locked as "查看".
                    Lock_All()
                End If

        End Select
        Return True
    End Function
    Private Sub Lock_All() '锁定主工作区的所有控件，使表格区域成为只读，锁定修改和保存按钮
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

        ' Even on a locked form, users allowed to save formal documents keep the picture list
        ' active with Work_db_flag set.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable() '让禁用
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If


    End Sub
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag Then
            ' Lock_All hides BtnSave, so locked forms close without this prompt; answering No
            ' cancels the close.
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then '表格里面录入了内容
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then e.Cancel = True
                End If
            End If

        End If


    End Sub
    ''' <summary>
    ''' One handler serves the form and its header controls, so Enter moves focus forward with
    ''' wrap-around.
    ''' </summary>
    Private Sub frmyw_scrkys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, TxtDjbh.KeyDown, txtscrwdh.KeyDown, cmbdjbz.KeyDown, CmbJsr.KeyDown, DTPrq.KeyDown, cmbDj_State.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True) '回车同TAB
            Case Keys.F3
                ' F3, F4 and F5 only fire when the matching button is both visible and enabled,
                ' passing Nothing as the event arguments.
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5 '查询（这里就是查询到写主单的窗体里面去）
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing)
        End Select

    End Sub
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The system value is read before Clear_val, so the reset runs after it.
        SysVal_read("供应商类别")
        Clear_val()
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    Private Sub Clear_val()
        Dgv_init()
        ' Cleared before Dj_Sh_Flag is set below, so the status label comes out blank.
        Sou_djbh = ""
        TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("生产验收单", False, True)
        DTPrq.Value = Now()
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        txtscrwdh.Text = ""

        Lbgh.Text = OC_Curr_Gh
        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)
        ' Assigning through the properties also refreshes the status labels.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_scrkys
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

        ' The picture list is emptied before its label text is refreshed.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()


    End Sub

End Class
