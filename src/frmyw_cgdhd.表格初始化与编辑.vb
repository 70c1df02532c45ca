' Builds and edits the grid of the form's arrival document (its business type string is "采购到货单").
' Dgv_init fills the parallel column arrays DGVCOL_name, DGVCOL_Type, DGVCOL_DispFlag and
' DGVCOL_Sort. It then builds a DataTable of numbered blank rows from them and hands that table,
' with the arrays read back through Get_DGVCOL_Name and Get_DGVCOL_DispFlag, to Class_Dgv for
' binding. After binding it turns off sorting, leaves six columns editable, and applies defaults,
' column permissions, totals and the window state. Later, ending an edit in either arrival
' quantity column normalises the value and recomputes the row and grand totals. A right click on
' the grid shows the edit menu, cut down to one item when BtnEdit is hidden.
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_cgdhd
    Inherits System.Windows.Forms.Form

#Region "参数"
#End Region
#Region "窗体初始化"
    ''' <summary>
    ''' Rebuilds the grid from scratch and reads DGV, Uc_Gys1 and Work_State_str, so those must be
    ''' ready first. The outer Try has only a Finally, so Re_Cmp_HjVal runs whether or not setup
    ''' failed. The inner Catch reports any failure in a message box instead of letting it
    ''' propagate.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim colindex As Integer
            Dim dt As New DataTable
            Dim dt_line As DataRow

            Try
                dt = New DataTable
                ' The arrays get 101 scratch slots here and are trimmed to the real column count
                ' later. DGVCOL_Sort is written at the same indexes but is not resized in this
                ' method, so it must already have at least one slot per column.
                ReDim DGVCOL_name(100)
                ReDim DGVCOL_Type(100)
                ReDim DGVCOL_DispFlag(100)
                ' Each block below fills one index of all four arrays, and colindex is incremented
                ' between blocks, so the array order is the column order.
                colindex = 0
                '添加列标题
                '=======================================
                DGVCOL_name(colindex) = "序号" '当前列实际名
                ' 序号 is the only Integer column; the row loop further down fills it with the row
                ' number.
                DGVCOL_Type(colindex) = GetType(Integer)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "产品编号" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "产品名称" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "规格型号" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "类别" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "单位" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "到货数量" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "单位2" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "单位2_换算" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "到货数量2" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "备注" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "质检" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "采购订单编号" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "订单数" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "已到货数" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "单品重量" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "成本单价" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                ' A False display flag marks a column that is hidden by default; the flags reach
                ' Class_Dgv through Get_DGVCOL_DispFlag.
                DGVCOL_DispFlag(colindex) = False   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "总库存数" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "库存下限" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "需求数" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "报损数" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = True   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "销售价" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = False   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "进货价" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = False   '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "货架号" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "工艺1" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "工艺2" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "工艺3" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "工艺4" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "工艺5" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "产地" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "品牌" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "材质" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "其它属性" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = True  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "最后进货价" '当前列实际名
                DGVCOL_Type(colindex) = GetType(Decimal)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "建档时间" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "最后变更时间" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "最后进货时间" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "产品简介" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "图片路径" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "辅助编号1" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
                colindex = colindex + 1
                DGVCOL_name(colindex) = "辅助编号2" '当前列实际名
                DGVCOL_Type(colindex) = GetType(String)  '当前列类型
                DGVCOL_DispFlag(colindex) = False  '是否默认显示
                DGVCOL_Sort(colindex) = "" '排序方式，""无排序,"ASC"升序，"DESC"降序
         
                '=======================================

                ReDim Preserve DGVCOL_name(colindex)
                ' The last block does not increment colindex, so it ends at 40, the index of the
                ' last column, and each trim keeps 41 entries (0..40). A new column needs its own
                ' increment before its block. An extra increment at the end would leave an empty
                ' trailing slot that the loop below passes to Columns.Add.
                ReDim Preserve DGVCOL_Type(colindex)
                ReDim Preserve DGVCOL_DispFlag(colindex)
                ' This replaces the empty table created earlier. Columns are added in array order,
                ' so a column's position in dt matches its array index.
                dt = New DataTable
                For colindex = 0 To DGVCOL_name.GetUpperBound(0)
                    dt.Columns.Add(DGVCOL_name(colindex), DGVCOL_Type(colindex))
                Next

                ' Pre-creates LOC_Int_Dgv_Row_Num blank rows with only 序号 set, numbered from 1; a
                ' value of 20 gives rows 1 to 20. A value of 0 or less adds no rows.
                For I = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                    dt_line = dt.NewRow
                    dt_line("序号") = I
                    dt.Rows.Add(dt_line)
                Next


                ' Every Class_Dgv field is assigned before OC_Dt_To_Dgv, which does the binding.
                ' T_SQLreader is Nothing and T_Sumcol_hjcols is an empty array, so the rows come
                ' only from dt.
                Class_Dgv.T_Add_NO = True
                Class_Dgv.T_Dgv = Me.DGV
                Class_Dgv.T_Dt = dt
                Class_Dgv.T_RowHeadersVisible = True
                Class_Dgv.T_SQLreader = Nothing
                Class_Dgv.T_Sumcol_hjcols = New String() {}
                Class_Dgv.T_Sumcol_Text = ""
                ' The key combines the form's Name and the grid's Name with a dot.
                Class_Dgv.T_table_Name = Me.Name + "." + Me.DGV.Name
                ' Each property returns the form's own array rather than a copy, so Class_Dgv sees
                ' these trimmed arrays.
                Class_Dgv.T_DGVCOL_name = Me.Get_DGVCOL_Name
                Class_Dgv.T_DGVCOL_DispFlag = Me.Get_DGVCOL_DispFlag
                Class_Dgv.OC_Dt_To_Dgv()

                '设置所有列不可排序================
                Me.DGV.ReadOnly = False
                ' This loop runs after binding and walks whatever columns OC_Dt_To_Dgv produced,
                ' so column headers never reorder the numbered rows.
                For I = 0 To Me.DGV.Columns.Count - 1
                    Me.DGV.Columns.Item(I).SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                Dim C_Name As String
                For I = 0 To Me.DGV.Columns.Count - 1
                    C_Name = Me.DGV.Columns.Item(I).Name
                    ' The leading 0 converts to False and adds nothing, so only the name tests
                    ' decide. Exactly six columns stay editable: 产品编号, 产品名称, 到货数量, 到货数量2, 备注 and
                    ' 采购订单编号. Every other column, including 订单数 and 已到货数, is read-only.
                    If 0 OrElse _
                    C_Name = "产品编号" OrElse C_Name = "产品名称" OrElse _
                    C_Name = "到货数量" OrElse C_Name = "到货数量2" OrElse C_Name = "备注" OrElse _
                    C_Name = "采购订单编号" Then
                        Me.DGV.Columns.Item(I).ReadOnly = False
                    Else
                        Me.DGV.Columns.Item(I).ReadOnly = True
                    End If
                Next

                ' Called only after every column's ReadOnly flag is set, and it is passed the grid
                ' that carries those flags.
                Me.DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

                Me.DGV.YwDjTable.FrmObject = Me

                ' Defaults, the column permission settings, the totals and the window state are
                ' applied in this order, all after the grid columns exist.
                Call DGV_Default_Val()

                Call Check_Qx()

                Call Re_Cmp_HjVal()

                Call Set_Window_Work_State(Work_State_str)
            Catch ex As Exception
                MessageBox.Show("表格初始化失败！" + vbCrLf + ex.Message)
            End Try
        Finally
            ' Recomputes the totals even when setup threw, so they reflect whatever state the grid
            ' was left in.
            Call Re_Cmp_HjVal()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the array reference itself, so a caller that changes an element changes the form's
    ''' column list.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property

    ''' <summary>
    ''' Like Get_DGVCOL_Name, this returns the live array, so the display flags keep matching
    ''' DGVCOL_name index for index.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    ''' <summary>
    ''' Passes the grid, four column names and one column name to Set_DGV_YgQx. It then passes the
    ''' grid and the business type string to Set_DGV_Hide_Dw2_XLH_PC. It runs after binding because
    ''' both calls receive the bound grid.
    ''' </summary>
    Private Sub Check_Qx()
        Dim no_show_cols() As String = {"进货价", "最后进货价", "成本单价", "成本金额"}
        Dim no_hj_cols() As String = {"总库存数"}
        Call Set_DGV_YgQx(DGV, no_show_cols, no_hj_cols)
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购到货单")
    End Sub
    '设置默认值
    Private Sub DGV_Default_Val()
        ' Both arrays are String and get 101 scratch slots. Ii starts at -1 because each line
        ' increments before writing, so the first pair lands at index 0.
        Dim Beh_name(100), Def_val(100) As String
        Dim Ii As Integer = -1

        Ii = Ii + 1 : Beh_name(Ii) = "到货数量" : Def_val(Ii) = "0"
        Ii = Ii + 1 : Beh_name(Ii) = "到货数量2" : Def_val(Ii) = "0"
        Ii = Ii + 1 : Beh_name(Ii) = "备注" : Def_val(Ii) = ""
        Ii = Ii + 1 : Beh_name(Ii) = "采购订单编号" : Def_val(Ii) = ""
        Ii = Ii + 1 : Beh_name(Ii) = "订单数" : Def_val(Ii) = "0"
        Ii = Ii + 1 : Beh_name(Ii) = "已到货数" : Def_val(Ii) = "0"

        ' Six pairs were written, so Ii is 5 and each array is trimmed to 6 entries. Beh_name(k)
        ' is paired with Def_val(k), so both arrays must be trimmed to the same length.
        ReDim Preserve Beh_name(Ii)
        ReDim Preserve Def_val(Ii)

        ' Numeric columns get the string "0" and text columns get an empty string. Columns not
        ' listed get no default from this call.
        Me.DGV.YwDjTable.Set_Default_ColName_Val(Beh_name, Def_val)
        Me.DGV.YwDjTable.Ywlx = "采购到货单"
        ' Dwbh is read from Uc_Gys1 once, when this method runs; later changes to that control are
        ' not picked up here.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_Gys1.GetBh

        Call Re_Cmp_HjVal()
    End Sub

