' Runs the purchase-contract entry window: it resets the header fields, builds and binds the
' line-item grid, and then locks or enables controls according to a work-state string and the
' user's permission checks. On load, control flows me_Load → Clear_val → Dgv_init, and Dgv_init
' ends by calling Set_Window_Work_State, which may call Lock_All. Work_State_str must be set
' before the grid is built, because Dgv_init reapplies it. The DGVCOL_* arrays hold the column
' layout and are read back through the two Get_ properties by Class_Dgv. Key handlers give
' Enter-to-next-field and F3/F4/F5 shortcuts, and closing asks for confirmation once rows have
' been entered.
Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

#Region "变量定义"

#End Region

#Region "窗体相关"

    ''' <summary>
    ''' * 根据窗体工况设置相应的显示
    ''' </summary>
    ''' <param name="_Work_State_str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' The state is stored before any check so that a later Dgv_init can reapply it. The date
        ' lock below runs for every state, including ones that match no Case and simply return
        ' True.
        Work_State_str = _Work_State_str
        If MyYgxx.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            '如果没有修改制单日期的，设置为false
            Me.DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            ' View mode locks every editable control and hides the save and edit buttons, whatever
            ' permissions the user holds.
            Case "查看" '查看单据
                Lock_All()
            Case "新增"
                '工作状态为新增
                If MyYgxx.OC_Check_Ygqx("采购合同_存为待审核单", False, "") = False And MyYgxx.OC_Check_Ygqx("采购合同_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！", MsgBoxStyle.OkOnly)
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' An editor without the change permission can still open a pending document, but
                ' it comes up fully locked, the same as view mode.
                If MyYgxx.OC_Check_Ygqx("采购合同_待审核单_更改", False, "") = False Then Lock_All()
        End Select
        Return True
    End Function
    ''' <summary>
    ''' * 锁定窗体所有
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Lock_All()
        ' Locks the supplier control and makes the whole grid read-only. This overrides the
        ' per-column ReadOnly flags that Dgv_init set.
        Me.Uc_Gys1.LockAll()
        Me.DGV.ReadOnly = True
        Me.DTPrq.Enabled = False
        Me.DTPyxrq.Enabled = False
        Me.DTPjhrq.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.BtnSelect_yggh.Visible = False
        Me.cmbdjbz.Enabled = False
        Me.cmbcg_type.Enabled = False

        Me.TxtDjbh.Enabled = False
        ' Hiding Save also turns off the close prompt in FormClosing, which only asks while Save
        ' is visible and enabled.
        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False
        Me.cmbDj_State.Enabled = False
        Me.TxtOther_ydsx.Enabled = False
        Me.BtnRead_htfb.Visible = False
        Me.txtQDDD.Enabled = False
        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False
        '图片
        If MyYgxx.OC_Check_Ygqx("采购合同_存为正式单", False, "") = False Then
            Me.lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            Me.UC_ywdj_pic_list1.Work_db_flag = True
        End If

    End Sub
    ''' <summary>
    ''' * 关闭窗体时，弹出提醒
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmkcdb_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Three conditions must all hold before the user is asked: the global prompt flag is on,
        ' Save is enabled and visible, and the grid has something entered in the 产品编号 column. If
        ' any one fails, or the user answers Yes, the close goes ahead.
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
                If Me.DGV.YwDjTable.Dgv_Have_Input_Flag(Me.DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    Else

                    End If
                Else

                End If
            Else

            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' * 窗体上控件的enter事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDjbh.KeyDown, CmbJsr.KeyDown, DTPyxrq.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown, txtQDDD.KeyDown, cmbDj_State.KeyDown, DTPjhrq.KeyDown, cmbcg_type.KeyDown
        ' SelectNextControl moves forward through the tab order, visiting only tab stops, looking
        ' into nested containers and wrapping to the first control after the last one. Enter
        ' therefore acts like Tab in these header fields.
        If e.KeyCode = Keys.Return Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    ''' <summary>
    ''' The form only sees these keys while focus sits in a child control if KeyPreview is on. Each
    ''' shortcut fires only when its button is both visible and enabled, so a locked or hidden
    ''' button cannot be reached through the keyboard. The handlers are called with Nothing as their
    ''' EventArgs.
    ''' </summary>
    Private Sub frmyw_cght_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If Me.BtnDj_Up.Visible And Me.BtnDj_Up.Enabled Then Me.BtnDj_Up_Click(Me, Nothing) '上一单
            Case Keys.F4
                If Me.BtnDj_Down.Visible And Me.BtnDj_Down.Enabled Then Me.BtnDj_down_Click(Me, Nothing) '下一单
            Case Keys.F5
                If Me.btnfind_dj.Visible And Me.btnfind_dj.Enabled Then Me.btnfind_dj_Click(Me, Nothing) '查询
            Case Else

        End Select
    End Sub
#End Region

    Private Sub me_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The supplier-category system values are read before Clear_val, which fills the supplier
        ' control.
        Mdl_填充.SysVal_read("供应商类别")
        Me.Clear_val()

        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(Me.UCLeftTree, Me.panmenu)
    End Sub
    ''' <summary>
    ''' * 清除窗体值，重新初始化窗体
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Clear_val()
        Me.Uc_Gys1.Fill_Val()
        Me.Uc_Gys1.cmbgys.Text = ""
        ' Dgv_init reapplies Work_State_str at its end, so locking and the permission-based form
        ' close can already happen here, before the rest of the fields are reset. The Boolean it
        ' returns is not used.
        Me.Dgv_init()
        ' Clearing Sou_djbh separates this fresh document from any document loaded earlier.
        Sou_djbh = ""
        ' The document number comes from the numbering helper for the 采购合同 type, called with the
        ' flags False, True.
        Me.TxtDjbh.Text = MyDJBH.GetORSet_New_Djbh("采购合同", False, True)
        Me.DTPrq.Value = Now
        Me.DTPyxrq.Value = Now
        Me.DTPjhrq.Value = Now
        Fill_DjState(Me.cmbDj_State, False)
        Fill_Ywdjbz(Me.cmbdjbz) '业务单据备注

        Me.cmbdjbz.Text = ""
        Fill_cgtype(Me.cmbcg_type, False)
        Me.cmbcg_type.Text = "" '采购类型

        Me.CmbJsr.Fill_Val(SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""
        Me.txtQDDD.Text = ""
        Me.Lbgh.Text = OC_Curr_Gh
        Re_Cmp_HjVal()

        ' Both the audit flag and the void flag are reset, and the audit, void and state-date
        ' labels below are blanked to match.
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Me.TxtOther_ydsx.Text = ""
        Fill_ALL_ywlx(Me.cmbsendywlx, False)
        ' The outgoing-message business type defaults to the value configured for purchase
        ' contracts, not to an empty string.
        Me.cmbsendywlx.Text = LOA_Str_sendmessage_Cght

        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""

        Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""

        Me.UC_ywdj_pic_list1.cls()
        ' The picture list is cleared before its label is refreshed, so the label reflects an
        ' empty list.
        lbdispic_text()
    End Sub
    ''' <summary>
    ''' * 窗体表格初始化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Dgv_init()
        Try
            Dim iii As Integer
            ' Each array gets 101 slots (0..100) as a working buffer. iii always holds the index
            ' of the last column written, and the arrays are trimmed to it at the end.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            iii = 0

            DGVCOL_name(iii) = "序号"
            ' Only 序号 is an Integer column. Quantities, prices and amounts below are String
            ' columns, so their values are stored as text; the weights, costs and stock figures
            ' are Decimal.
            DGVCOL_Type(iii) = GetType(Integer)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "产品编号"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "产品名称"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "规格型号"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "类别"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "单位"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "数量"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "单位2"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "单位2_换算"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "数量2"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "含税单价"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "含税金额"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "税率"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "折扣"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "不含税单价"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "不含税金额"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "备注"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "要求到货日期"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "质检"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "单品重量"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "重量小计"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "成本单价"
            DGVCOL_Type(iii) = GetType(Decimal)
            ' A display flag of False keeps the column in the table but hides it in the grid. The
            ' cost, sales-price and purchase-price columns, the 工艺 columns and the audit-time
            ' columns are bound this way.
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "成本金额"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "总库存数"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "库存下限"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "需求数"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "报损数"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "销售价"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "进货价"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "最新采购供货商"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "最新采购单价"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "最新采购日期"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "货架号"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "工艺1"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "工艺2"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "工艺3"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "工艺4"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "工艺5"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "产地"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "品牌"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "材质"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "其它属性"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = True
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "最后进货价"
            DGVCOL_Type(iii) = GetType(Decimal)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "建档时间"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""


            iii = iii + 1
            DGVCOL_name(iii) = "最后变更时间"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "最后进货时间"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "产品简介"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "图片路径"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "辅助编号1"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            iii = iii + 1
            DGVCOL_name(iii) = "辅助编号2"
            DGVCOL_Type(iii) = GetType(String)
            DGVCOL_DispFlag(iii) = False
            DGVCOL_Sort(iii) = ""

            ' 50 columns are defined, at indexes 0 to 49, so iii ends at 49 and each array keeps
            ' exactly 50 entries. A column added above needs its name, type and flag set at the
            ' same index, or the three arrays no longer line up.
            ReDim Preserve DGVCOL_name(iii)
            ReDim Preserve DGVCOL_Type(iii)
            ReDim Preserve DGVCOL_DispFlag(iii)

            '绑定表格
            Dim dt As New DataTable()
            Dim i As Integer
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                ' The DataTable columns take their names and types from the arrays in index order,
                ' so the grid's column order is the order of the definitions above.
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next

            'dt设置行数
            Dim tmp_t As New Integer
            ' Creates LOC_Int_Dgv_Row_Num blank rows, numbered from 1; a value of 0 or less
            ' creates none. 折扣 starts at 1, which the String column stores as the text "1".
            For tmp_t = 1 To LOC_Int_Dgv_Row_Num
                Dim new_row1 As DataRow = dt.NewRow()
                new_row1.Item("序号") = tmp_t
                new_row1.Item("折扣") = 1
                dt.Rows.Add(new_row1)
            Next


            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = Me.DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            ' Joins the form name and the grid name into a key, for example "frmyw_cght.DGV" for a
            ' form of that name and the DGV grid.
            Class_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            ' The Class_Dgv helper gets the column names and display flags through the properties
            ' below, so the arrays must be trimmed before this point.
            Class_Dgv.T_DGVCOL_name = Me.Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Me.Get_DGVCOL_DispFlag
            ' The table is bound to the grid only after every Class_Dgv setting above has been
            ' filled in.
            Class_Dgv.OC_Dt_To_Dgv()

            ' The grid is made writable as a whole so that the per-column ReadOnly flags below
            ' decide what can be edited. Lock_All may set it read-only again when the work state
            ' is reapplied at the end.
            Me.DGV.ReadOnly = False
            '表格的列的是否允许排序
            '表格中所有列，全部设置为禁止排序，防止用户排序
            For i = 0 To Me.DGV.Columns.Count - 1
                ' Sorting is turned off on every column, so rows keep their 序号 order.
                Me.DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            '设置某些列可编辑
            For i = 0 To Me.DGV.Columns.Count - 1
                ' The editable columns are product number and name, both quantities, the remark,
                ' the six price, tax and discount columns, and the required delivery date. All
                ' other columns, 序号 among them, are read-only.
                Select Case Me.DGV.Columns(i).Name
                    Case "产品编号", "产品名称"
                        Me.DGV.Columns(i).ReadOnly = False
                    Case "数量", "数量2"
                        Me.DGV.Columns(i).ReadOnly = False
                    Case "备注"
                        Me.DGV.Columns(i).ReadOnly = False
                    Case "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                        Me.DGV.Columns(i).ReadOnly = False
                    Case "要求到货日期"
                        Me.DGV.Columns(i).ReadOnly = False
                    Case Else
                        Me.DGV.Columns(i).ReadOnly = True

                End Select
            Next
            '设置列的背景颜色
            Me.DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(Me.DGV)

            '设置表格的默认值
            Me.DGV_Default_Val()
            '权限控制
            Me.Check_Qx()

            Me.Re_Cmp_HjVal()

            '--------------------------------
            '设置窗体工作状态
            '---------------------------------
            Me.Set_Window_Work_State(Work_State_str)
            '-------------------------------

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbNewLine & ex.Message)
        Finally
            ' Totals are recomputed even when initialization failed. On success they are computed
            ' again here, after the call above and the one inside DGV_Default_Val.
            Me.Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' * 获取窗体的所有列名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            ' Returns the form's own array, not a copy, so a change made by the caller alters the
            ' layout Dgv_init built.
            Return Me.DGVCOL_name
        End Get
    End Property
    ''' <summary>
    ''' * 获取窗体的列是否显示
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            ' Returns the same array Dgv_init filled; index i gives the display flag of the column
            ' named at index i of Get_DGVCOL_Name.
            Return Me.DGVCOL_DispFlag
        End Get
    End Property
    ''' <summary>
    ''' * 检查员工的权限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Check_Qx()
        '设置一些特殊的列的显示
        Dim not_qxcols() As String = New String() {"进货价", "最后进货价", "成本单价", "成本金额", "含税单价", "含税金额", "税率", "折扣", "不含税单价", "不含税金额"}
        Dim not_qx_cskccols() As String = New String() {"总库存数"}
        MyProg.Set_DGV_YgQx(Me.DGV, not_qxcols, not_qx_cskccols)
        ' A second shared helper changes column display for the 采购合同 type.
        MyProg.Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "采购合同")
        ' Users barred from seeing any unit price or amount also lose the two total labels, not
        ' just the grid columns.
        If MyYgxx.OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            Me.lbhjje.Visible = False
            Me.lbhjsqje.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' * 设置表格的默认值
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DGV_Default_Val()

        ' Two parallel arrays, column name and default value at the same index, both sized to 101
        ' slots.
        Dim tmp_cols() As String
        Dim tmp_vals() As String
        ReDim tmp_cols(100)
        ReDim tmp_vals(100)
        ' Starting at -1 lets each block add 1 before writing, so the first pair lands at index 0.
        Dim tmp_i As Integer = -1


        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "数量"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "数量2"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "备注"
        tmp_vals(tmp_i) = ""

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "成本金额"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "重量小计"
        tmp_vals(tmp_i) = "0"


        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "不含税单价"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "含税单价"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "折扣"
        ' Discount defaults to "1", matching the 1 Dgv_init writes into every blank row.
        tmp_vals(tmp_i) = "1"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "税率"
        tmp_vals(tmp_i) = "0"


        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "不含税金额"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "含税金额"
        tmp_vals(tmp_i) = "0"

        tmp_i = tmp_i + 1
        tmp_cols(tmp_i) = "要求到货日期"
        tmp_vals(tmp_i) = ""

        ' 12 pairs are written, indexes 0 to 11, so both arrays are trimmed to 12 entries.
        ReDim Preserve tmp_cols(tmp_i)
        ReDim Preserve tmp_vals(tmp_i)

        Me.DGV.YwDjTable.Set_Default_ColName_Val(tmp_cols, tmp_vals)

        Me.DGV.YwDjTable.Ywlx = "采购合同" '业务类型
        ' Dwbh comes from the supplier control at the time this runs. During Clear_val that is
        ' right after the supplier text was blanked.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_Gys1.GetBh() '设置单位编号
        Me.Re_Cmp_HjVal()
    End Sub

End Class
