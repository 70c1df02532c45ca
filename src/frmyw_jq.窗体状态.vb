' Runs the entry window for a borrow or lend stock document, whose business type string (借入, 借入还回,
' 借出 or 借出还回) sets the field captions and the permission keys checked. The constructor stores the
' type and checks view rights. Set_Window_Work_State then decides whether the form stays editable.
' On load, Clear_val resets the window to a blank new document with a fresh number. The audit and
' void properties keep their status labels in step with their flags. Sou_djbh is empty while the
' document is unsaved.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_jq
    Inherits System.Windows.Forms.Form

    Private UClefttree As New UC_LeftTree
    Private DGVCOL_name(100) As String
    Private DGVCOL_Type(100) As System.Type
    Private DGVCOL_DispFlag(100) As Boolean
    Private DGVCOL_Sort(100) As String
    Private Class_Dgv As New Class_SQLRD_DT_DGV

    Private SqlStr As String = ""
    Private Sp As New Class_SP()
    Private Work_State_str As String = ""
    Public Sou_djbh As String = ""

    Public Sou_Dj_Sh_Flag As Boolean = False
    Public Sou_Dj_ZF_Flag As Boolean = False
    Private DjYwlx As String = ""

    ''' <summary>
    ''' With Check_Qx_Flag False every permission check is skipped and lbhjcb keeps its designer
    ''' visibility. If the view check fails, the form closes and the cost label setup never runs.
    ''' </summary>
    Public Sub New(ByVal _DjYwlx As String, Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()

        DjYwlx = _DjYwlx

        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_查看单据", True, "") Then
                Close()
                Exit Sub
            End If
            lbhjcb.Visible = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")    '查看成本
            Proc_Disa_Look_DjJe_Label({lbhjcb})
        End If
    End Sub
    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(value As Boolean)
            _Sh_Flag = value
            ' An empty Sou_djbh blanks the audit label whatever the flag is, so Sou_djbh must be
            ' set before this property for the label to show.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = CStr(IIf(_Sh_Flag, "已审核", "待审核"))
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
    ''' <summary>
    ''' Returns False only for 新增 when the form is refused and closed. Locked or unknown states
    ''' still return True, and an unrecognised state string leaves every control editable. The date
    ''' picker is disabled by its own permission whatever the state.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Having either save permission is enough; only a user with neither is refused.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_存为待审核单", False, "") And Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Close()
                    Return False
                End If
            Case "更改待审核单"
                ' A user without edit rights for pending documents gets the same read-only view as
                ' 查看.
                If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_待审核单_更改", False, "") Then Lock_All()
        End Select
        Return True
    End Function
    Private Sub Lock_All()
        cmbjqr.Enabled = False
        btnselect_gys.Visible = False
        btnselect_kh.Visible = False
        btnselect_yg.Visible = False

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

        ' Even in read-only mode, the picture list stays active for users who may save final
        ' documents, with Work_db_flag set to True.
        If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx(DjYwlx & "_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the global prompt flag is on, the save button is visible and
    ''' enabled, and the grid has input in the 产品编号 column. Answering No cancels the close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then e.Cancel = True : Exit Sub
                Else

                End If
            Else

            End If
        Else

        End If

    End Sub
#Region "快捷键-进订单数据-上一张-下一张-查询数据"
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbjqr.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown
        ' Enter moves focus to the next tab stop, wrapping past the last control.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
    End Sub
    Private Sub frmyw_jq_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' The shortcut handlers are called with Nothing as their event arguments, and only
                ' while the matching button is visible and enabled.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then
                    '下一条
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                '查询
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub
#End Region
#Region "加载时候的填充"
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")

        Call Clear_val()
        Load_UCleftTree(UClefttree, panmenu)
    End Sub

    Private Sub Clear_val()
        Dgv_init()

        Sou_djbh = ""

        ' Fills in a new document number for the current business type.
        TxtDjbh.Text = GetORSet_New_Djbh(DjYwlx, False, True)

        ' For 借出 the warehouse caption becomes 出货仓库: and the counterparty caption becomes 借取人:.
        ' Any other type leaves both captions as designed.
        Select Case DjYwlx
            Case "借入"
                lbckname.Text = "存放仓库:" : lbjqr.Text = "出借人:"
            Case "借入还回"
                lbckname.Text = "出货仓库:" : lbjqr.Text = "出借人:"
            Case "借出"
                lbckname.Text = "出货仓库:" : lbjqr.Text = "借取人:"
            Case "借出还回"
                lbckname.Text = "存放仓库:" : lbjqr.Text = "借取人:"
        End Select

        LBmain.Text = DjYwlx
        Text = LBmain.Text
        DTPrq.Value = Now()

        Fill_Ck(cmbck, DjYwlx, False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""

        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""

        ' The counterparty list is emptied here and is not refilled in this method.
        cmbjqr.Items.Clear()
        cmbjqr.Text = ""

        Lbgh.Text = OC_Curr_Gh

        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)

        ' Goes through the properties rather than the fields so the labels refresh. Because
        ' Sou_djbh was cleared above, the audit label ends up blank.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        '========图片========
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
        '图片 end
    End Sub

#End Region


End Class
