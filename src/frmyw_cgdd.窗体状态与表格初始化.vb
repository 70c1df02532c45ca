' Prepares the purchase-order form: it resets the header fields, builds the line-item grid, and
' applies a permission-checked work state that locks or reopens controls. Load reads the
' supplier-category setting and calls Clear_val. Clear_val calls Dgv_init, which builds the column
' arrays, binds a DataTable of blank rows through Class_Dgv and marks the editable columns.
' Dgv_init then hides priced columns and re-applies the stored Work_State_str, so any later
' Clear_val redoes the locking. Work_State_str, the DGVCOL_ arrays and the Class_Dgv settings are
' shared with the rest of the class.
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.Mdl_填充
Imports lanrinia.MyDJBH
Imports lanrinia.MySpgl_cpgg_
Imports lanrinia.MyDJCZ
Imports lanrinia.MyProg
Imports lanrinia.Mdl_全局变量
Imports lanrinia.MyCkreport
Imports lanrinia.MyFrmQuery
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu



Partial Public Class frmyw_cgdd
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stores the requested state in Work_State_str first, so a later grid rebuild in Dgv_init can
    ''' re-apply it. Returns False only when it has closed the form for lack of permission. Any
    ''' state text not listed below gets only the date check and returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' The permission to change the order date is checked in every state, so a user without it
        ' never edits DTPrq, even on a new order.
        If Not OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then
            DTPrq.Enabled = False
        End If

        Select Case _Work_State_str
            ' Read-only viewing: every input is locked and the save and edit buttons are hidden.
            Case "查看"
                Lock_All()
            Case "新增"
                ' Because both checks are negated and joined with And, the form closes only when
                ' the user has neither save permission; either one alone is enough to continue.
                If Not OC_Check_Ygqx("采购订单_存为待审核单", False, "") And Not OC_Check_Ygqx("采购订单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' Without edit permission a pending order still opens, but read-only, instead of
                ' closing.
                If Not OC_Check_Ygqx("采购订单_待审核单_更改", False, "") Then
                    Lock_All()
                End If
            Case "更改实际到货日期和已入库数量"
                ' Locking happens before the permission check, so the controls are already locked
                ' if the form is then closed.
                Lock_Chg_SjDhRqAndYrkSL()
                If Not OC_Check_Ygqx("采购订单_正式单_修改备注", False, "") Then
                    MsgBox("权限不够:您没有【正式单_修改备注】的权限！")
                    Me.Close()
                    Return False
                End If

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Disables or hides every header input, the selection buttons, the save and edit buttons, and
    ''' makes the whole grid read-only. The picture list is the exception: users with the 采购订单_存为正式单
    ''' permission keep it, with Work_db_flag set, while everyone else has it disabled and its label
    ''' hidden.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        BtnSelect_djbh.Visible = False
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
        btnscrwd_in_zzqd.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        If Not OC_Check_Ygqx("采购订单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub
    ''' <summary>
    ''' Starts from the fully locked form, then reopens only the save button and three grid columns.
    ''' For example, a column named 数量 ends read-only while 实际到货日期 becomes editable.
    ''' </summary>
    Private Sub Lock_Chg_SjDhRqAndYrkSL()
        Lock_All()
        BtnSave.Visible = True
        ' The grid-level ReadOnly must be switched off again after Lock_All, because while it is
        ' True the DataGridView treats every cell as read-only whatever the column flags say.
        DGV.ReadOnly = False
        For i As Integer = 0 To DGV.Columns.Count - 1
            Select Case DGV.Columns(i).Name
                Case "实际到货日期"
                    DGV.Columns(i).ReadOnly = False
                Case "已采购入库数"
                    DGV.Columns(i).ReadOnly = False
                Case "已采购入库数2"
                    DGV.Columns(i).ReadOnly = False
                Case Else
                    DGV.Columns(i).ReadOnly = True

            End Select
        Next
        ' Called after the column ReadOnly flags change, so the colouring it applies follows the
        ' final set of editable columns.
        DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
    End Sub
    ''' <summary>
    ''' Asks for confirmation only when all of these hold: prompting is turned on, the save button
    ''' is visible and enabled, and the grid has something entered in 产品编号. Answering No cancels the
    ''' close. In every other case the form closes without asking.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag Then
            If BtnSave.Enabled And BtnSave.Visible Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    Else


                    End If
                Else
                End If


            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus forward to the next control, going only through tab stops, into nested
    ''' containers and wrapping around. F3, F4 and F5 act like clicks on the previous, next and find
    ''' buttons, but only when that button is visible and enabled, so a locked or hidden button
    ''' cannot be triggered from the keyboard.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, TxtDjbh.KeyDown, cmbcg_type.KeyDown, cmbdjbz.KeyDown, _
 CmbJsr.KeyDown, txtscrwdh.KeyDown, cmbDj_State.KeyDown, DTPjhrq.KeyDown, DTPrq.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.SelectNextControl(sender, True, True, True, True)
            Case Keys.F3
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)

        End Select
    End Sub


    ''' <summary>
    ''' The supplier-category setting is read before Clear_val, which fills the supplier control.
    ''' The left menu tree is loaded last.
    ''' </summary>
    Private Sub me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SysVal_read("供应商类别")
        Clear_val()
        Load_UCleftTree(UCLeftTree, PanMenu)
    End Sub
    ''' <summary>
    ''' Resets the form to a blank new order. The grid is rebuilt before the totals and the state
    ''' box are set, and the picture list and its label are reset at the end.
    ''' </summary>
    Private Sub Clear_val()
        lbalready_cgrk.Visible = False
        lbalready_dh.Visible = False
        lbalready_ys.Visible = False
        Uc_Gys1.Fill_Val()
        Uc_Gys1.cmbgys.Text = ""
        ' Dgv_init also re-applies Work_State_str, so clearing the form keeps the current lock
        ' state.
        Dgv_init()
        Sou_djbh = ""
        ' A fresh order number is generated for each clear, and the source number Sou_djbh is
        ' emptied first.
        TxtDjbh.Text = GetORSet_New_Djbh("采购订单", False, True)
        DTPrq.Value = Now
        DTPjhrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Fill_cgtype(cmbcg_type, False)
        cmbcg_type.Text = ""

        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        ' Recomputes the totals over the freshly rebuilt, empty grid.
        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)
        ' The initial state text comes from Ywdj_State_get_and_update with the "newadd" action
        ' rather than from a fixed string.
        cmbDj_State.Text = Ywdj_State_get_and_update("采购订单", "", "newadd", Nothing, Nothing, Nothing, Nothing, Nothing, "", Nothing)
        ' A blank order starts as neither audited nor voided.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        txtscrwdh.Text = ""
        Fill_ALL_ywlx(cmbsendywlx, False)
        ' The default business type to notify is preselected from LOA_Str_sendmessage_Cgdd, while
        ' the other header boxes start empty.
        cmbsendywlx.Text = LOA_Str_sendmessage_Cgdd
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

    ''' <summary>
    ''' 数据列名
    ''' </summary>
    Private Sub Dgv_init()
        ' Any exception during the build is caught and reported in a message box, and the form
        ' stays open.
        Try
            Dim i As Integer
            Dim k As Integer
            Dim g As Integer
            Dim dt As DataTable = New DataTable
            ' Sized for up to 101 columns (indexes 0 to 100); defining a column past index 100
            ' would throw and land in the Catch. DGVCOL_Sort is not re-dimensioned here, only
            ' written.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            i = 0
            ' Each block defines one column: its name, data type, whether it is shown, and an
            ' empty sort key. The order of the blocks is the column order of the DataTable.
            DGVCOL_name(i) = "序号"
            DGVCOL_Type(i) = GetType(Integer)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产品编号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产品名称"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "规格型号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "类别"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单位"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            ' Quantity, price and amount columns are typed String, while weight, stock and cost
            ' columns are Decimal, so arithmetic on the String columns has to parse the text.
            DGVCOL_name(i) = "数量"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单位2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单位2_换算"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "数量2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "含税单价"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "含税金额"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "税率"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "折扣"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "不含税单价"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "不含税金额"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "备注"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "质检"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "到货数"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "验收合格数"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "验收不合格数"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "已采购入库数"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "已采购入库数2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "要求到货日期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "实际到货日期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单品重量"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "重量小计"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "成本单价"
            DGVCOL_Type(i) = GetType(decimal)
            ' DispFlag False hides the column: cost, sale price, process and archive fields are
            ' kept in the table but not shown.
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "成本金额"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "总库存数"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "库存下限"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "需求数"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "报损数"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "销售价"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "进货价"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最新采购供货商"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最新采购单价"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最新采购日期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "货架号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "工艺1"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺3"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺4"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺5"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产地"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "品牌"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "材质"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "其它属性"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后进货价"
            DGVCOL_Type(i) = GetType(decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "建档时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最后变更时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最后进货时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产品简介"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "图片路径"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "辅助编号1"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "辅助编号2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""
            ' After the last block i is 55, so the arrays are trimmed to 56 entries and the loop
            ' below adds exactly 56 columns.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)

            dt = New DataTable
            ' A repeated column name would make Columns.Add throw a DuplicateNameException, which
            ' the Catch reports.
            For g = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(g), DGVCOL_Type(g))
            Next


            ' Pre-creates LOC_Int_Dgv_Row_Num blank rows numbered 1, 2, 3 and so on. If the
            ' setting is zero or negative the loop does not run and the grid starts with no rows.
            For k = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num

                Dim dr As DataRow = dt.NewRow
                dr.Item("序号") = k
                ' 折扣 is a String column, so the default discount of 1 is stored as the text "1".
                dr.Item("折扣") = 1
                dt.Rows.Add(dr)
            Next
            ' Class_Dgv is configured field by field before OC_Dt_To_Dgv, which binds the table to
            ' DGV using these settings.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            ' The table key combines the form name and the grid name, for example
            ' "frmyw_cgdd.DGV".
            Class_Dgv.T_table_Name = Me.Name + "." + DGV.Name

            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            Class_Dgv.OC_Dt_To_Dgv()
            With DGV
                .ReadOnly = False
                ' Sorting is turned off on every column so the row order always follows the 序号
                ' numbering.
                For i = 0 To .Columns.Count - 1

                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                For i = 0 To .Columns.Count - 1

                    Select Case .Columns(i).Name
                        ' These are the only line fields the user can type into; every other
                        ' column is read-only. Lock_All and Lock_Chg_SjDhRqAndYrkSL narrow this
                        ' set later.
                        Case "产品编号", "产品名称", "数量", "数量2", "备注", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "已采购入库数", "已采购入库数2", "要求到货日期", "实际到货日期", "到货数", "验收合格数", "验收不合格数"
                            .Columns(i).ReadOnly = False
                        Case Else
                            .Columns(i).ReadOnly = True
                    End Select
                Next

                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            End With

            ' Order matters here. Defaults are filled first, then price columns are hidden by
            ' permission, totals are recomputed, and the work state is applied last so its locking
            ' overrides the editable flags set just above.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            ' On failure the grid may be only partly built, and the work state step above may not
            ' have run.
            MessageBox.Show("表格初始化失败！" + vbCrLf + ex.Message)
        Finally
            ' Totals are recomputed whether or not the build succeeded, so on success Re_Cmp_HjVal
            ' runs twice.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the array itself rather than a copy, so Class_Dgv and this form share the same
    ''' column-name array.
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
    ''' <summary>
    ''' Passes two column lists to Set_DGV_YgQx: the price and amount columns and the total-stock
    ''' column. It also applies the purchase-order rules for second-unit columns. When the user has
    ''' 禁看所有单价金额, it also hides the two total-amount labels.
    ''' </summary>
    Private Sub Check_Qx()
        Dim str() As String = {"进货价", "最后进货价", "成本单价", "成本金额", "含税单价", "含税金额", "税率", "折扣", "不含税单价", "不含税金额"}
        Dim str2() As String = {"总库存数"}
        Mdl_公共子程序.Set_DGV_YgQx(DGV, str, str2)
        Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购订单")
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
        End If
    End Sub


End Class
