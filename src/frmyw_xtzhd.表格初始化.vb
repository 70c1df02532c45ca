' Builds two editable grids on the form, DGVq and DGVh, from hard-coded column lists. Each init
' routine fills parallel arrays of column names, types and display flags, trims them to the
' columns actually written, and turns them into a DataTable that already holds numbered blank
' rows. It then hands the table, the grid and the arrays to its helper object (Class_Dgvq or
' Class_Dgvh) and calls OC_Dt_To_Dgv. Next it blocks sorting on every column, leaves six columns
' editable, and runs the form's default-value, Check_Qx, total-recompute and work-state routines
' in that order. The read-only properties return the trimmed arrays, so the helper and the form
' share the same lists.
Partial Public Class frmyw_xtzhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds DGVq from scratch. Any exception is caught and shown in a message box as "表格初始化失败！"
    ''' plus the exception text, and is not passed to the caller. Re_Cmp_HjVal still runs from the
    ''' Finally block whatever happens.
    ''' </summary>
    Private Sub Dgvq_init()
        Try
            Dim Col_i As Integer
            Dim Dt_b As DataTable
            Dt_b = New DataTable()

            ' The arrays get 101 slots (indexes 0–100), so columns can be appended below without
            ' counting them first. They are cut down to the used length once the last column is
            ' written.
            ReDim DGVCOL_nameq(100)
            ReDim DGVCOL_Typeq(100)
            ReDim DGVCOL_DispFlagq(100)
            Col_i = 0

            ' Each line fills index Col_i in all four parallel arrays and then advances Col_i. A
            ' line's place in this list is its column's position in the DataTable and the grid, so
            ' inserting a line shifts every later column. "序号" must stay, because the row loop
            ' writes to it by name.
            DGVCOL_nameq(Col_i) = "序号" : DGVCOL_Typeq(Col_i) = GetType(Integer) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "产品编号" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "产品名称" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "规格型号" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "类别" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "单位" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "数量" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "单位2" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "单位2_换算" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "数量2" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "成本单价" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "成本金额" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "备注" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "批次" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "单品重量" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "重量小计" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "当前仓库库存" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "总库存数" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "库存下限" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "需求数" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "报损数" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            '隐藏列
            DGVCOL_nameq(Col_i) = "销售价" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "进货价" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "货架号" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            DGVCOL_nameq(Col_i) = "工艺1" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "工艺2" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "工艺3" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "工艺4" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "工艺5" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1


            DGVCOL_nameq(Col_i) = "产地" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "品牌" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "材质" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "其它属性" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = True : DGVCOL_Sortq(Col_i) = "" : Col_i += 1

            ' From here to the end every column has its flag set to False. Across the whole list,
            ' 9 of the 39 columns are flagged hidden, yet all of them are still added to the
            ' DataTable.
            DGVCOL_nameq(Col_i) = "最后进货价" : DGVCOL_Typeq(Col_i) = GetType(Decimal) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "建档时间" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "最后变更时间" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "最后进货时间" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            DGVCOL_nameq(Col_i) = "产品简介" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = "" : Col_i += 1
            ' The last entry does not increment Col_i, so Col_i ends as the highest index used,
            ' not the count. 39 columns are written (indexes 0–38), which leaves Col_i = 38.
            DGVCOL_nameq(Col_i) = "图片路径" : DGVCOL_Typeq(Col_i) = GetType(String) : DGVCOL_DispFlagq(Col_i) = False : DGVCOL_Sortq(Col_i) = ""
            ' ReDim Preserve to 38 keeps 39 elements and drops the unused tail, so
            ' GetUpperBound(0) below returns 38 and exactly 39 columns are added. ReDim Preserve
            ' allocates a new array, which is why the properties handed to the helper are read
            ' only after this trim.
            ReDim Preserve DGVCOL_nameq(Col_i)
            ReDim Preserve DGVCOL_Typeq(Col_i)
            ReDim Preserve DGVCOL_DispFlagq(Col_i)

            Dt_b = New DataTable()
            ' Column names must be unique, because Columns.Add throws on a duplicate name and the
            ' exception lands in the Catch.
            For Col_i = 0 To DGVCOL_nameq.GetUpperBound(0)
                Dt_b.Columns.Add(DGVCOL_nameq(Col_i), DGVCOL_Typeq(Col_i))
            Next
            ' Adds LOC_Int_Dgv_Row_Num blank rows with "序号" set to 1, 2, …, N, and every other
            ' cell left as DBNull. For example, a setting of 20 gives rows numbered 1–20. A
            ' setting of 0 or less never enters the loop, so the table starts empty.
            For row_i = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                Dim rowx As DataRow
                rowx = Dt_b.NewRow()
                rowx("序号") = row_i
                Dt_b.Rows.Add(rowx)
            Next
            ' Every helper setting is assigned before OC_Dt_To_Dgv is called, so that call works
            ' from this table, this grid and these arrays. No reader is supplied and no sum
            ' columns are configured: the column list is empty and the text is empty.
            Class_Dgvq.T_Add_NO = True
            Class_Dgvq.T_Dgv = DGVq
            Class_Dgvq.T_Dt = Dt_b
            Class_Dgvq.T_RowHeadersVisible = True
            Class_Dgvq.T_SQLreader = Nothing
            Class_Dgvq.T_Sumcol_hjcols = New String() {}
            Class_Dgvq.T_Sumcol_Text = ""

            ' The key is built from the form's and the grid's Name properties. For example, it is
            ' "frmyw_xtzhd.DGVq" when those are their Names.
            Class_Dgvq.T_table_Name = Me.Name & "." & DGVq.Name
            ' The properties return the array objects themselves, not copies, so the helper holds
            ' the same trimmed arrays as this form.
            Class_Dgvq.T_DGVCOL_name = Get_DGVCOL_Nameq
            Class_Dgvq.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlagq
            Class_Dgvq.OC_Dt_To_Dgv()

            ' Editing is switched on for the whole grid, so the per-column ReadOnly flags set
            ' below decide which cells can be edited.
            DGVq.ReadOnly = False
            ' Sorting is turned off on every column, so clicking a header cannot reorder rows away
            ' from their "序号" sequence.
            For Col_i = 0 To DGVq.Columns.Count - 1
                DGVq.Columns(Col_i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Walks the columns the grid actually holds after OC_Dt_To_Dgv and matches them by
            ' name. Only 产品编号, 产品名称, 数量, 数量2, 备注 and 批次 stay writable; every other column is made
            ' read-only. If a column above is renamed and not renamed here, it silently becomes
            ' read-only.
            For Col_i = 0 To DGVq.Columns.Count - 1
                Select Case DGVq.Columns(Col_i).Name

                    Case "产品编号", "产品名称"
                        DGVq.Columns(Col_i).ReadOnly = False
                    Case "数量", "数量2"
                        DGVq.Columns(Col_i).ReadOnly = False
                    Case "备注"
                        DGVq.Columns(Col_i).ReadOnly = False
                    Case "批次"
                        DGVq.Columns(Col_i).ReadOnly = False

                    Case Else
                        DGVq.Columns(Col_i).ReadOnly = True
                        Continue For

                End Select
            Next
            ' Runs only after every column's ReadOnly flag is final, and is given the same grid.
            DGVq.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGVq)

            ' Sets default values first, then runs Check_Qx, then Re_Cmp_HjVal, then applies the
            ' work state from Me.Work_State_str. An exception in any of these skips the rest and
            ' goes to the message box.
            DGVq_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Me.Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on both success and failure, so on a successful pass Re_Cmp_HjVal runs twice.
            Re_Cmp_HjVal()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the field's current array. After Dgvq_init that is the trimmed 39-element name list.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Nameq() As String()
        Get
            Return DGVCOL_nameq
        End Get
    End Property
    ''' <summary>
    ''' Like the name list, returns the flag array itself, with index i matching column i.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_DispFlagq() As Boolean()
        Get
            Return DGVCOL_DispFlagq
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Dgvq_init step by step, using the h arrays, DGVh and Class_Dgvh. The column list has
    ''' the same 39 entries in the same order with the same flags, so any change meant for both
    ''' grids must be made in both routines.
    ''' </summary>
    Private Sub DGVh_init()
        Try
            Dim Col_i As Integer
            Dim Dt_b As DataTable
            Dt_b = New DataTable()

            ' These arrays also start at 101 slots and are trimmed after the last column, just as
            ' in the DGVq routine.
            ReDim DGVCOL_nameh(100)
            ReDim DGVCOL_Typeh(100)
            ReDim DGVCOL_DispFlagh(100)
            Col_i = 0

            DGVCOL_nameh(Col_i) = "序号" : DGVCOL_Typeh(Col_i) = GetType(Integer) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "产品编号" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "产品名称" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "规格型号" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "类别" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "单位" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "数量" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "单位2" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "单位2_换算" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "数量2" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "成本单价" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "成本金额" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "备注" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "批次" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "单品重量" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "重量小计" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "当前仓库库存" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "总库存数" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "库存下限" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "需求数" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "报损数" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            '隐藏列
            DGVCOL_nameh(Col_i) = "销售价" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "进货价" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "货架号" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "工艺1" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "工艺2" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "工艺3" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "工艺4" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "工艺5" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1


            DGVCOL_nameh(Col_i) = "产地" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "品牌" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "材质" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "其它属性" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = True : DGVCOL_Sorth(Col_i) = "" : Col_i += 1

            DGVCOL_nameh(Col_i) = "最后进货价" : DGVCOL_Typeh(Col_i) = GetType(Decimal) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "建档时间" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "最后变更时间" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "最后进货时间" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            DGVCOL_nameh(Col_i) = "产品简介" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = "" : Col_i += 1
            ' Col_i is not incremented here, so it stays at 38, the last used index.
            DGVCOL_nameh(Col_i) = "图片路径" : DGVCOL_Typeh(Col_i) = GetType(String) : DGVCOL_DispFlagh(Col_i) = False : DGVCOL_Sorth(Col_i) = ""
            ' Trimming to index 38 gives 39 elements, so the column loop below adds exactly 39
            ' columns.
            ReDim Preserve DGVCOL_nameh(Col_i)
            ReDim Preserve DGVCOL_Typeh(Col_i)
            ReDim Preserve DGVCOL_DispFlagh(Col_i)

            Dt_b = New DataTable()
            For Col_i = 0 To DGVCOL_nameh.GetUpperBound(0)
                Dt_b.Columns.Add(DGVCOL_nameh(Col_i), DGVCOL_Typeh(Col_i))
            Next
            ' Fills the same numbered blank rows as DGVq, so both grids start with the same row
            ' count and the same "序号" values.
            For row_i = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                Dim rowx As DataRow
                rowx = Dt_b.NewRow()
                rowx("序号") = row_i
                Dt_b.Rows.Add(rowx)
            Next
            Class_Dgvh.T_Add_NO = True
            Class_Dgvh.T_Dgv = DGVh
            Class_Dgvh.T_Dt = Dt_b
            Class_Dgvh.T_RowHeadersVisible = True
            Class_Dgvh.T_SQLreader = Nothing
            Class_Dgvh.T_Sumcol_hjcols = New String() {}
            Class_Dgvh.T_Sumcol_Text = ""

            ' Gives this grid a key separate from DGVq's because it uses DGVh's Name, for example
            ' "frmyw_xtzhd.DGVh".
            Class_Dgvh.T_table_Name = Me.Name & "." & DGVh.Name
            Class_Dgvh.T_DGVCOL_name = Get_DGVCOL_Nameh
            Class_Dgvh.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlagh
            Class_Dgvh.OC_Dt_To_Dgv()

            DGVh.ReadOnly = False
            For Col_i = 0 To DGVh.Columns.Count - 1
                DGVh.Columns(Col_i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Leaves the same six columns editable as DGVq; every other column in DGVh is made
            ' read-only.
            For Col_i = 0 To DGVh.Columns.Count - 1
                Select Case DGVh.Columns(Col_i).Name

                    Case "产品编号", "产品名称"
                        DGVh.Columns(Col_i).ReadOnly = False
                    Case "数量", "数量2"
                        DGVh.Columns(Col_i).ReadOnly = False
                    Case "备注"
                        DGVh.Columns(Col_i).ReadOnly = False
                    Case "批次"
                        DGVh.Columns(Col_i).ReadOnly = False

                    Case Else
                        DGVh.Columns(Col_i).ReadOnly = True
                        Continue For

                End Select
            Next
            DGVh.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGVh)

            ' Check_Qx, Re_Cmp_HjVal and Set_Window_Work_State are the same calls DGVq makes, so
            ' running both init routines runs each of them once per grid.
            DGVh_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Me.Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' As in DGVq, this runs even after a caught exception, and it runs a second time on a
            ' successful pass.
            Re_Cmp_HjVal()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the trimmed DGVh name array itself, which is the object Class_Dgvh holds.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Nameh() As String()
        Get
            Return DGVCOL_nameh
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlagh() As Boolean()
        Get
            Return DGVCOL_DispFlagh
        End Get
    End Property

End Class
