' Sets up the sales-quote entry form and its item grid. Load calls Clear_val, which refills the
' header combos, takes a new document number and rebuilds the grid through Dgv_init. Dgv_init
' builds a 48-column DataTable, binds it through Class_Dgv, marks the editable columns, and
' applies defaults and column permissions. It ends with Set_Window_Work_State, so any locking
' comes after the grid has been made writable. Work_State_str decides whether Lock_All freezes the
' header and grid. Edited numeric cells become decimals in DGV_CellEndEdit, which recomputes that
' row and the totals.
Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the requested state and applies its permission rules. It returns False only in the
    ''' "新增" case when the user may save neither a pending nor a final document; in that case the
    ''' form is also closed. It is called again at the end of every Dgv_init, so a state set before
    ''' Load still takes effect once the grid exists.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Me.Work_State_str = _Work_State_str
        ' The document date can only be changed with this permission. This check runs in every
        ' state, including "查看", which locks the picker anyway.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Both save permissions are checked, and the form closes only when both are
                ' missing. Holding either one lets a new document be entered.
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为待审核单", False, "") = False And MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                '如果没有待审核则更改的权限，那么要锁住界面，不允许再更改
                If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_待审核单_更改", False, "") = False Then
                    Lock_All()
                End If
        End Select
        ' "查看" and any state string not listed here fall through to True without further checks.
        Return True
    End Function
    ''' <summary>
    ''' Makes the form read-only. It disables the header inputs, sets the whole grid ReadOnly and
    ''' hides BtnSave and BtnEdit. Hiding BtnSave also turns off the unsaved-rows prompt in
    ''' FormClosing, which only runs while BtnSave is visible.
    ''' </summary>
    Private Sub Lock_All()
        Uc_kh1.LockAll()
        DGV.ReadOnly = True

        DTPrq.Enabled = False
        DTPyxrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbxs_type.Enabled = False
        TxtDjbh.Enabled = False

        BtnSave.Visible = False
        BtnEdit.Visible = False

        TxtOther_ydsx.Enabled = False
        BtnRead_htfb.Visible = False

        cmbfkfs.Enabled = False
        cmbfzr.Enabled = False
        cmbjhfs.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        cmbDj_State.Enabled = False


        ' Even when the form is locked, users with final-save permission can still work with the
        ' attached pictures. Without that permission, the picture label is hidden and the list is
        ' disabled.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("销售报价_存为正式单", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If


    End Sub
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt runs only when Close_Window_Prompt_Flag is set and saving is still possible.
        ' A locked or view-only form closes without asking.
        If Close_Window_Prompt_Flag = True Then

            If BtnSave.Enabled And BtnSave.Visible = True Then
                ' Only the "产品编号" column counts as input, so rows holding just default values do
                ' not trigger the question.
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    ' Answering No sets e.Cancel, which keeps the form open. Answering Yes lets
                    ' the close go ahead and drops the rows.
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' F3, F4 and F5 act as shortcuts for the previous-document, next-document and find buttons.
    ''' With standard WinForms, a form gets key presses from a focused child control only when
    ''' KeyPreview is on.
    ''' </summary>
    Private Sub frmyw_cgdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' The button's own Visible and Enabled state is checked, so a shortcut cannot do
                ' anything the user could not click. The handler receives Nothing as its
                ' EventArgs, so it must not read its e parameter.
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
    ''' <summary>
    ''' Lets Enter move through the header fields like Tab does.
    ''' </summary>
    Private Sub DTPrq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPrq.KeyDown, DTPyxrq.KeyDown, _
    CmbJsr.KeyDown, TxtDjbh.KeyDown, cmbdjbz.KeyDown, cmbDj_State.KeyDown, _
    cmbxs_type.KeyDown, cmbjhfs.KeyDown, cmbfzr.KeyDown, cmbfkfs.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The arguments mean forward, tab stops only, nested controls included, and wrap
                ' to the first control after the last one.
                Me.SelectNextControl(sender, True, True, True, True)
        End Select
    End Sub
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clear_val must run before the menu tree is loaded because it builds the grid and applies
        ' the work state, which may close the form.
        Me.Clear_val()
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    ''' <summary>
    ''' Resets the form to a blank new document. Uc_kh1 is filled first because DGV_Default_Val,
    ''' reached through Dgv_init, reads the customer number from it. Each combo is refilled and then
    ''' given an empty Text, so nothing is preselected.
    ''' </summary>
    Private Sub Clear_val()
        Me.Uc_kh1.Fill_Val()
        Me.Uc_kh1.cmbkh.Text = ""

        Me.Dgv_init()

        Sou_djbh = ""
        ' Takes a fresh document number for "销售报价" each time the form is cleared. The meaning of
        ' the two Boolean flags is set by the called module.
        Me.TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("销售报价", False, True)
        Me.DTPrq.Value = Now()
        Me.DTPyxrq.Value = Now()
        Mdl_填充.Fill_Ywdjbz(Me.cmbdjbz)
        cmbdjbz.Text = ""
        Mdl_填充.Fill_xstype(Me.cmbxs_type, False)
        cmbxs_type.Text = ""
        Me.CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""
        Mdl_填充.Fill_Fhfs(Me.cmbjhfs)
        Mdl_填充.Fill_Yggh(Me.cmbfzr)
        cmbfzr.Text = ""
        Mdl_填充.Fill_Hkjsfs(Me.cmbfkfs)
        Mdl_填充.Fill_DjState(Me.cmbDj_State, False)

        Lbgh.Text = OC_Curr_Gh
        Me.Re_Cmp_HjVal()

        ' Clears the audit and void flags so that a reset form no longer carries the state of a
        ' previously shown document.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        Me.TxtOther_ydsx.Text = ""
        '-----
        Me.cmbsendywlx.Items.Clear()
        Mdl_填充.Fill_ALL_ywlx(Me.cmbsendywlx, False)
        ' Defaults the message target to the configured sales-quote value instead of leaving it
        ' empty.
        Me.cmbsendywlx.Text = LOA_Str_sendmessage_Xsbj
        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""

        Mdl_填充.Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""

        UC_ywdj_pic_list1.cls()
        Me.lbdispic_text()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch. Column names, types and display flags live in parallel
    ''' arrays indexed by n, which Class_Dgv reads through the two Get_ properties. Any exception is
    ''' reported in a message, and the Finally block still recomputes the totals.
    ''' </summary>
    Private Sub Dgv_init()
        Try

            Dim dt As New DataTable
            Dim n As Integer

            ' The arrays get 101 slots up front and are trimmed after filling. More than 101
            ' columns would raise an index error caught below.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            n = 0
            DGVCOL_name(n) = ("序号") : DGVCOL_Type(n) = GetType(Integer) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("产品编号") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("产品名称") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("规格型号") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("类别") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("单位") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            ' Quantity, price and amount columns are typed String. DGV_CellEndEdit replaces the
            ' typed text with the decimal that CmpGs returns.
            n += 1 : DGVCOL_name(n) = ("数量") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("单位2") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("单位2_换算") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("数量2") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("含税单价") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("含税金额") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""

            n += 1 : DGVCOL_name(n) = ("税率") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("折扣") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("不含税单价") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("不含税金额") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""

            n += 1 : DGVCOL_name(n) = ("备注") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("单品重量") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("重量小计") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""

            ' A False display flag keeps the column in the table but hidden. Cost and purchase
            ' prices are hidden this way and may be hidden again by Check_Qx.
            n += 1 : DGVCOL_name(n) = ("成本单价") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("成本金额") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("总库存数") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("库存下限") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("需求数") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("报损数") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("销售价") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("进货价") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最新销售客户") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最新销售单价") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最新销售日期") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("货架号") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""

            n += 1 : DGVCOL_name(n) = ("工艺1") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("工艺2") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("工艺3") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("工艺4") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("工艺5") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("产地") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("品牌") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("材质") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("其它属性") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = True : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最后进货价") : DGVCOL_Type(n) = GetType(Decimal) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("建档时间") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最后变更时间") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("最后进货时间") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("产品简介") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("图片路径") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("辅助编号1") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""
            n += 1 : DGVCOL_name(n) = ("辅助编号2") : DGVCOL_Type(n) = GetType(String) : DGVCOL_DispFlag(n) = False : DGVCOL_Sort(n) = ""


            ' n ends at 47 after 48 columns, so trimming to n makes GetUpperBound(0) equal the
            ' last column index.
            ReDim Preserve DGVCOL_name(n)
            ReDim Preserve DGVCOL_Type(n)
            ReDim Preserve DGVCOL_DispFlag(n)

            dt = New DataTable
            For i As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next

            ' Adds LOC_Int_Dgv_Row_Num empty rows numbered from 1. 折扣 starts at 1, matching the
            ' default set in DGV_Default_Val.
            For i As Integer = 1 To LOC_Int_Dgv_Row_Num
                Dim newrow As DataRow = dt.NewRow
                newrow("序号") = i
                newrow("折扣") = 1
                dt.Rows.Add(newrow)
            Next

            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            ' The table name combines the form and grid names, for example "frmyw_xsbj.DGV", so
            ' settings kept by Class_Dgv stay tied to this grid.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name

            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            Call Class_Dgv.OC_Dt_To_Dgv()

            ' The grid is made writable here, before Set_Window_Work_State runs. That order lets
            ' Lock_All set it back to ReadOnly when the state requires it.
            DGV.ReadOnly = False
            For i As Integer = 0 To DGV.Columns.Count - 1
                ' Header clicks cannot reorder rows, so the row order keeps following 序号.
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            For i As Integer = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i).Name
                    ' Only these columns accept input. Everything else, such as stock, weight and
                    ' cost, is filled by code.
                    Case "产品编号", "产品名称", _
                    "数量", "数量2", _
                    "备注", _
                    "不含税单价", "含税单价", _
                    "折扣", "税率", _
                    "不含税金额", "含税金额"

                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select

            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            DGV_Default_Val()
            Check_Qx()

            Re_Cmp_HjVal()
            ' The state is applied last so that locking overrides the editability set above.
            Me.Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbNewLine & ex.Message)
            ' Exit Sub inside Catch still runs the Finally block, so the totals are recomputed
            ' even after a failed build.
            Exit Sub
        Finally
            Me.Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the array itself rather than a copy, so Class_Dgv sees the trimmed array built in
    ''' Dgv_init.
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
    Private Sub Check_Qx()
        ' Applies the user's column permissions to the purchase and cost columns in the first
        ' array and to "总库存数" in the second.
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(Me.DGV, {"进货价", "最后进货价", "成本单价", "成本金额"}, {"总库存数"})

        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "销售报价")

        ' When this permission is held, prices and amounts are forbidden, so the total-amount
        ' labels are hidden as well.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Registers a default value for each editable numeric column plus 成本金额 and 重量小计. T_I starts at
    ''' -1, so the first entry lands at index 0; the 11 pairs leave T_I at 10, and both arrays are
    ''' trimmed to that length.
    ''' </summary>
    Private Sub DGV_Default_Val()

        Dim ColName() As String
        Dim ColVal() As String
        ReDim ColName(100)
        ReDim ColVal(100)
        Dim T_I As Integer = -1

        T_I += 1 : ColName(T_I) = "数量" : ColVal(T_I) = "0"
        T_I += 1 : ColName(T_I) = "数量2" : ColVal(T_I) = "0"
        T_I += 1 : ColName(T_I) = "备注" : ColVal(T_I) = ""

        T_I += 1 : ColName(T_I) = "成本金额" : ColVal(T_I) = "0"

        T_I += 1 : ColName(T_I) = "重量小计" : ColVal(T_I) = "0"

        T_I += 1 : ColName(T_I) = "不含税单价" : ColVal(T_I) = "0"
        T_I += 1 : ColName(T_I) = "含税单价" : ColVal(T_I) = "0"
        ' The default discount is 1 rather than 0, matching the initial rows.
        T_I += 1 : ColName(T_I) = "折扣" : ColVal(T_I) = "1"
        T_I += 1 : ColName(T_I) = "税率" : ColVal(T_I) = "0"
        T_I += 1 : ColName(T_I) = "不含税金额" : ColVal(T_I) = "0"
        T_I += 1 : ColName(T_I) = "含税金额" : ColVal(T_I) = "0"

        ReDim Preserve ColName(T_I)
        ReDim Preserve ColVal(T_I)

        DGV.YwDjTable.Set_Default_ColName_Val(ColName, ColVal)
        Me.DGV.YwDjTable.Ywlx = "销售报价"
        ' The customer number is read once here, when the grid is built.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_kh1.GetBh()


        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Turns an edited numeric cell into a decimal and recomputes its row. For example, an emptied
    ''' 数量 cell becomes 0, and a value above OC_Max_Val shows a warning and is also stored as 0.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try

            Select Case Me.DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                    Dim Str As String = ""
                    ' A DBNull cell is treated as an empty string, which leads to the value 0.
                    If IsDBNull(Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then Str = Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                    Dim decVal As Decimal = 0
                    If Str = "" Then
                        decVal = 0
                    Else
                        decVal = CmpGs(Str)
                        If decVal > MyVal.Mdl_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！") : decVal = 0
                        End If
                    End If

                    Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = decVal

                    ' The edited column's name is passed so that the row recalculation can tell
                    ' which value drove the change, such as a unit price versus an amount.
                    Call Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbNewLine & ex.Message)
            Exit Sub
        Finally
            ' Totals are recomputed in Finally, so they are refreshed even for columns outside the
            ' list and after an error.
            Me.Re_Cmp_HjVal()
        End Try
    End Sub


End Class