#Region "序列号，配号管理"
    ''' <summary>
    ''' Only the two arrival quantity columns are normalised. Ending an edit in any other column
    ''' still reaches the Finally, which recomputes the grand totals.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case Me.DGV.Columns(e.ColumnIndex).Name
                Case "到货数量", "到货数量2"
                    Dim ori_Edit As String = ""
                    ' A DBNull cell leaves ori_Edit empty, which produces 0 below. For example,
                    ' clearing a quantity cell writes 0 back.
                    If IsDBNull(Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        ori_Edit = Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim cmp_res As Decimal = 0
                    If ori_Edit = "" Then
                        cmp_res = 0
                    Else
                        ' The text goes through CmpGs, and only the upper limit OC_Max_Val is
                        ' checked. If the result is above it, the user is warned and 0 is stored
                        ' instead.
                        cmp_res = CmpGs(ori_Edit)
                        If cmp_res > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！") : cmp_res = 0
                        End If
                    End If
                    ' The computed Decimal replaces the typed text before the row is recalculated.
                    ' Re_Cmp_RowVal gets the column name so it knows which of the two quantities
                    ' changed.
                    Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = cmp_res
                    Call Re_Cmp_RowVal(e.RowIndex, Me.DGV.Columns(e.ColumnIndex).Name)
            End Select
        Catch ex As Exception
            ' An exception anywhere in the handler, including in CmpGs or Re_Cmp_RowVal, is shown
            ' to the user and not rethrown.
            MessageBox.Show("录入产品失败！" + vbCrLf + ex.Message)
        Finally
            ' Runs after every edit, including failed ones and edits in columns not handled above,
            ' so the grand totals follow the current cells.
            Call Re_Cmp_HjVal()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Shows the edit context menu only for a right-button release while BtnEdit is enabled.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The And operator evaluates both sides; the menu logic runs only when both the button
        ' test and the BtnEdit.Enabled test hold.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' When BtnEdit is hidden, every item except 查看产品 is hidden. That item's visibility is
            ' not set in this branch, so it keeps whatever state it already had. When BtnEdit is
            ' visible, every item is shown again.
            If (BtnEdit.Visible = False) Then
                For Each TSM As ToolStripItem In ContextMenuStrip_Edit.Items
                    If TSM.Name <> 查看产品ToolStripMenuItem.Name Then TSM.Visible = False
                Next
            Else
                For Each TSM As ToolStripItem In ContextMenuStrip_Edit.Items
                    TSM.Visible = True
                Next
            End If

            ' MousePosition gives screen coordinates, which is what this Show overload takes, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
End Class
