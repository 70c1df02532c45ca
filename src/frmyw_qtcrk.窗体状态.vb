' Sets up and resets a WinForms form for the "其它入库" and "其它出库" stock documents. The constructor
' fixes the document type in DjYwlx and checks the view permission. Set_Window_Work_State then
' applies the rules for viewing, adding or editing. Load reads system values and fills the type
' combo before Clear_val resets every field. Sou_djbh is empty while the form holds an unsaved
' document, which decides what the review label shows. Lock_All is the shared way to make the form
' read-only.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.csharp.CSharpCodeProvider
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_qtcrk
    Inherits System.Windows.Forms.Form

#Region "新增对象变量"
    Private UClefttree As New UC_LeftTree

#End Region

    ''' <summary>
    ''' Parallel arrays meant to be read with the same index; each declares upper bound 100, so it
    ''' holds 101 entries, 0 to 100.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String


    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""

    Dim Sp As New Class_SP


#Region "变量区3窗体状态（新增，查看，更改，复制）"

    Dim Work_State_str As String = ""

    ''' <summary>
    ''' Cleared by Clear_val; while empty, the Dj_Sh_Flag setter blanks the review label instead of
    ''' showing a state.
    ''' </summary>
    Dim Sou_djbh As String = ""
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    Dim DjYwlx As String = ""

    ''' <summary>
    ''' DjYwlx must be set first because every permission key is built from it, e.g. "其它出库" +
    ''' "_查看单据". A denied view permission closes the form and exits before the price labels are
    ''' configured. With Check_Qx_Flag False no check runs.
    ''' </summary>
    Public Sub New(ByVal _DjYwlx As String, Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        DjYwlx = _DjYwlx

        ' Only one of the two type buttons is made visible; any other DjYwlx value shows neither.
        Select Case DjYwlx
            Case "其它出库"
                btncktype.Visible = True
            Case "其它入库"
                btnrktype.Visible = True
        End Select

        If Check_Qx_Flag Then
            If OC_Check_Ygqx(DjYwlx + "_查看单据", True, "") = False Then
                Me.Close()
                Exit Sub
            End If
            lbhjcb.Visible = OC_Check_Ygqx("查看进货价", False, "")
            Dim Je_Labels() As Label = {lbhjcb, lbhjje}
            Call Proc_Disa_Look_DjJe_Label(Je_Labels)
        End If
    End Sub

    ''' <summary>
    ''' The label depends on Sou_djbh at the moment of assignment, so Sou_djbh has to be set before
    ''' this flag is assigned.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The void label gets text only when the flag is True, and is blank otherwise.
    ''' </summary>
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

    ''' <summary>
    ''' Returns False only for "新增" when the user may save neither a pending nor a formal document.
    ''' Unknown state strings only get the date check and return True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        '制单日期是否允许更改
        If OC_Check_Ygqx("录入单据时制单日期允许更改") = False Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            Case "查看"
                Lock_All()

            Case "新增"
                ' And (not AndAlso) evaluates both permission checks even when the first one
                ' already passes.
                If OC_Check_Ygqx(DjYwlx + "_存为待审核单") = False And OC_Check_Ygqx(DjYwlx + "_存为正式单") = False Then '没有权限
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If

            ' Without edit permission a pending document opens read-only, the same as "查看".
            Case "更改待审核单"
                If OC_Check_Ygqx(DjYwlx + "_待审核单_更改") = False Then
                    Call Lock_All()
                End If
        End Select
        Return True

    End Function

    ''' <summary>
    ''' Disables input, hides the save, edit and picker buttons, and makes the grid read-only. The
    ''' picture list is disabled unless the user may save formal documents, in which case
    ''' Work_db_flag is set instead.
    ''' </summary>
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

        cmbcrktype.Enabled = False

        BtnSelect_yggh.Visible = False

        btncktype.Visible = False
        btnrktype.Visible = False

        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False

        If OC_Check_Ygqx(DjYwlx + "_存为正式单") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If

    End Sub
    ''' <summary>
    ''' Asks only when prompting is globally on, save is usable, and the grid has input in the
    ''' "产品编号" column; answering No cancels the close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True

                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region "回车跳转到下一个空间"
    ''' <summary>
    ''' Enter moves focus forward in tab order; the final True wraps from the last control back to
    ''' the first.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbjqr.KeyDown, cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbDj_State.KeyDown, cmbck.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown '默认情况
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The button handlers are called directly with Nothing as event args, and only when the button
    ''' is visible and enabled. The form sees these keys while a child has focus only if KeyPreview
    ''' is on.
    ''' </summary>
    Private Sub frmyw_qtcrk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then
                    Call BtnDj_Up_Click(Me, Nothing)
                End If
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then
                    Call BtnDj_down_Click(Me, Nothing)
                End If
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then
                    Call btnfind_dj_Click(Me, Nothing)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' System values are read before the combos that depend on them are filled; Clear_val then puts
    ''' the form into its blank new-document state.
    ''' </summary>
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SysVal_read("单据状态")
        Call SysVal_read("业务单据的备注")
        Select Case DjYwlx
            Case "其它入库"
                Call SysVal_read("其它入库业务类型")
                Call Mdl_填充.Fill_qtrktype(cmbcrktype, False)
            Case "其它出库"
                Call SysVal_read("其它出库业务类型")
                Call fill_qtcktype(cmbcrktype, False)
        End Select

        Call Clear_val()
        Call Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)

    End Sub

    ''' <summary>
    ''' Dgv_init runs first so that Re_Cmp_HjVal below totals an empty grid.
    ''' </summary>
    Private Sub Clear_val()
        Call Dgv_init()
        ' Cleared before Dj_Sh_Flag is set to False further down, so the review label ends up
        ' blank.
        Sou_djbh = ""
        TxtDjbh.Text = Mdl_单据编号.GetORSet_New_Djbh(DjYwlx, False, True)

        Select Case DjYwlx
            Case "其它入库"
                lbcrktype.Text = "入库类型:"
                lbckname.Text = "存放仓库:"
                lbobject.Text = "出库人:"

            Case "其它出库"
                lbcrktype.Text = "出库类型:"
                lbckname.Text = "出货仓库:"
                lbobject.Text = "接收人:"

        End Select


        LBmain.Text = DjYwlx
        Me.Text = LBmain.Text

        DTPrq.Value = [Now]
        Call Mdl_填充.Fill_Ck(cmbck, DjYwlx, False, True)
        Call Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        cmbjqr.Items.Clear()
        cmbjqr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        Call Re_Cmp_HjVal()
        Call fill_DjState(cmbDj_State)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        Call Mdl_填充.Fill_ALL_ywlx(cmbsendywlx, False)
        ' The send-type default depends on the document type.
        Select Case DjYwlx
            Case "其它出库"
                cmbsendywlx.Text = LOA_Str_sendmessage_Qtck
            Case "其它入库"
                cmbsendywlx.Text = LOA_Str_sendmessage_Qtrk
        End Select
        
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""


        '图片
        UC_ywdj_pic_list1.cls()
        lbdispic_text()

    End Sub


End Class
