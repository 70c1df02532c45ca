' Manages the state of a document-entry form. The constructor checks viewing permissions, and
' Set_Window_Work_State then picks a mode ("查看", "新增" or "更改待审核单"), which may call Lock_All to
' freeze input. The load handler resets every field through Clear_val. The Dj_Sh_Flag and
' Dj_ZF_Flag properties keep the audit and void labels in step with their flags, and Dj_Sh_Flag
' reads Sou_djbh, so Sou_djbh must be set before that flag. Closing asks for confirmation while
' unsaved rows exist, and key handlers add Enter-to-next-field and F3–F5 shortcuts.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx
Partial Public Class frmyw_zcd
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree
    ''' <summary>
    ''' These parallel arrays hold the name, type, display flag and sort of each grid column,
    ''' indexed by column position. Declaring (100) gives 101 slots, indices 0 to 100.
    ''' </summary>
    Private DGVCOL_name(100) As String  '设置最多100个DataGridView的列
    Private DGVCOL_Type(100) As System.Type
    Private DGVCOL_DispFlag(100) As Boolean
    Private DGVCOL_Sort(100) As String
    Private Class_Dgv As New Class_SQLRD_DT_DGV '具有数据返回功能的类_SQLRD_DT_DGV
    Private SqlStr As String = "" '用于SQL语句
    Private Sp As New Class_SP   '存储过程操作


    Private Work_State_str As String = ""
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False '"是否为审核状态"
    Public Sou_Dj_ZF_Flag As Boolean = False '"是否为作废状态"

    ''' <summary>
    ''' Check_Qx_Flag defaults to True. Passing False skips every permission check below, so lbhjcb
    ''' keeps its designer visibility and is never passed to Proc_Disa_Look_DjJe_Label.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag = True Then
            ' Without the "转仓单_查看单据" permission the form is closed and the remaining checks are
            ' skipped.
            If Not Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_查看单据", True, "") Then
                Me.Close()
                Exit Sub
            End If
            ' lbhjcb is visible only when the "查看进货价" permission holds.
            Me.lbhjcb.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")

            Call Proc_Disa_Look_DjJe_Label(New System.Windows.Forms.Label() {Me.lbhjcb}) '"隐藏 查看订单价格"
        End If

    End Sub

    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' An empty Sou_djbh blanks the label whatever the flag. Otherwise True shows "已审核" and
            ' False shows "待审核". Clear_val empties Sou_djbh before setting this flag to False,
            ' which gives a blank label.
            If Me.Sou_djbh = "" Then
                Me.LbSh_State.Text = ""
            Else
                Me.LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag = True Then
                Me.LBZF_state.Text = "已作废"
            Else
                Me.LBZF_state.Text = ""
            End If
        End Set
    End Property

    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean

        ' The date picker is disabled in every mode when the date-change permission is missing,
        ' before the mode is examined.
        Work_State_str = _Work_State_str

        '=====================================================================
        '针对单据日期修改权限
        If Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            Me.DTPrq.Enabled = False
        End If

        ' Only the three listed modes change anything. Any other string leaves the form as it is
        ' and returns True.
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All() '"锁所有控件,禁止输入"
            Case "新增"
                ' New entry needs at least one of the two save permissions. With neither, a
                ' message is shown, the form closes and the function returns False.
                If Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_存为待审核单", False, "") = False And Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Set_Window_Work_State = False
                    Exit Function
                End If

            ' Editing a pending document without "转仓单_待审核单_更改" falls back to the same read-only
            ' lock used for viewing.
            Case "更改待审核单"
                If Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_待审核单_更改", False, "") = False Then
                    Call Lock_All() '"锁所有控件,禁止输入"
                End If

        End Select
        Set_Window_Work_State = True
    End Function


    Private Sub Lock_All()   '"锁所有控件,禁止输入"
        Me.txtscrwdh.Enabled = False
        Me.BtnSelect_djbh.Visible = False

        Me.cmbinck.Enabled = False
        Me.btnscrwd_in_zzqd.Visible = False

        Me.DGV.ReadOnly = True

        Me.DTPrq.Enabled = False
        Me.cmbck.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.cmbdjbz.Enabled = False
        Me.TxtDjbh.Enabled = False

        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False

        Me.cmbDj_State.Enabled = False
        Me.BtnSelect_yggh.Visible = False
        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False

        ' Even when locked, holders of "转仓单_存为正式单" keep the picture list working, with
        ' Work_db_flag set. For everyone else the picture label is hidden and the list disabled.
        If Mdl_相关函数_员工.OC_Check_Ygqx("转仓单_存为正式单", False, "") = False Then
            Me.lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            Me.UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = False Then Exit Sub
        ' The prompt appears only when the save button is both enabled and visible and the grid
        ' reports input in the "产品编号" column. Answering No cancels the close.
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            If Me.DGV.YwDjTable.Dgv_Have_Input_Flag(Me.DGV, "产品编号") Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub
    Private Sub frmyw_zcd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbck.KeyDown, cmbinck.KeyDown, cmbdjbz.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, CmbJsr.KeyDown, txtscrwdh.KeyDown
        ' Enter moves focus to the next tab-stop control, going forward through nested containers
        ' and wrapping at the end.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    Private Sub frmyw_zcd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case 114 'F3向上翻
                ' Each shortcut acts only when its button is visible and enabled, and calls the
                ' click handler directly with Nothing as the event args.
                If Me.BtnDj_Up.Visible And Me.BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case 115 'F4向下翻
                If Me.BtnDj_Down.Visible And Me.BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case 116 'F5查找单据
                If Me.btnfind_dj.Visible And Me.btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The system values for states and remarks are read before Clear_val fills the combo
        ' boxes.
        Call Mdl_填充.SysVal_read("单据状态")
        Call Mdl_填充.SysVal_read("业务单据的备注")
        Call Clear_val()

        Call MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, Me.panmenu)
    End Sub
    Private Sub Clear_val()
        ' The form is reset for a fresh document: the grid first, then a new number from
        ' GetORSet_New_Djbh, the current date and refilled combo boxes.
        Call Dgv_init()
        Sou_djbh = ""
        TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("转仓单", False, True)   '生成新的单据编号()

        DTPrq.Value = Now
        Mdl_填充.Fill_Ck(cmbck, "转仓单", False, True)
        Mdl_填充.Fill_Ck(cmbinck, "转仓单", False, True)
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        CmbJsr.Text = ""

        Lbgh.Text = Mdl_全局变量.OC_Curr_Gh '读取工号

        Call Re_Cmp_HjVal() '合计数据
        Mdl_填充.Fill_DjState(cmbDj_State, False)   '单据状态

        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        Mdl_填充.Fill_ALL_ywlx(cmbsendywlx, False)
        ' The send type defaults to the global value LOA_Str_sendmessage_Zcd, while the send
        ' remark starts empty.
        cmbsendywlx.Text = Mdl_全局变量.LOA_Str_sendmessage_Zcd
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
        Me.txtscrwdh.Text = ""

    End Sub

End Class
