' Sets up the editable line-item grid of the "外加工入库单" document form and reacts to edits in it.
' Dgv_init fills parallel column arrays, builds a DataTable with numbered blank rows, and hands
' both to Class_Dgv for binding. It then marks which columns can be edited, sets default row
' values and permission-based hiding, and recalculates totals. Edits to numeric cells are
' normalised and trigger a row recalculation and then a totals recalculation. Editing 批次 fills the
' date columns. The column names defined here are used as keys by every other method, so renaming
' one means updating each Select Case and each Cells("...") lookup.
Imports lanrinia.MyProg
Imports lanrinia.MyVal
Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form

    '- ========== 与UI安全相关操作 开始 =========
    Private Sub Dgv_init()
        ' Any exception ends in a single message box. The Finally block still recalculates totals,
        ' so on success Re_Cmp_HjVal runs twice: once at the end of the Try block and once in
        ' Finally.
        Try
            Dim colIdx As Int32
            Dim Dt As New DataTable
            Dim icols As Int32

            '定义列的详细属性
            ReDim DGVCOL_name(100)
            ' The arrays are first sized with spare slots and trimmed once the real column count
            ' is known.
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            colIdx = 0

            ' Each statement defines one column: its name, its type, its display flag and its sort
            ' string. The order of these statements is the column order of the DataTable and of
            ' the grid.
            DGVCOL_name(colIdx) = "序号" : DGVCOL_Type(colIdx) = GetType(Int32) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "产品编号" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "产品名称" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "规格型号" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "类别" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""

            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "单位" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "数量" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "单位2" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "单位2_换算" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "数量2" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "加工单价" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "折扣" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "税率" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "金额" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "备注" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "结款" : DGVCOL_Type(colIdx) = GetType(Boolean) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "批次" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""

            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "单品重量" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "重量小计" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            ' Cost and purchase-price columns are flagged False here and are also passed to the
            ' permission check in Check_Qx.
            DGVCOL_name(colIdx) = "成本单价" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "成本金额" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "当前仓库库存" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "总库存数" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "库存下限" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "需求数" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""

            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "报损数" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "销售价" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "进货价" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "货架号" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "生产日期" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "保质期" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "到期日期" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            ' colIdx is advanced here, before the block starts, so 工艺1 takes the next free index.
            ' It does not overwrite 到期日期.
            colIdx = colIdx + 1

            DGVCOL_name(colIdx) = "工艺1" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "工艺2" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "工艺3" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "工艺4" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "工艺5" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "产地" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "品牌" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "材质" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "其它属性" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = True : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "最后进货价" : DGVCOL_Type(colIdx) = GetType(Decimal) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "建档时间" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "最后变更时间" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "最后进货时间" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "产品简介" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""
            colIdx = colIdx + 1
            DGVCOL_name(colIdx) = "图片路径" : DGVCOL_Type(colIdx) = GetType(String) : DGVCOL_DispFlag(colIdx) = False : DGVCOL_Sort(colIdx) = ""

            ' Trimming makes the upper bound equal the last filled index. The loop below depends
            ' on this: otherwise it would try to add the unused slots as columns with no name.
            ' With the list as it stands, colIdx ends at 46, giving 47 columns.
            ReDim Preserve DGVCOL_name(colIdx)
            ReDim Preserve DGVCOL_Type(colIdx)
            ReDim Preserve DGVCOL_DispFlag(colIdx)

            ' A fresh table replaces the one created at declaration, so the columns are added to
            ' an empty table.
            Dt = New DataTable

            For icols = 0 To DGVCOL_name.GetUpperBound(0)
                Dt.Columns.Add(DGVCOL_name(icols), DGVCOL_Type(icols))
            Next icols
            Dim nRow_Row As DataRow
            Dim irow As Int32
            ' Pre-creates a fixed number of blank rows. For example, a row count of 20 gives rows
            ' with 序号 1 to 20. Each row starts with 折扣 = 1, the same value that DGV_Default_Val
            ' registers as the default for new rows.
            For irow = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                nRow_Row = Dt.NewRow
                nRow_Row("序号") = irow
                nRow_Row("折扣") = 1
                Dt.Rows.Add(nRow_Row)
            Next irow
            ' Every property must be set before OC_Dt_To_Dgv is called. The name and flag arrays
            ' are read through the two properties below, which return the arrays just trimmed.
            With Class_Dgv
                .T_Add_NO = True
                .T_Dgv = DGV
                .T_Dt = Dt
                .T_RowHeadersVisible = True
                .T_SQLreader = Nothing
                .T_Sumcol_hjcols = {}
                .T_Sumcol_Text = ""
                ' Joins the form name and the grid name with a dot.
                .T_table_Name = Me.Name & "." & DGV.Name
                .T_DGVCOL_name = Get_DGVCOL_Name
                .T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                .OC_Dt_To_Dgv()
            End With

            ' These column settings come after OC_Dt_To_Dgv because the grid columns exist only
            ' once the table has been bound.
            DGV.ReadOnly = False
            For icols = 0 To DGV.Columns.Count - 1
                ' With header sorting off, the rows stay in the order of the 序号 values set above.
                DGV.Columns(icols).SortMode = DataGridViewColumnSortMode.NotSortable
            Next icols

            '允许修改的
            For icols = 0 To DGV.Columns.Count - 1
                ' Only the columns named here can be edited, and every other column, including any
                ' newly added one, becomes read-only. An editable numeric column also needs an
                ' entry in the list in DGV_CellEndEdit so that its input is normalised.
                Select Case DGV.Columns(icols).Name
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "加工单价", "折扣", "税率", "金额", "批次", "生产日期"
                        DGV.Columns(icols).ReadOnly = False
                    Case Else
                        DGV.Columns(icols).ReadOnly = True
                End Select
            Next
            ' Called after the ReadOnly flags are set, so it receives the final edit pattern.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            ' The order after binding is: defaults for new rows, permission hiding, totals, then
            ' the window state from Work_State_str.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the field array itself rather than a copy. A caller holding it sees any later ReDim
    ''' only if it reads the property again.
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
    ''' Passes two column groups to Set_DGV_YgQx: purchase and cost prices, and stock quantities. It
    ''' then applies the document-type-specific hiding for "外加工入库单". When the employee check for
    ''' "禁看所有单价金额" returns True, the two total labels are hidden as well.
    ''' </summary>
    Private Sub Check_Qx()
        Dim ColNameArr() As String
        Dim ColNameArr_two() As String
        ColNameArr = {"进货价", "最后进货价", "成本单价", "成本金额"}
        ColNameArr_two = {"总库存数", "当前仓库库存"}
        Set_DGV_YgQx(DGV, ColNameArr, ColNameArr_two)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工入库单")
        If MyYgxx.OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjcb.Visible = False
            lbhjje.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds parallel name/value arrays of default cell values and registers them with the grid's
    ''' YwDjTable. It also records the document type and the current supplier code.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim Df_Col_Name_Array() As String
        Dim Df_Col_Val_Array() As String
        Dim idx As Int32

        ReDim Df_Col_Name_Array(100)
        ReDim Df_Col_Val_Array(100)

        ' Starting at -1 lets each line pre-increment, so the first pair lands at index 0. The
        ' last pair ends at index 8, giving 9 pairs.
        idx = -1

        ' The numeric literals are stored in a String array, so they become the strings "0" and
        ' "1".
        idx = idx + 1 : Df_Col_Name_Array(idx) = "数量" : Df_Col_Val_Array(idx) = 0
        idx = idx + 1 : Df_Col_Name_Array(idx) = "数量2" : Df_Col_Val_Array(idx) = 0

        idx = idx + 1 : Df_Col_Name_Array(idx) = "备注" : Df_Col_Val_Array(idx) = ""
        idx = idx + 1 : Df_Col_Name_Array(idx) = "成本金额" : Df_Col_Val_Array(idx) = 0
        idx = idx + 1 : Df_Col_Name_Array(idx) = "重量小计" : Df_Col_Val_Array(idx) = 0

        idx = idx + 1 : Df_Col_Name_Array(idx) = "加工单价" : Df_Col_Val_Array(idx) = 0
        idx = idx + 1 : Df_Col_Name_Array(idx) = "折扣" : Df_Col_Val_Array(idx) = 1
        idx = idx + 1 : Df_Col_Name_Array(idx) = "税率" : Df_Col_Val_Array(idx) = 0
        idx = idx + 1 : Df_Col_Name_Array(idx) = "金额" : Df_Col_Val_Array(idx) = 0

        ' Trimming keeps the unused slots from being passed on as empty name/value pairs.
        ReDim Preserve Df_Col_Name_Array(idx)
        ReDim Preserve Df_Col_Val_Array(idx)
        DGV.YwDjTable.Set_Default_ColName_Val(Df_Col_Name_Array, Df_Col_Val_Array)
        DGV.YwDjTable.Ywlx = "外加工入库单"
        ' The supplier code is read from Uc_Gys1 at the moment this runs.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh

        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Runs after each cell edit and chooses its handling by the edited column's name. Whatever the
    ''' column, totals are recalculated in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim CellStr As String
            Dim tmpVal As Decimal
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "加工单价", "折扣", "税率", "金额"
                    CellStr = ""
                    ' A DBNull cell stays "" and is treated as 0, so clearing a cell stores 0
                    ' rather than leaving it empty.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then CellStr = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    tmpVal = 0
                    If CellStr = "" Then
                        tmpVal = 0
                    Else
                        ' Non-empty text is converted by CmpGs. A result above OC_Max_Val triggers
                        ' a warning and is replaced by 0. For example, if the limit were 1000000,
                        ' typing 2000000 would warn the user and store 0.
                        tmpVal = CmpGs(CellStr)
                        If tmpVal > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            tmpVal = 0
                        End If
                    End If
                    ' The cleaned number is written back before the row is recalculated, so
                    ' Re_Cmp_RowVal reads the normalised value. The column name is passed so it
                    ' knows which input changed.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = tmpVal
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                ' A new production date is passed with the row index to cmp_dqrq.
                Case "生产日期"
                    DGV.YwDjTable.cmp_dqrq(DGV, e.RowIndex)
                ' The lookup is keyed by product code, the warehouse text in cmbck and the batch.
                ' scrq, dqrq and Add_day_num are reset before the call and read back after it. The
                ' call fills them in for the three date-related cells.
                Case "批次"
                    Dim dqrq As String
                    Dim scrq As String
                    Dim Add_day_num As String
                    Dim cbpc As Decimal
                    scrq = ""
                    dqrq = ""
                    Add_day_num = ""
                    cbpc = 0
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), _
                                            Me.cmbck.Text, _
                                            OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), _
                                            scrq, _
                                            dqrq, _
                                            Add_day_num, cbpc)
                    ' These assignments overwrite any shelf-life and date values already in the
                    ' row, including a manually typed 生产日期.
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = Add_day_num
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = scrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq
            End Select
        Catch ex As Exception
            ' The message reads as a product-entry failure for any column, because it covers every
            ' branch of the Select Case.
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the edit menu on a right click, but only while BtnEdit is enabled.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' When BtnEdit is hidden, every item except 查看产品 is hidden, leaving a view-only menu.
            ' Otherwise every item is made visible again, which undoes any earlier hiding.
            If BtnEdit.Visible = False Then
                For Each mnit As ToolStripItem In ContextMenuStrip_Edit.Items
                    If mnit.Name <> 查看产品ToolStripMenuItem.Name Then
                        mnit.Visible = False
                    End If
                Next
            Else
                For Each mnit As ToolStripItem In ContextMenuStrip_Edit.Items
                    mnit.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which is what this Show overload expects, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
    '- ========== 与UI安全相关操作 结束 =========

End Class
