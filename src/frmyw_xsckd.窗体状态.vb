' Implements a sales outbound document window. The constructor checks permissions before the form
' is used. Set_Window_Work_State then applies a working mode, sometimes by calling Lock_All to
' freeze the inputs. The Load handler resets every field through Clear_val. Three flag properties
' hold audit, void and return state and write matching text into status labels whenever they are
' set. Closing asks for confirmation while the document is still savable and the grid holds
' product rows. Enter, F3, F4 and F5 move focus or trigger the navigation and search buttons.
Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing False skips the view permission check and the call on the five total labels, but the
    ''' purchase price check below still runs.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '检查全局权限
        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_查看单据", True, "") Then
                ' When view permission is missing, the form is closed and the rest of the
                ' constructor is skipped.
                Me.Close()
                Exit Sub
            End If
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label({lbhjje, lbhjcb, lbhjsqje, lbhjxsml, lbhjmll})
        End If

        ' This check runs whatever Check_Qx_Flag is, so the cost panel is hidden for every user
        ' without the purchase price permission.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "") Then
            Me.Pancbinfo.Visible = False
        End If
    End Sub
#Region "窗体值"
    Dim UClefttree As UC_LeftTree = New UC_LeftTree
    Dim kh As Class_Kh = New Class_Kh

    ''' <summary>
    ''' Each of these four arrays is declared with upper bound 100, so it holds 101 entries, indices
    ''' 0 to 100.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    Dim Class_Dgv As Class_SQLRD_DT_DGV = New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As Class_SP = New Class_SP


    Dim Work_State_str As String = "" '“新增”,“从登记中引入”,“从未完结单据”,“更改待审核单”,“查看”

    Public Sou_djbh As String = "" '从另一单号中引入的单号
    Public Sou_Dj_Sh_Flag As Boolean = False '原始单据的审核状态
    Public Sou_Dj_ZF_Flag As Boolean = False '原始单据的作废状态
    Public Sou_Dj_TH_Flag As Boolean = False '原始单据的退货状态

    '从未完结单据中引入，存储未完结单据的编号
    Public wxxcx_in_djbh As String = ""

    Private stop_fplx_autofill As Boolean = False

    '窗体标志量：是否为退货。在窗体刚初始化与单据退货同时成立，其它情况时不成立
    Public Property Dj_TH_Flag() As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal value As Boolean)
            ' Setting the flag also switches the title and the return label between normal and
            ' return wording.
            _TH_Flag = value
            If Not _TH_Flag Then
                LBmain.Text = "销售出库单"
                Me.LbTh_State.Text = ""
            Else
                LBmain.Text = "销售出库单_退货"
                LbTh_State.Text = "退货"
            End If
        End Set
    End Property

    '窗体标志量：审核状态
    '当审核时设为True,反审核时设为false
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' While Sou_djbh is empty the audit label stays blank even if the flag is True.
            ' Clear_val sets Sou_djbh to "" before Dj_Sh_Flag = False for this reason, so the
            ' label is cleared.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If

        End Set
    End Property

    '窗体标志量：单据是否作废
    Public Property Dj_ZF_Flag() As Boolean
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
#End Region


    ''' <summary>
    ''' Returns False only in "新增" mode when both save permissions are missing, after closing the
    ''' form. "查看", "更改待审核单" and any other string return True. The date-change permission is checked
    ''' first, for every mode.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' The form closes only when both permissions are missing. Holding either one is
                ' enough to continue.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If

            Case "更改待审核单"
                ' Without edit permission, a pending document still opens, but read-only.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_待审核单_更改", False, "") Then
                    Call Lock_All()
                End If
        End Select

        Return True

    End Function
    ''' <summary>
    ''' Only disables or hides controls and never re-enables any of them.
    ''' </summary>
    Public Sub Lock_All()
        Me.txtscrwdh.Enabled = False
        Me.BtnSelect_djbh.Visible = False

        Me.Uc_kh1.LockAll()
        Me.DGV.ReadOnly = True
        Me.DTPrq.Enabled = False
        Me.cmbck.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.cmbdjbz.Enabled = False
        Me.cmbxs_type.Enabled = False
        Me.TxtDjbh.Enabled = False
        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False
        Me.cmbDj_State.Enabled = False
        Me.BtnSelect_yggh.Visible = False
        Me.cmbsendywlx.Enabled = False '生成消息的业务类型和备注不能改
        Me.cmbsendbz.Enabled = False
        ' Users with formal-save permission keep the picture list working with Work_db_flag set.
        ' For everyone else the list is disabled and its link label hidden.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售出库单_存为正式单", False, "") = False Then
            Me.lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            Me.UC_ywdj_pic_list1.Work_db_flag = True
        End If

        Me.cmbWL_gs.Enabled = False
        Me.txtWL_ydhm.Enabled = False

        Me.cmbdk_flag.Enabled = False
        Me.Pandk.Enabled = False

        Me.chkkp_flag.Enabled = False
        Me.cmbfplx.Enabled = False

        Me.DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub
    ''' <summary>
    ''' The prompt appears only when Close_Window_Prompt_Flag is set, the save button is both
    ''' enabled and visible, and the grid has input in the "产品编号" column. Answering No cancels the
    ''' close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag Then
            If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
                If Me.DGV.YwDjTable.Dgv_Have_Input_Flag(Me.DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Else

                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Shared handler for the form and its header controls. Enter moves to the next control in tab
    ''' order, wrapping at the end. F3, F4 and F5 call the click handlers directly with Nothing as
    ''' event args, but only if the button is visible and enabled.
    ''' </summary>
    Private Sub frmyw_xsckd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, _
                cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbck.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, cmbDj_State.KeyDown, txtscrwdh.KeyDown, cmbxs_type.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                If Me.BtnDj_Up.Visible And Me.BtnDj_Up.Enabled Then
                    Call BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If Me.BtnDj_Down.Visible And Me.BtnDj_Down.Enabled Then
                    Call BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If Me.btnfind_dj.Visible And Me.btnfind_dj.Enabled Then
                    Call btnfind_dj_Click(Me, Nothing)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Reads the customer category system values before Clear_val fills the controls, then loads
    ''' the left tree menu into panmenu.
    ''' </summary>
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Mdl_填充.SysVal_read("客户类别")
        Call Me.Clear_val()
        Call MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(Me.UClefttree, Me.panmenu)
    End Sub

    ''' <summary>
    ''' Resets the window to a blank new document. It takes a fresh number from the numbering
    ''' module, sets the date to now and refills every list. The flags are set through their
    ''' properties, so the status labels are cleared too.
    ''' </summary>
    Private Sub Clear_val()

        Me.Uc_kh1.Fill_Val()
        Me.Uc_kh1.cmbkh.Text = ""
        Call Me.Dgv_init()
        Me.Sou_djbh = ""

        '编号
        TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("销售出库单", False, True)

        Me.DTPrq.Value = Now

        '填充出库仓库表
        Mdl_填充.Fill_Ck(cmbck, "销售出库单", False, True)
        '单据备注
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        '清空单据备注
        cmbdjbz.Text = ""

        '销售类型
        Mdl_填充.Fill_xstype(cmbxs_type, False)
        '清空销售类型
        cmbxs_type.Text = ""
        '载入员工信息表的值
        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        '清空经手人
        CmbJsr.Text = ""

        Me.Lbgh.Text = OC_Curr_Gh

        '填充金额值与汇总
        Call Re_Cmp_HjVal()

        '单据状态
        Mdl_填充.Fill_DjState(cmbDj_State, False)

        '审核状态，作废状态
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Me.txtscrwdh.Text = ""
        Me.BtnSave.Enabled = True

        Mdl_填充.Fill_ALL_ywlx(cmbsendywlx, False)
        ' Unlike the other lists, the message business type gets a preset default instead of being
        ' blanked.
        cmbsendywlx.Text = LOA_Str_sendmessage_Xsckd

        Mdl_填充.Fill_fplx(cmbfplx)
        Me.cmbfplx.Text = ""
        Me.txtskzq.Text = ""

        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""

        Mdl_填充.Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""

        Me.UC_ywdj_pic_list1.cls()

        '链接图片label
        lbdispic_text()

        '付款信息
        Me.txtDK_yjrq.Text = ""
        '填充物流公司列表
        Mdl_填充.Fill_WLGS(cmbWL_gs)
        Me.txtWL_ydhm.Text = ""

        ' The items are cleared first so repeated calls do not add duplicate entries. Payment
        ' status then defaults to "未到款".
        cmbdk_flag.Items.Clear()
        cmbdk_flag.Items.Add("已到款")
        cmbdk_flag.Items.Add("未到款")
        cmbdk_flag.Text = "未到款"

    End Sub

End Class
