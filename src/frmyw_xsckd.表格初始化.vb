' Builds the line-item grid of a sales out-bound document ("销售出库单") form. Dgv_init lists every
' column in three parallel arrays (name, type, display flag), turns them into a DataTable with a
' fixed number of numbered blank rows, and passes table, grid and arrays to Class_Dgv for binding.
' Afterwards it makes only a chosen set of columns editable and registers per-column default
' values through DGV_Default_Val. Check_Qx then applies employee-permission column locks, and
' totals are recomputed. The two read-only properties hand the same name and flag arrays to
' Class_Dgv, so they must be filled before those properties are read.
Imports lanrinia.MyProg.Mdl_公共子程序

Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception in the build is caught and shown as a message box, so the form stays open with
    ''' whatever part of the grid was set up.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim dt As New DataTable
            ' The arrays are oversized to 101 slots (0..100) so columns can be appended by index
            ' without resizing; the spare slots are trimmed once the last column is known.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            ' Column order here is the DataTable's column order. Each block advances col by one,
            ' so inserting a block shifts every later index but leaves the names intact.
            Dim col As Integer = 0
            DGVCOL_name(col) = "序号"
            DGVCOL_Type(col) = GetType(Integer)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "产品编号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "产品名称"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "规格型号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "类别"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "单位"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "数量"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "单位2"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "单位2_换算"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "数量2"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""


            col += 1
            DGVCOL_name(col) = "含税单价"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "含税金额"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "税率"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "折扣"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "不含税单价"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "不含税金额"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "备注"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "结款"
            DGVCOL_Type(col) = GetType(Boolean)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "收款单号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "发票类型"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "发票票号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "开票日期"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""


            col += 1
            DGVCOL_name(col) = "批次"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "销售订单编号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""
            col += 1
            DGVCOL_name(col) = "订单数"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "已出库数"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "生产日期"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "保质期"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "到期日期"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "单品重量"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "重量小计"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            ' Columns whose display flag is False (cost, margin, purchase-price, process,
            ' record-time and image fields) still exist in the table and are passed to Class_Dgv
            ' through Get_DGVCOL_DispFlag along with the names.
            col += 1
            DGVCOL_name(col) = "成本单价"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "成本金额"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "销售毛利"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "毛利率"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "当前仓库库存"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "总库存数"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "库存下限"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "需求数"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "报损数"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "销售价"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "进货价"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""


            col += 1
            DGVCOL_name(col) = "最新销售客户"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "最新销售单价"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "最新销售日期"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "货架号"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "工艺1"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "工艺2"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "工艺3"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""


            col += 1
            DGVCOL_name(col) = "工艺4"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""


            col += 1
            DGVCOL_name(col) = "工艺5"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""




            col += 1
            DGVCOL_name(col) = "产地"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "品牌"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""
            col += 1
            DGVCOL_name(col) = "材质"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "其它属性"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""
            col += 1
            DGVCOL_name(col) = "最后进货价"
            DGVCOL_Type(col) = GetType(Decimal)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "建档时间"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "最后变更时间"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "最后进货时间"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""




            col += 1
            DGVCOL_name(col) = "产品简介"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "图片路径"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "辅助编号1"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""

            col += 1
            DGVCOL_name(col) = "辅助编号2"
            DGVCOL_Type(col) = GetType(String)
            DGVCOL_DispFlag(col) = False
            DGVCOL_Sort(col) = ""
            ' "id" is the last column; with the blocks above it lands at index 63, so 64 columns
            ' in all.
            col += 1
            DGVCOL_name(col) = "id"
            DGVCOL_Type(col) = GetType(Long)
            DGVCOL_DispFlag(col) = True
            DGVCOL_Sort(col) = ""

            ' Trims each array to 0..col, e.g. 0..63, so loops using GetUpperBound(0) or the
            ' arrays' length see only real columns and never the empty oversize slots.
            ReDim Preserve DGVCOL_name(col)
            ReDim Preserve DGVCOL_Type(col)
            ReDim Preserve DGVCOL_DispFlag(col)

            dt = New DataTable
            ' Adds one typed DataColumn per entry. A duplicate name here would make Columns.Add
            ' throw, and the Catch would then report the grid build as failed.
            For i As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next

            Dim n As Integer
            ' Pre-creates LOC_Int_Dgv_Row_Num blank rows numbered from 1 (1, 2, 3, …). If that
            ' count is zero or negative the loop body never runs and the table starts empty.
            For n = 1 To LOC_Int_Dgv_Row_Num
                Dim dr As DataRow
                dr = dt.NewRow
                dr.Item("序号") = n
                ' The discount column is typed String, so the integer 1 is stored as "1". This
                ' matches the "1" default registered for 折扣 in DGV_Default_Val.
                dr.Item("折扣") = 1
                dt.Rows.Add(dr)
            Next

            ' Everything Class_Dgv needs is set before OC_Dt_To_Dgv is called. The sum-column list
            ' and sum text are left empty, so no summary columns are configured through Class_Dgv
            ' here.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            ' The key combines the form name and the grid name, for example "frmyw_xsckd.DGV" if
            ' the grid control is named DGV.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            ' The column settings below act on DGV.Columns, so they run only after Class_Dgv has
            ' been given the table and OC_Dt_To_Dgv has been called.
            Class_Dgv.OC_Dt_To_Dgv()
            ' Grid-level ReadOnly is cleared first because a read-only grid overrides any column
            ' set to ReadOnly = False below.
            DGV.ReadOnly = False
            For i As Integer = 0 To DGV.Columns.Count - 1
                ' Header-click sorting is switched off, so rows keep the order of their 序号
                ' numbers.
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            '设置编辑列
            For n = 0 To DGV.Columns.Count - 1
                Dim bgmc As String
                bgmc = DGV.Columns(n).Name
                ' Only these 13 columns (code, name, quantities, prices, amounts, discount, tax
                ' rate, remark, sales-order number and batch) accept input. Every other column,
                ' including 序号 and id, is locked. To make a new column editable, its name must be
                ' added here.
                If (bgmc = "产品编号" Or bgmc = "产品名称" _
                    Or bgmc = "数量" _
                    Or bgmc = "数量2" _
                    Or bgmc = "备注" _
                    Or bgmc = "不含税单价" _
                    Or bgmc = "含税单价" _
                    Or bgmc = "折扣" _
                    Or bgmc = "税率" _
                    Or bgmc = "不含税金额" _
                    Or bgmc = "含税金额" _
                    Or bgmc = "销售订单编号" _
                    Or bgmc = "批次" _
                    ) Then
                    DGV.Columns(n).ReadOnly = False
                Else
                    DGV.Columns(n).ReadOnly = True
                End If
            Next

            ' Runs after the ReadOnly pass, since the back colour is applied per editable column
            ' and must see the final ReadOnly flags.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV.YwDjTable.FrmObject = Me
            ' Defaults, document type and customer code are registered before Check_Qx. The window
            ' state is applied last, after totals are recomputed.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            ' On failure the user sees only the message text. Steps after the failing line, such
            ' as permission locks or the window state, are not applied.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on success and on failure, so totals are recomputed even after a partial build.
            ' On success this is the second call, after the one inside Try.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the array held in DGVCOL_name itself, not a copy. Class_Dgv receives the trimmed
    ''' 64-entry array created by the ReDim Preserve in Dgv_init.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property

    ''' <summary>
    ''' Same as Get_DGVCOL_Name, for the display flags. Index i here matches column name i in
    ''' Get_DGVCOL_Name.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    ''' <summary>
    ''' Hides or locks grid columns and footer total labels according to the current employee's
    ''' permissions. It runs after the grid is bound, because the helpers receive DGV with its
    ''' columns already created.
    ''' </summary>
    Private Sub Check_Qx()

        ' Lck_Con lists the six cost and purchase-price columns and Lck_Card the two stock
        ' columns. Both lists are matched by column name, so a renamed column in Dgv_init must be
        ' renamed here too.
        Dim Lck_Con() As String = {"进货价", "最后进货价", "成本单价", "成本金额", "销售毛利", "毛利率"}
        Dim Lck_Card() As String = {"总库存数", "当前仓库库存"}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, Lck_Con, Lck_Card)  '检查员工权限设置是否有锁定的列
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "销售出库单")
        ' When the "禁看所有单价金额" check returns True, the five footer total labels are hidden as well.
        ' The grid columns are handled only by the helper calls above.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
            lbhjcb.Visible = False
            lbhjxsml.Visible = False
            lbhjmll.Visible = False

        End If
    End Sub
    ''' <summary>
    ''' Collects column names and their default cell text into two parallel arrays and registers
    ''' them with the grid's YwDjTable. It also sets the document type and the customer code.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim Tlist As String() = {}
        Dim Vlist As String() = {}
        ' i starts at -1, so the first "i += 1 : ReDim Preserve" makes one-slot arrays with index
        ' 0. Each later pair grows both arrays by one, keeping Tlist(i) and Vlist(i) aligned; 14
        ' pairs are added in all.
        Dim i As Integer = -1
        '需要设置默认值得列名写在下面
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "数量" : Vlist(i) = "0"

        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "数量2" : Vlist(i) = "0"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "备注" : Vlist(i) = ""
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "成本金额" : Vlist(i) = "0"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "重量小计" : Vlist(i) = "0"

        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "不含税单价" : Vlist(i) = "0"

        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "含税单价" : Vlist(i) = "0"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        ' Discount defaults to "1" while prices, amounts and quantities default to "0". Remark and
        ' sales-order number default to empty text.
        Tlist(i) = "折扣" : Vlist(i) = "1"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "税率" : Vlist(i) = "0"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "不含税金额" : Vlist(i) = "0"

        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "含税金额" : Vlist(i) = "0"
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "销售订单编号" : Vlist(i) = ""
        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "订单数" : Vlist(i) = "0"

        i += 1 : ReDim Preserve Tlist(i) : ReDim Preserve Vlist(i)
        Tlist(i) = "已出库数" : Vlist(i) = "0"

        ' Both arrays are passed as text, even for columns typed Decimal in Dgv_init such as 订单数
        ' and 已出库数.
        DGV.YwDjTable.Set_Default_ColName_Val(Tlist, Vlist)
        DGV.YwDjTable.Ywlx = "销售出库单"
        ' The customer code is read once, at grid setup, from the Uc_kh1 control's current value.
        DGV.YwDjTable.Dwbh = Uc_kh1.GetBh
        ' Totals are recomputed here as well, after defaults and the document type are set.
        ' Dgv_init then triggers further recomputes of its own.
        Re_Cmp_HjVal()
    End Sub
End Class
