' Drives the header state of a material-issue document form: three flag properties keep their
' status labels in step with the stored booleans, and Set_Window_Work_State turns a work-state
' string plus permission checks into enabled, disabled or hidden controls, falling back on
' Lock_All for read-only use. The constructor checks the viewing permission first, closing the
' form if it fails. Load then reads system values and resets the form. Closing asks for
' confirmation only while saving is still possible and the grid holds product input.
Imports System.Data.SqlClient

Imports System.Drawing.Printing  'needed for StandardPaperSize used in excel print
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_llckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When Check_Qx_Flag is False, both the viewing check and the price-label visibility rule are
    ''' skipped. When the viewing check fails, the form closes and the label setup below never runs.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        '一般调用【领料出库单_查看单据】权限
        If Check_Qx_Flag = True Then
            If OC_Check_Ygqx("领料出库单_查看单据", True) = False Then
                Me.Close()
                Exit Sub
            End If
            lbhjcb.Visible = OC_Check_Ygqx("查看进货价")
            Proc_Disa_Look_DjJe_Label(New Label() {lbhjcb})
        End If
    End Sub
    '是否为退货单
    Property Dj_TH_Flag() As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal value As Boolean)
            _TH_Flag = value
            If _TH_Flag Then
                LBmain.Text = "领料出库单_退货"
                LbTh_State.Text = "退货"
            Else
                LBmain.Text = "领料出库单"
                LbTh_State.Text = ""
            End If
        End Set
    End Property
    '是否被审核
    Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' The audit label stays blank while sou_djbh is empty (VB names ignore case), so the
            ' source number must be assigned before this flag for the label to show.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property
    '是否已被作废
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
    '界面的〖工作状态〗--查看、新增、更改待审核单、更改复审单
    Dim Work_State_str As String = ""

    Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Dim Lock_Flag As Boolean

        Work_State_str = _Work_State_str
        ' This runs before the state switch, so the date picker is disabled in every work state
        ' when this permission is missing.
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False) = False Then
            DTPrq.Enabled = False
        End If
        Select Case Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                '新增时存在4个权限：
                '1、存为待审核单
                '2、存为正式单
                '3、按比例计件存为正式单--生产计件工资时用到
                '4、向计件工资中增加一笔新的记录--生产计件工资时用到
                Lock_Flag = (OC_Check_Ygqx("领料出库单_存为待审核单", False) = False) And (OC_Check_Ygqx("领料出库单_存为正式单", False) = False)
                ' Lock_Flag is True only when both save checks fail. A user holding just one of
                ' the two permissions passes.
                If Lock_Flag = True Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    ' This is the only path that returns False. Any other string, including one
                    ' with no matching Case, returns True after just the date rule.
                    Set_Window_Work_State = False
                    Exit Function
                End If
            Case "更改待审核单"
                If OC_Check_Ygqx("领料出库单_待审核单_更改", False) = False Then
                    Call Lock_All()
                End If
        End Select
        Set_Window_Work_State = True
    End Function

    '锁定所有窗口，只允许【查看】单据，不允许更改
    Sub Lock_All()
        txtscrwdh.Enabled = False ' 生产任务单号
        BtnSelect_djbh.Visible = False '单据编号
        cmbllr.Enabled = False
        cmbgx.Enabled = False
        DGV.ReadOnly = True '明细中的DGV
        DTPrq.Enabled = False '制单日期
        cmbck.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False '备注
        TxtDjbh.Enabled = False '单据编号
        BtnSave.Visible = False '保存按钮不可点击
        BtnEdit.Visible = False '更改按钮不可点击
        cmbDj_State.Enabled = False
        BtnSelect_yggh_jsr.Visible = False
        BtnSelect_yggh_llr.Visible = False
        btnscrwd_in_zzqd.Visible = False

        '送货相关信息,送货标识、送货业务类型和送货备注
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False

        ' Even in locked mode, the picture list stays usable, with Work_db_flag set, for users who
        ' hold the permission to save a formal document.
        If OC_Check_Ygqx("领料出库单_存为正式单") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    '关闭窗口前询问是否需要关闭窗口
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = True Then
            ' Lock_All hides BtnSave, so read-only windows close without asking.
            If BtnSave.Enabled = True And BtnSave.Visible = True Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmyw_llckd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtscrwdh.KeyDown, cmbck.KeyDown, cmbdjbz.KeyDown, cmbDj_State.KeyDown, CmbJsr.KeyDown, cmbllr.KeyDown, cmbgx.KeyDown, DTPrq.KeyDown, TxtDjbh.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next tab stop, including nested controls, and wraps from
            ' the last stop to the first.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' A form-level KeyDown sees keys typed in child controls only when KeyPreview is on. Each
    ''' shortcut fires only if its button is visible and enabled, and it passes Nothing as the event
    ''' args.
    ''' </summary>
    Private Sub frmyw_llckd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then
                    BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '装载【业务单据的备注】 系统参数
        Call SysVal_read("单据状态")
        Call SysVal_read("业务单据的备注")
        ' Clear_val runs after the two system values are read, and the tree is loaded into panmenu
        ' last.
        Call Clear_val()
        Call Load_UCleftTree(UClefttree, panmenu)
    End Sub

    Dim UClefttree As New UC_LeftTree
#Region "定义查询的table的column name 与column type"
    '定义查询的table的column name与column type
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
#End Region
#Region "定义查询的 datagridview 所需变量与function"
    '定义查询的 datagridview 所需变量与function
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
#End Region
#Region "公共变量"
    '公共变量
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
#End Region
#Region "窗口内子程序与Function"
    '窗口内子程序与Function
    '生产领料单 或 采购订单-2各窗口调用本窗口时，可能传入的主表的 单据编号
    Dim sou_djbh As String = ""

    ''' <summary>
    ''' These hold the source document's audit, void and return states alongside sou_djbh.
    ''' </summary>
    Dim Sou_Dj_Sh_Flag As Boolean = False '单据审核状态
    Dim Sou_Dj_ZF_Flag As Boolean = False '单据作废状态
    Dim Sou_Dj_TH_Flag As Boolean = False '单据退货状态

    '生产任务单  //生产领料单传入的变量
    Public wxxcx_in_djbh As String = ""
#End Region

End Class
