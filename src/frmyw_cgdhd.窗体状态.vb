' Runs the form for a purchase arrival document (采购到货单): it checks permissions, resets every field
' to a blank new document and routes keys and closing through guards. The constructor can refuse
' to open the form when the user lacks view permission. Callers then use Set_Window_Work_State to
' pick a mode, which may lock all inputs through Lock_All. Load reads supplier categories, clears
' the fields and loads the left menu tree. Sou_djbh is shared state: the review label shows text
' only while it is non-blank.
Partial Public Class frmyw_cgdhd
    Inherits System.Windows.Forms.Form

    Dim UCLeftTree As New UC_LeftTree
    Dim Gys As New Class_GYS

    ''' <summary>
    ''' Each array has 101 slots (indexes 0 to 100), because VB array bounds give the upper index.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String

    Dim Class_Dgv As New Class_SQLRD_DT_DGV

    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    Dim Work_State_str As String = ""

    Dim Sou_djbh As String = "" '来自于生产任务单的操作,为此要记录单据编号，好操作上一张与下一张，
    Property Dj_Sh_Flag As Boolean '审核标记
        Get
            Return _Sh_Flag
        End Get
        Set(value As Boolean)
            _Sh_Flag = value
            ' With no source document number, the review label stays blank whatever the flag is.
            ' Set Sou_djbh before setting this property, or the label will not show the state.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
            End If


        End Set
    End Property
    Property Dj_ZF_Flag As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(value As Boolean)
            _ZF_Flag = value
            ' Unlike the review label, the void label does not depend on Sou_djbh.
            If _ZF_Flag = True Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' Passing False skips the view permission check entirely.
        If Check_Qx_Flag = False Then
            Exit Sub
        End If

        ' Without view permission the form closes inside the constructor, and construction stops
        ' early.
        If lanrinia.MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购到货单_查看单据", True, "") = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub


    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str

        ' The date lock applies in every mode, before the mode-specific rules below.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' The check uses And, so the form closes only when both save permissions are
                ' missing. It then returns False so the caller can stop.
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购到货单_存为待审核单", False, "") = False And MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购到货单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            ' Without edit permission, a pending document opens read-only. Any unlisted state
            ' leaves the controls as they are and returns True.
            Case "更改待审核单"
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购到货单_待审核单_更改", False, "") = False Then
                    Lock_All()
                End If

        End Select
        Return True
    End Function
    ''' <summary>
    ''' Disables the inputs and hides the save and edit buttons, so the closing prompt never fires
    ''' afterwards.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        Uc_Gys1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPjhrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbcg_type.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False

        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购到货单_存为正式单", False, "") = False Then　'如果没有保存的权限，则锁定项目文件目录
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When Close_Window_Prompt_Flag is False, the form closes with no confirmation.
        If Not (Close_Window_Prompt_Flag) Then
            Exit Sub
        End If

        ' The prompt appears only while saving is possible and the grid has a product number
        ' entered. Answering No cancels the close.
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", vbYesNo) = vbNo Then
                    e.Cancel = True
                    Exit Sub
                Else

                End If
            Else
            End If
        End If


    End Sub

    ''' <summary>
    ''' Enter moves focus forward and wraps at the end. F3, F4 and F5 call their button handlers
    ''' with Nothing, and only while that button is visible and enabled.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtscrwdh.KeyDown, cmbcg_type.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, cmbdjbz.KeyDown, DTPjhrq.KeyDown, cmbDj_State.KeyDown, CmbJsr.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then
                    BtnDj_Up_Click(Me, Nothing)

                End If
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then
                    BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled Then
                    btnfind_dj_Click(Me, Nothing)

                End If
        End Select
    End Sub

    Private Sub me_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Supplier categories are read before Clear_val fills the supplier control.
        SysVal_read("供应商类别")
        Clear_val()
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UCLeftTree, PanMenu)
    End Sub
    ''' <summary>
    ''' Each combo is filled first and then has its text blanked, so it has choices but nothing
    ''' selected. The document number comes from MyDJBH for a new arrival document.
    ''' </summary>
    Private Sub Clear_val()


        Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""
        Dgv_init()
        ' This is reset before Dj_Sh_Flag is set to False below, which leaves the review label
        ' empty.
        Sou_djbh = ""
        '填充单据编号
        TxtDjbh.Text = MyDJBH.GetORSet_New_Djbh("采购到货单", False, True)
        '填充日期
        DTPrq.Value = Now
        '填充接货日期
        DTPjhrq.Value = Now

        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""

        Fill_cgtype(cmbcg_type, False)
        cmbcg_type.Text = ""

        '审核人
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""

        txtscrwdh.Text = ""
        Lbgh.Text = OC_Curr_Gh
        ' Totals are recomputed after the grid has been reinitialised, so they reflect the empty
        ' grid.
        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Cgdhd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        UC_ywdj_pic_list1.cls()
        lbdispic_text()


    End Sub

End Class
