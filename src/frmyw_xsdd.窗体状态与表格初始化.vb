' Keeps a sales order entry window in a consistent state. It resets the header fields, rebuilds
' the item grid and applies a work mode that locks or unlocks controls according to permission
' checks. Load calls Clear_val, which calls Dgv_init, which calls Set_Window_Work_State with the
' stored Work_State_str, so a mode set before the form loads is applied again after every grid
' rebuild. Sou_djbh is shared state: while it is empty, the review-status label stays blank.
' Closing the window asks for confirmation when the save button is active and the grid holds
' product codes.
Option Explicit On
Imports System.Windows.Forms.DataVisualization.Charting
Imports Newtonsoft.Json
Imports LitJson
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.OpenXml4Net.OPC
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.Util.RegionUtil
Imports NPOI.SS.Util
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg
Imports lanrinia.MainWindow_Menu
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJ

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree
    Dim kh As New Class_Kh

    ''' <summary>
    ''' Parallel arrays, one slot per grid column, with room for 101 columns. Dgv_init fills them by
    ''' index and trims the name, type and display-flag arrays to the number of columns actually
    ''' defined.
    ''' </summary>
    Dim DGVCOL_name(100) As String, DGVCOL_Type(100) As Type, DGVCOL_DispFlag(100) As Boolean, DGVCOL_Sort(100) As String    '定义表头类型
    Dim Class_Dgv As New Class_SQLRD_DT_DGV()
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    ''' <summary>
    ''' Holds the last mode passed to Set_Window_Work_State, and Dgv_init applies it again. The
    ''' initial "" matches no Case, so for that value only the entry-date permission check runs.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' Empty means no existing order is loaded. The Dj_Sh_Flag setter reads it, so it must be
    ''' assigned before that flag is set.
    ''' </summary>
    Dim Sou_djbh As String = ""
    Dim Sou_Dj_Sh_Flag As Boolean = False
    Dim Sou_Dj_ZF_Flag As Boolean = False
    Friend wxxcx_in_djbh As String = ""
    Dim stop_fplx_autofill As Boolean = False

    ''' <summary>
    ''' Stores the review flag and refreshes LbSh_State. The label is blank while Sou_djbh is empty;
    ''' otherwise it shows 已审核 when the flag is True and 待审核 when it is False.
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
                LbSh_State.Text = CType(IIf(_Sh_Flag, "已审核", "待审核"), String)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores the void flag; LBZF_state shows 已作废 only while the flag is True and is blank
    ''' otherwise.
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
    ''' With the default True, the constructor requires the 销售订单_查看单据 permission and closes the form
    ''' when the check fails. Passing False skips both that check and the handling of the
    ''' total-amount label.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            If OC_Check_Ygqx("销售订单_查看单据", True, "") = False Then Me.Close() : Exit Sub
            ' Runs only on the permission-checked path and passes the total amount label lbhjje in
            ' a one-element array.
            Call Proc_Disa_Look_DjJe_Label(New Label() {lbhjje})
        End If
    End Sub

    ''' <summary>
    ''' Disables or hides every header input, the grid and the save and edit buttons, giving a
    ''' view-only window. The picture list stays usable only for users with the 销售订单_存为正式单
    ''' permission.
    ''' </summary>
    Private Sub Lock_All()
        Uc_kh1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPjhrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbxs_type.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        If OC_Check_Ygqx("销售订单_存为正式单", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If

        cmbdk_flag.Enabled = False
        Pandk.Enabled = False
        chkkp_flag.Enabled = False
        cmbfplx.Enabled = False

    End Sub

    ''' <summary>
    ''' Starts from the fully locked state, then opens the grid again with only the
    ''' actual-arrival-date and shipped-quantity columns editable. DGV.ReadOnly must be False,
    ''' otherwise the grid-level setting would override the per-column flags.
    ''' </summary>
    Private Sub Lock_Chg_SjDhRqAndYrkSL()
        Lock_All()

        BtnSave.Visible = True
        DGV.ReadOnly = False

        Dim Temp_Index_Int As Integer
        For Temp_Index_Int = 0 To DGV.Columns.Count - 1
            Select Case DGV.Columns(Temp_Index_Int).Name
                Case "实际到货日期", "已销售出库数", "已销售出库数2"
                    DGV.Columns(Temp_Index_Int).ReadOnly = False
                Case Else
                    DGV.Columns(Temp_Index_Int).ReadOnly = True
            End Select
        Next
        ' Called after the ReadOnly flags are final, so the edit colouring matches the columns
        ' that can really be edited.
        DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
    End Sub
    ''' <summary>
    ''' Records the mode and applies its locks. It returns False after closing the window when the
    ''' user lacks a required permission, and True otherwise, including for unknown modes.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Dim Temp_Bool As Boolean

        ' Runs for every mode, even an empty or unknown one, before the mode-specific rules.
        If OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then DTPrq.Enabled = False

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Blocks a new order only when the user has neither save permission; a user
                ' holding just 存为待审核单 passes.
                Temp_Bool = (OC_Check_Ygqx("销售订单_存为待审核单", False, "") = False) And (OC_Check_Ygqx("销售订单_存为正式单", False, "") = False)
                If Temp_Bool Then MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！") : Me.Close() : Return False
            Case "更改待审核单"
                ' Editing a pending order without permission falls back to the read-only layout
                ' instead of closing.
                If OC_Check_Ygqx("销售订单_待审核单_更改", False, "") = False Then Lock_All()
            Case "更改实际到货日期和已入库数量"
                ' The locks are applied before the permission check, so if the check fails the
                ' window is already locked when it closes.
                Lock_Chg_SjDhRqAndYrkSL()
                Temp_Bool = (OC_Check_Ygqx("销售订单_正式单_修改备注", False, "") = False)
                If Temp_Bool Then MsgBox("权限不够:您没有【正式单_修改备注】的权限！") : Me.Close() : Return False


        End Select
        Return True
    End Function

    ''' <summary>
    ''' Prompts only when the global prompt flag is on, the save button is both enabled and visible
    ''' (so not after Lock_All), and at least one row has a 产品编号 value. Answering No cancels the
    ''' close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag Then    '判断如果有未保存的数据，则要进行提示
            If (BtnSave.Enabled) And (BtnSave.Visible = True) Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    Else
                        Exit Sub
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the form and the header inputs. Enter moves focus forward through tab-stop
    ''' controls, including nested ones, and wraps around at the end. F3, F4 and F5 act only when
    ''' the matching button is visible and enabled, so the shortcuts follow the same lock state as
    ''' the buttons.
    ''' </summary>
    Private Sub frmyw_xsdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbxs_type.KeyDown, cmbdjbz.KeyDown, TxtDjbh.KeyDown, DTPrq.KeyDown, DTPjhrq.KeyDown, CmbJsr.KeyDown, cmbDj_State.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            Case Keys.F3
                ' The click handlers are called directly with Nothing as the event argument.
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Reads the 客户类别 system value before Clear_val, because the reset fills the customer controls.
    ''' The left tree panel is created after the reset.
    ''' </summary>
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SysVal_read("客户类别")
        Clear_val()
        '创建UCleftTree并将其加入到panmenu
        Call Load_UCleftTree(UClefttree, panmenu)
    End Sub
    ''' <summary>
    ''' Returns the form to a blank new order: the grid is rebuilt, a fresh number is fetched, the
    ''' dates are set to now, every combo is refilled and cleared, and all audit labels are emptied.
    ''' </summary>
    Private Sub Clear_val()
        lbalready_scrw.Visible = False
        lbalready_xsck.Visible = False

        Uc_kh1.Fill_Val()
        Uc_kh1.cmbkh.Text = ""

        Dgv_init()

        ' Cleared before Dj_Sh_Flag is assigned below, so the review-status label ends up blank
        ' rather than showing 待审核.
        Sou_djbh = ""

        TxtDjbh.Text = GetORSet_New_Djbh("销售订单", False, True)
        DTPrq.Value = Now
        DTPjhrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Fill_xstype(cmbxs_type, False)
        cmbxs_type.Text = ""
        Fill_fplx(cmbfplx)
        cmbfplx.Text = ""

        txtskzq.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh

        ' Totals are recomputed after the grid has been replaced by empty rows.
        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)
        ' Asks Ywdj_State_get_and_update for the state that applies to a newly added 销售订单.
        cmbDj_State.Text = Ywdj_State_get_and_update("销售订单", "", "newadd", Nothing, Nothing, Nothing, Nothing, Nothing, "", Nothing)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        '将业务类型的值填入
        Fill_ALL_ywlx(cmbsendywlx, False)  '将所有的业务类型进行填充
        cmbsendywlx.Text = LOA_Str_sendmessage_Xsdd  '将业务类型的默认值读取注册表并进行填入

        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""

        '将标志的信息填入
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

        UC_ywdj_pic_list1.cls()
        Call lbdispic_text()
        ' The payment list is rebuilt on every reset, so it always holds exactly two entries and
        ' defaults to 未到款.
        cmbdk_flag.Items.Clear()
        cmbdk_flag.Items.Add("已到款")
        cmbdk_flag.Items.Add("未到款")
        cmbdk_flag.Text = "未到款"
    End Sub
    ''' <summary>
    ''' Defines the columns in array order; the DataTable and the grid follow that order. It then
    ''' binds the table, sets which columns can be edited, applies defaults and permissions, and
    ''' finally applies the stored work mode again.
    ''' </summary>
    Private Sub Dgv_init()
        Dim I_Int As Integer, NewRow As DataRow

        Try
            Dim Dt As New DataTable

            '设置要显示的表格列名、类型
            ReDim DGVCOL_name(100) : ReDim DGVCOL_Type(100) : ReDim DGVCOL_DispFlag(100)
            ' Index 0 is the row number column; each following line increments I_Int before
            ' filling its slot.
            I_Int = 0
            DGVCOL_name(I_Int) = "序号" : DGVCOL_Type(I_Int) = GetType(Integer) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "产品编号" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "产品名称" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "规格型号" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "类别" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "单位" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            ' Quantity and price columns are typed String, while conversion, weight and stock
            ' columns are Decimal.
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "数量" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "单位2" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "单位2_换算" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "数量2" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "含税单价" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "含税金额" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "税率" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "折扣" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "不含税单价" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "不含税金额" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""


            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "备注" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "已销售出库数" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "已销售出库数2" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "要求到货日期" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "实际到货日期" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""


            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "单品重量" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "重量小计" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            ' A DispFlag of False keeps the column in the table but marks it hidden, through
            ' Get_DGVCOL_DispFlag.
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "成本单价" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "成本金额" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "总库存数" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "库存下限" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "需求数" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "报损数" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""


            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "销售价" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "进货价" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最新销售客户" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最新销售单价" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最新销售日期" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "货架号" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "工艺1" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "工艺2" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "工艺3" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "工艺4" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "工艺5" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""

            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "产地" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "品牌" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "材质" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "其它属性" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = True : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最后进货价" : DGVCOL_Type(I_Int) = GetType(Decimal) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "建档时间" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最后变更时间" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "最后进货时间" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "产品简介" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "图片路径" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "辅助编号1" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""
            I_Int = I_Int + 1 : DGVCOL_name(I_Int) = "辅助编号2" : DGVCOL_Type(I_Int) = GetType(String) : DGVCOL_DispFlag(I_Int) = False : DGVCOL_Sort(I_Int) = ""


            ' The last column, 辅助编号2, is at index 51, so the trimmed arrays hold 52 entries and
            ' GetUpperBound returns 51.
            ReDim Preserve DGVCOL_name(I_Int) : ReDim Preserve DGVCOL_Type(I_Int) : ReDim Preserve DGVCOL_DispFlag(I_Int)
            Dt = New DataTable
            For I_Int = 0 To DGVCOL_name.GetUpperBound(0)
                Dt.Columns.Add(DGVCOL_name(I_Int), DGVCOL_Type(I_Int))
            Next
            '给Datatable添加行
            For I_Int = 1 To LOC_Int_Dgv_Row_Num
                ' Every pre-created row gets its number (1 to LOC_Int_Dgv_Row_Num) and a 折扣 of 1.
                ' If the row count is below 1, the table starts empty.
                NewRow = Dt.NewRow
                NewRow("序号") = I_Int
                NewRow("折扣") = 1
                Dt.Rows.Add(NewRow)
            Next

            Class_Dgv.T_Add_NO = True : Class_Dgv.T_Dgv = DGV : Class_Dgv.T_Dt = Dt : Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing : Class_Dgv.T_Sumcol_hjcols = {} : Class_Dgv.T_Sumcol_Text = ""
            ' Joins the form's Name and the grid's Name with a dot to make the table identifier.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name

            Class_Dgv.T_DGVCOL_name = Me.Get_DGVCOL_Name : Class_Dgv.T_DGVCOL_DispFlag = Me.Get_DGVCOL_DispFlag

            ' The grid has its columns only after this binding, so the column loops below must
            ' come after it.
            Class_Dgv.OC_Dt_To_Dgv()


            ' Clears any grid-wide lock left by an earlier Lock_All, so the per-column ReadOnly
            ' flags below take effect.
            DGV.ReadOnly = False


            For I_Int = 0 To DGV.Columns.Count - 1
                ' Turns off header sorting, so the rows keep their 序号 order.
                DGV.Columns(I_Int).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            '将所有需要编辑的列设置为可编辑的
            For I_Int = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(I_Int).Name
                    ' Only these columns accept input; all others, including stock and history
                    ' columns, are read-only.
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "已销售出库数", "已销售出库数2", "要求到货日期", "实际到货日期"
                        DGV.Columns(I_Int).ReadOnly = False
                    Case Else
                        DGV.Columns(I_Int).ReadOnly = True
                End Select
            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            DGV_Default_Val()

            '检查权限
            Check_Qx()
            Re_Cmp_HjVal()

            '--------------------------------------
            '设置当前窗口录入的是查看还是增加 还是更改
            Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            ' Any exception stops the remaining setup steps and is reported in a message box.
            MessageBox.Show("表格初始化失败！" & vbNewLine & ex.Message)
        Finally
            ' Runs whether or not setup failed, so the totals always reflect whatever the grid
            ' holds.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the field array itself, an array reference, so the caller sees later ReDim results
    ''' only if it reads the property again.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property
End Class
