' Handles closing, function-key shortcuts, loading and resetting of the 采购询价 document form, and
' builds its editable line-item grid. Load reads system values, then Clear_val resets every header
' control and calls Dgv_init. Dgv_init fills the shared column arrays, builds a DataTable of
' numbered blank rows, hands it to Class_Dgv for display, then applies editable columns, defaults,
' permission hiding, totals and work state in that order. Cell edits in numeric columns are parsed
' to decimals and trigger row and total recalculation. A right-click menu shows all items or only
' the view item, depending on whether BtnEdit is visible.
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    ''左边树
    '保存每一列的内容（同时指定DGV的列的顺序、列数、列名）
    '保存每一列的数值类型
    '保存每一列是否显示
    '保存每一列排序
    '表格用到的类（用不同的变量名表示不同的表格）
    '此窗体工作状态

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt only appears when Close_Window_Prompt_Flag is set and the save button is both
        ' enabled and visible, so a read-only view closes silently.
        If Close_Window_Prompt_Flag = True Then
            '保存按钮可见性检查是否违法操作
            If BtnSave.Enabled = True And BtnSave.Visible = True Then
                ' Whether rows count as entered is decided on the 产品编号 column alone.
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    '保存按钮可见
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        ' Cancelling the event keeps the form open with its unsaved rows intact.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each shortcut runs only when its button is visible and enabled, so a key press cannot do
    ''' what the UI currently forbids. A form sees keys pressed inside child controls only when its
    ''' KeyPreview is True.
    ''' </summary>
    Private Sub frmyw_cgxj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then
                    ' The handlers are called with Nothing as their event arguments, so they must
                    ' not read e.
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
    ''' Order matters: 供应商类别 system values are read first, then the form is reset to a new document,
    ''' then the left tree is loaded into panmenu.
    ''' </summary>
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SysVal_read("供应商类别") 'load系统值列表


        Clear_val()
        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub
    ''' <summary>
    ''' Resets the whole form to a blank new document. The supplier control is refilled and its code
    ''' cleared before Dgv_init, because DGV_Default_Val copies Uc_Gys1.GetBh() into the grid's
    ''' Dwbh.
    ''' </summary>
    Private Sub Clear_val()
        Uc_Gys1.Fill_Val()
        Uc_Gys1.SetBh("")
        Dgv_init()

        Sou_djbh = ""
        ' Asks for a new 采购询价 document number; the two Boolean flags are passed through to
        ' GetORSet_New_Djbh unchanged.
        TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("采购询价", False, True)
        DTPrq.Value = Now
        DTPyxrq.Value = Now

        ' Each combo is filled first and its text then cleared, so the list is available but
        ' nothing is preselected.
        Fill_Ywdjbz(cmbdjbz) '单据备注
        cmbdjbz.Text = ""

        Fill_cgtype(cmbcg_type, False)
        cmbcg_type.Text = ""


        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""

        Fill_Fhfs(cmbjhfs)
        Fill_Yggh(cmbfzr)
        cmbfzr.Text = ""
        Fill_Hkjsfs(cmbfkfs)
        Fill_DjState(cmbDj_State, False)
        ' Shows OC_Curr_Gh in Lbgh.
        Lbgh.Text = OC_Curr_Gh
        Re_Cmp_HjVal()
        ' Both flags start False for every new document.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        TxtOther_ydsx.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        ' Unlike the other combos, the message business type is preset to LOA_Str_sendmessage_Cgxj
        ' rather than cleared.
        cmbsendywlx.Text = LOA_Str_sendmessage_Cgxj

        ' Clears the void, review, record and state labels left over from a previously shown
        ' document.
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""

        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        ' Empties the picture list, then refreshes its label text to match.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. The order of the blocks below sets the column order, and
    ''' each block advances i by one, so the last block leaves i = 47 for 48 columns.
    ''' </summary>
    Private Sub Dgv_init()
        '初始化DGV表格
        Try
            Dim i As Integer

            Dim T_DT As New DataTable
            ' Arrays get 101 slots as working space; they are trimmed to the real column count
            ' after the last block.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            i = 0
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
            ' Numeric entry columns such as 数量 are typed String, so a cell can hold whatever text
            ' is typed until CellEndEdit converts it through CmpGs.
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
            DGVCOL_Type(i) = GetType(Decimal)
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
            DGVCOL_name(i) = "单品重量"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "重量小计"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            ' A False display flag hides the column; the flags reach Class_Dgv through
            ' Get_DGVCOL_DispFlag.
            i += 1
            DGVCOL_name(i) = "成本单价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "成本金额"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "总库存数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "库存下限"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "需求数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "报损数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "销售价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "进货价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最新采购供货商"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最新采购单价"
            DGVCOL_Type(i) = GetType(Decimal)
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
            DGVCOL_Type(i) = GetType(Decimal)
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


            ' Trims to i + 1 entries (48), so GetUpperBound below returns 47 and no empty names
            ' become columns.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)


            T_DT = New DataTable

            ' One DataTable column per array entry, in array order, with the matching type.
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                T_DT.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next

            Dim myDRow As DataRow
            ' Creates LOC_Int_Dgv_Row_Num blank rows numbered from 1; with a value of 20, 序号 runs
            ' 1 to 20. 折扣 starts at 1, the same default DGV_Default_Val registers.
            For i = 1 To LOC_Int_Dgv_Row_Num
                myDRow = T_DT.NewRow
                myDRow("序号") = i
                myDRow("折扣") = 1
                T_DT.Rows.Add(myDRow)
            Next

            ' All Class_Dgv settings must be assigned before OC_Dt_To_Dgv, which uses them to bind
            ' the table. The table name is the form name, a dot and the grid name, and the empty
            ' summary-column list means no summary row columns.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = T_DT
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()

            ' The grid is made writable as a whole; the loop below then locks every column except
            ' the 11 listed.
            DGV.ReadOnly = False

            ' Header-click sorting is disabled so rows stay in 序号 order.
            For i = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For i = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i).Name
                    Case "产品编号", "产品名称", "数量", "数量2", _
                        "备注", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next

            ' Runs after the ReadOnly flags are set, so the colouring works on the final editable
            ' set.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            ' Defaults, permission hiding, totals and window state are applied only after the grid
            ' is bound.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            ' Any failure above is reported rather than thrown, and Finally still recomputes
            ' totals.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
        Re_Cmp_HjVal()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the array itself, not a copy, so Class_Dgv receives the same array that Dgv_init
    ''' fills.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name As String()
        Get
            Return DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get

    End Property
    ''' <summary>
    ''' Passes the price and amount columns and the 总库存数 column to Set_DGV_YgQx, then applies the
    ''' 采购询价 setting for hiding second-unit columns. When the employee has the 禁看所有单价金额 permission,
    ''' the two total-amount labels are hidden as well.
    ''' </summary>
    Private Sub Check_Qx()
        Dim Jin_kj_Col_Name() As String = {"进货价", "最后进货价", "成本单价", "成本金额", "含税单价", "含税金额", _
                                "税率", "折扣", "不含税单价", "不含税金额"}
        Dim Jin_kj_Col_Name_总库存() As String = {"总库存数"}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, Jin_kj_Col_Name, Jin_kj_Col_Name_总库存)
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购询价")

        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False

        End If
    End Sub
    ''' <summary>
    ''' Builds parallel arrays of column names and default texts and registers them with the grid.
    ''' It also sets the business type, and sets Dwbh from the supplier control's current code;
    ''' after Clear_val that is the code left by SetBh("").
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim Dim_ColName(100) As String
        Dim Dim_Default_Val(100) As String
        ' Starting at -1 makes the first increment land on index 0, so T_FZ always holds the index
        ' of the last pair written.
        Dim T_FZ As Integer = -1
        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "数量"
        Dim_Default_Val(T_FZ) = "0"
        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "数量2"
        Dim_Default_Val(T_FZ) = "0"
        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "备注"
        Dim_Default_Val(T_FZ) = ""
        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "成本金额"
        Dim_Default_Val(T_FZ) = "0"


        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "重量小计"
        Dim_Default_Val(T_FZ) = "0"


        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "不含税单价"
        Dim_Default_Val(T_FZ) = "0"


        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "含税单价"
        Dim_Default_Val(T_FZ) = "0"


        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "折扣"
        Dim_Default_Val(T_FZ) = "1"

        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "税率"
        Dim_Default_Val(T_FZ) = "0"

        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "不含税金额"
        Dim_Default_Val(T_FZ) = "0"

        T_FZ = T_FZ + 1
        Dim_ColName(T_FZ) = "含税金额"
        Dim_Default_Val(T_FZ) = "0"
        ' Trims both arrays to T_FZ + 1 entries (11 pairs), so unused slots are not passed on.
        ReDim Preserve Dim_ColName(T_FZ), Dim_Default_Val(T_FZ)


        DGV.YwDjTable.Set_Default_ColName_Val(Dim_ColName, Dim_Default_Val)
        DGV.YwDjTable.Ywlx = "采购询价"
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' For the eight numeric columns, the typed text becomes a Decimal: DBNull or blank gives 0,
    ''' and any other text goes through CmpGs. A value above OC_Max_Val is reported and replaced by
    ''' 0. For example, a cleared 折扣 cell is stored as 0 before the row is recalculated. Other
    ''' columns are left as typed, but Finally recomputes totals after every edit, even after an
    ''' error.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "不含税单价", "含税单价", _
                    "折扣", "税率", "不含税金额", "含税金额"
                    Dim tStr_Val As String = ""
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        ' Assigns the cell value straight to a String, relying on implicit
                        ' conversion.
                        tStr_Val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim tDec_val As Decimal = 0
                    If tStr_Val = "" Then
                        tDec_val = 0
                    Else
                        tDec_val = CmpGs(tStr_Val)
                        If tDec_val > MyVal.Mdl_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            tDec_val = 0
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = tDec_val
                    ' Passes the edited column's name so the row recalculation knows which field
                    ' was changed.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case Else

            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' A right-click does nothing unless BtnEdit is enabled. A hidden BtnEdit means view mode,
    ''' where only the 查看产品 item stays visible. Otherwise every item is made visible again, which
    ''' undoes any hiding from an earlier view-mode click.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then '查看模式
                For Each tstrp As ToolStripItem In ContextMenuStrip_Edit.Items
                    If tstrp.Name <> 查看产品ToolStripMenuItem.Name Then
                        tstrp.Visible = False
                    End If
                Next
            Else
                For Each tstrp As ToolStripItem In ContextMenuStrip_Edit.Items
                    tstrp.Visible = True
                Next
            End If

            ' MousePosition is in screen coordinates, which is what this Show overload takes.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub



End Class
