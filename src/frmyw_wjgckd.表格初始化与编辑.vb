Imports System.Data.SqlClient
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal
Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the line-item grid for the document. Three parallel arrays of column name, type and
    ''' display flag are filled in order, a DataTable is made from them with LOC_Int_Dgv_Row_Num
    ''' blank rows, and Class_Dgv binds it to DGV. Then only the entry columns are left editable,
    ''' and defaults, permissions, totals and window state are applied in that order.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim i As Integer
            Dim dt As DataTable
            Dim rowsdef As DataRow
            dt = New DataTable
            ' The arrays are sized to 101 slots as room to fill and are trimmed to the used count
            ' after the last entry; adding more than 101 columns would throw and land in the
            ' Catch.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            i = 0
            ' The index order here is the column order of the DataTable and the grid; 序号 holds the
            ' 1-based row number.
            DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(Integer) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "产品编号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "产品名称" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "规格型号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "类别" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            ' The quantity and price columns are typed String, and DGV_CellEndEdit is what turns
            ' typed text into a number through CmpGs and writes it back.
            i = i + 1 : DGVCOL_name(i) = "数量" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位2_换算" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "数量2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            ' Columns flagged False here reach Class_Dgv through Get_DGVCOL_DispFlag, so the flag
            ' travels with the same index as the name.
            i = i + 1 : DGVCOL_name(i) = "出库单价" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "折扣" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "税率" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "金额" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "备注" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "批次" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单品重量" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "重量小计" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "成本单价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "成本金额" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "当前仓库库存" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "总库存数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "库存下限" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "需求数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "报损数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "销售价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "货架号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "生产日期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "保质期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "到期日期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "工艺1" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "工艺2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "工艺3" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "工艺4" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "工艺5" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "产地" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "品牌" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "材质" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "其它属性" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "最后进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "建档时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "最后变更时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "最后进货时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "产品简介" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "图片路径" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            ' Trimming to upper bound i leaves exactly the entries filled above, so the loop below
            ' adds one DataTable column per definition and no empty names.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)
            dt = New DataTable
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next
            '-----------------------------------------------
            For i = 1 To LOC_Int_Dgv_Row_Num
                ' Each pre-made row gets its row number and a discount of 1, the same value
                ' DGV_Default_Val registers for 折扣. If LOC_Int_Dgv_Row_Num is 0 or less, the table
                ' starts with no rows.
                rowsdef = dt.NewRow
                rowsdef.Item("序号") = i
                rowsdef.Item("折扣") = 1
                dt.Rows.Add(rowsdef)
            Next
            '-----------------------------------------------
            Class_Dgv.T_Add_NO = True
            ' All the T_ settings are assigned before OC_Dt_To_Dgv is called, so that call sees
            ' this table, grid and column lists.
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            ' The name joins the form name and the grid name with a dot.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()
            ' Editing is switched on for the whole grid after binding, and the loop below then
            ' locks every column except the entry ones.
            DGV.ReadOnly = False

            ' Sorting is turned off on every column, so the rows keep the order given by 序号.
            For i = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            Dim colname As String
            For i = 0 To DGV.Columns.Count - 1
                colname = DGV.Columns(i).Name
                Select Case colname
                    ' Only these six columns stay editable: product code, product name, both
                    ' quantities, remarks and batch. Every other column, computed or looked up, is
                    ' read-only.
                    Case "产品编号", "产品名称", _
                         "数量", "数量2", "备注", "批次"

                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next
            ' This runs after the ReadOnly flags are set, so it works on the final editable set.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            ' On failure only a message is shown. The Finally still recomputes totals, so on
            ' success Re_Cmp_HjVal runs twice.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form's own array reference, so a caller that changes an element changes the
    ''' form's column list.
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
    ''' Applies user permissions: two groups of columns go to Set_DGV_YgQx (purchase and cost prices
    ''' and amounts, then the stock columns), then unit-2 and batch handling for this document type.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数", "当前仓库库存"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工出库单")
        ' The total-cost label is only hidden here and never made visible again in this code.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjcb.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Registers per-column default values with the grid's YwDjTable, then sets its business type
    ''' and party code. ColValArray is String, so the numbers 0 and 1 are stored as "0" and "1".
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim ColnameArray() As String
        Dim ColValArray() As String
        ReDim ColnameArray(100) : ReDim ColValArray(100)
        Dim i As Integer = -1
        i = i + 1 : ColnameArray(i) = "数量" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "数量2" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "备注" : ColValArray(i) = ""
        i = i + 1 : ColnameArray(i) = "成本金额" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "重量小计" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "出库单价" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "折扣" : ColValArray(i) = 1
        i = i + 1 : ColnameArray(i) = "税率" : ColValArray(i) = 0
        i = i + 1 : ColnameArray(i) = "金额" : ColValArray(i) = 0
        ' i ends at 8 after nine pairs, so both arrays are trimmed to nine matching entries.
        ReDim Preserve ColnameArray(i)
        ReDim Preserve ColValArray(i)
        DGV.YwDjTable.Set_Default_ColName_Val(ColnameArray, ColValArray)
        DGV.YwDjTable.Ywlx = "外加工出库单"
        ' The party code is read from Uc_Gys1 at the moment this runs.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Handles the end of a cell edit. Numeric columns are parsed, capped and written back before
    ''' the row is recomputed, and a batch edit fills the date fields from stored batch data. The
    ''' Finally recomputes document totals after every edit, including edits to other columns and
    ''' failed ones.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "出库单价", "折扣", "税率", "金额"
                    Dim ColVal As String
                    ColVal = ""
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        ' If Value is Nothing rather than DBNull, ColVal becomes Nothing, which VB
                        ' compares equal to "" in the test below, so it is stored as 0.
                        ColVal = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim data As Decimal
                    data = 0
                    If ColVal = "" Then
                        data = 0
                    Else
                        data = CmpGs(ColVal)
                        ' Any result above OC_Max_Val is replaced with 0 after a warning. For
                        ' example, if OC_Max_Val were 1000 and CmpGs returned 5000, the cell would
                        ' get 0.
                        If data > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            data = 0
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = data
                    ' The edited column's name is passed on so the row recomputation knows which
                    ' value changed.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "批次"
                    Dim scrq As String : scrq = ""
                    Dim dqrq As String : dqrq = ""
                    Dim bzq As String : bzq = ""
                    Dim kucun As Decimal : kucun = 0
                    ' Product code, warehouse text and batch are passed in, and scrq, dqrq, bzq
                    ' and kucun are filled by the call and then copied into the row.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), _
                                         cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), scrq, dqrq, bzq, kucun)
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = bzq
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = scrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq
                    ' Quantity is auto-filled with the batch stock only when the global setting
                    ' equals 1 and the batch cell is not empty. The row is then recomputed as if
                    ' 数量 had been edited.
                    If Mdl_全局变量.LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value) <> "" Then
                        DGV.Rows(e.RowIndex).Cells("数量").Value = kucun
                        Re_Cmp_RowVal(e.RowIndex, "数量")
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right click while BtnEdit is enabled. When BtnEdit is hidden,
        ' every item except 查看产品 is hidden; when it is visible, all items are shown.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                For Each item As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Not item.Name = 查看产品ToolStripMenuItem.Name Then
                        item.Visible = False
                    End If
                Next
            Else
                For Each item As ToolStripItem In ContextMenuStrip_Edit.Items
                    item.Visible = True
                Next
            End If
            ' Control.MousePosition is in screen coordinates, and this Show overload takes screen
            ' coordinates, so the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub

End Class
