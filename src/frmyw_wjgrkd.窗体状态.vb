' Drives the entry form for an outsourced-processing receipt document (外加工入库单). The constructor
' checks view permission, and Set_Window_Work_State then locks or allows editing according to a
' mode string and further permission checks. The three flag properties keep the title and the
' audit, void and return labels in step with the document's state. On load, Clear_val resets every
' field for a new document. Closing asks for confirmation when unsaved grid rows exist.
Imports System.Management
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form

    Dim Gys As New Class_GYS
    Dim UClefttree As New UC_LeftTree
    ''' <summary>
    ''' These four arrays are declared with upper bound 100, so each holds 101 entries, indexes 0 to
    ''' 100.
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
    ''' Empty means no saved document is loaded; while it is empty, the Dj_Sh_Flag setter leaves the
    ''' audit label blank.
    ''' </summary>
    Dim Sou_djbh As String = ""
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    Dim Sou_Dj_TH_Flag As Boolean = False

    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            ' Without view permission the form closes inside the constructor, and Exit Sub also
            ' skips the label call below. The label call runs only when the check is requested.
            If (False = MyYgxx.OC_Check_Ygqx("外加工入库单_查看单据", True, "")) Then
                Me.Close()
                Exit Sub
            End If
            Proc_Disa_Look_DjJe_Label({lbhjcb, lbhjje})
        End If
    End Sub

    ''' <summary>
    ''' True switches the heading and the return label to the return wording, and False restores the
    ''' plain heading.
    ''' </summary>
    Public Property Dj_TH_Flag As Boolean
        Get
            Return _TH_Flag
        End Get
        Set(ByVal value As Boolean)
            _TH_Flag = value
            If _TH_Flag = False Then
                LBmain.Text = "外加工入库单"
                LbTh_State.Text = ""
            Else
                LBmain.Text = "外加工入库单_退货"
                LbTh_State.Text = "退货"
            End If

        End Set
    End Property

    Public Property Dj_Sh_Flag As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                ' With a loaded document, True shows approved and False shows pending approval.
                LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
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

        ' This applies in every mode, so even a new document keeps a fixed date without this
        ' permission.
        If Not MyYgxx.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"

                ' A new document needs at least one of the two save permissions. With neither, the
                ' form closes and returns False, so the caller should not continue.
                If (False = MyYgxx.OC_Check_Ygqx("外加工入库单_存为待审核单", False, "")) And
                    (False = MyYgxx.OC_Check_Ygqx("外加工入库单_存为正式单", False, "")) Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Lacking change permission makes this mode behave like view mode.
                If (False = MyYgxx.OC_Check_Ygqx("外加工入库单_待审核单_更改", False, "")) Then
                    Call Lock_All()

                End If
        End Select
        Return True
    End Function

    Private Sub Lock_All()
        Me.txtscrwdh.Enabled = False
        Me.BtnSelect_djbh.Visible = False
        Me.Uc_Gys1.LockAll()
        DGV.ReadOnly = True 'True 表格是否可以更改
        DTPrq.Enabled = False
        cmbck.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.cmbdjbz.Enabled = False
        Me.TxtDjbh.Enabled = False
        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        Me.BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' Even when everything else is locked, the picture list stays usable for users allowed to
        ' save formal documents.
        If Not MyYgxx.OC_Check_Ygqx("外加工入库单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only when the global flag is set, Save is usable (so the form is not
        ' locked) and some grid row has a product code.
        If (Close_Window_Prompt_Flag) Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", vbYesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control. F3, F4 and F5 fire their button handlers only while
    ''' that button is visible and enabled.
    ''' </summary>
    Private Sub frmyw_wjgrkd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbck.KeyDown, txtscrwdh.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then
                    BtnDj_Up_Click(Me, Nothing)
                End If

            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then
                    btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The system values are read before Clear_val, which fills the combo boxes for a blank
    ''' document.
    ''' </summary>
    Private Sub me_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call SysVal_read("供应商类别")
        Call Clear_val()
        Call Load_UCleftTree(UClefttree, panmenu)
    End Sub


    Private Sub Clear_val()
        Call Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""
        Dgv_init()
        ' This is cleared before Dj_Sh_Flag is set below, so the audit label ends up blank.
        Sou_djbh = ""
        TxtDjbh.Text = MyDJBH.GetORSet_New_Djbh("外加工入库单", False, True)
        DTPrq.Value = Now
        Call Fill_Ck(cmbck, "外加工入库单", False, True)
        Call Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Call CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        Call Re_Cmp_HjVal()
        Call Fill_DjState(cmbDj_State, False)
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        txtscrwdh.Text = ""
        Call Fill_ALL_ywlx(cmbsendywlx, False)
        ' The send business type starts from a preset value rather than empty.
        cmbsendywlx.Text = LOA_Str_sendmessage_Wjgrkd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Call Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        Call UC_ywdj_pic_list1.cls()
        Call lbdispic_text()
    End Sub


End Class
