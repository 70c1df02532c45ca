' Sets up and handles the product grid of a form whose business type string is 生产验收单. Dgv_init
' fills parallel arrays of column name, type and display flag, and builds a DataTable from them
' with a fixed number of numbered blank rows. It hands the table to Class_Dgv for binding, then
' fixes which columns may be edited, registers default cell values and applies the permission
' helpers. CellEndEdit turns typed quantity text into a number and triggers per-row and
' grand-total recalculation. A right-click menu shows all items or only the view item, depending
' on the edit button's state.
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form

#Region "数据表格VAL"

#End Region

#Region "DGV初始化"
    ''' <summary>
    ''' Builds the grid from scratch: the column definition arrays, then the DataTable, then the
    ''' binding, the edit rules, the defaults and the permissions, in that order. Any exception is
    ''' reported in a message box, and totals are recomputed in Finally, so on success Re_Cmp_HjVal
    ''' runs twice.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim colnum As Integer
            Dim Dt As New DataTable
            ' Each array gets 101 slots (0 to 100) as working room; they are trimmed to the real
            ' column count once every column is defined.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            colnum = 0

            ' Index 0 is the row sequence number, the only Integer column; it is filled with 1..N
            ' when the rows are created below.
            DGVCOL_name(colnum) = "序号"
            DGVCOL_Type(colnum) = GetType(Integer)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "产品编号"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "产品名称"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "规格型号"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "类别"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "单位"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "总数量"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "单位2"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "单位2_换算"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "总数量2"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "合格数量"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "合格数量2"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "不合格数量"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "不合格数量2"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "备注"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "单品重量"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "成本单价"
            DGVCOL_Type(colnum) = GetType(Decimal)
            ' A False display flag is passed to Class_Dgv through Get_DGVCOL_DispFlag; the price
            ' and process columns below use the same False flag.
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "总库存数"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "库存下限"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "需求数"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "报损数"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "销售价"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "进货价"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "货架号"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "工艺1"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "工艺2"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "工艺3"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "工艺4"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "工艺5"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "产地"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "品牌"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "材质"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "其它属性"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = True
            DGVCOL_Sort(colnum) = ""


            colnum = colnum + 1
            DGVCOL_name(colnum) = "最后进货价"
            DGVCOL_Type(colnum) = GetType(Decimal)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "建档时间"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "最后变更时间"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "最后进货时间"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "产品简介"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            colnum = colnum + 1
            DGVCOL_name(colnum) = "图片路径"
            DGVCOL_Type(colnum) = GetType(String)
            DGVCOL_DispFlag(colnum) = False
            DGVCOL_Sort(colnum) = ""

            ' The last colnum is 38, so the arrays shrink to 0..38, 39 entries. The DataTable loop
            ' and the Get_ properties read these trimmed arrays, so no unused slots turn into
            ' columns.
            ReDim Preserve DGVCOL_name(0 To colnum)
            ReDim Preserve DGVCOL_Type(0 To colnum)
            ReDim Preserve DGVCOL_DispFlag(0 To colnum)

            Dt = New DataTable()
            ' Each column takes its name and type from the same index in the parallel arrays, so
            ' the name and type arrays must stay aligned.
            For col As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                Dt.Columns.Add(DGVCOL_name(col), DGVCOL_Type(col))
            Next

            ' Pre-creates LOC_Int_Dgv_Row_Num blank rows, numbered from 1 in 序号; a count of 0 or
            ' less leaves the table empty.
            For row As Integer = 1 To LOC_Int_Dgv_Row_Num
                Dim dr As DataRow = Dt.NewRow()
                dr("序号") = row
                Dt.Rows.Add(dr)
            Next

            ' Class_Dgv receives the table, the target grid and the column name and display
            ' arrays, then OC_Dt_To_Dgv puts the data into DGV; the edit settings below depend on
            ' the columns that exist after this call.
            With Class_Dgv
                .T_Add_NO = True
                .T_Dgv = DGV
                .T_Dt = Dt
                .T_RowHeadersVisible = True
                .T_SQLreader = Nothing
                .T_Sumcol_hjcols = New String() {}
                .T_Sumcol_Text = ""
                ' The key is the form's Name and the grid's Name joined by a dot.
                .T_table_Name = Me.Name & "." & DGV.Name
                .T_DGVCOL_name = Get_DGVCOL_Name
                .T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                .OC_Dt_To_Dgv()
            End With
            With DGV
                .ReadOnly = False
                ' Turning off sorting on every column means header clicks never reorder the rows,
                ' so each row stays in its created position.
                For col0 As Integer = 0 To .Columns.Count - 1
                    .Columns(col0).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                For col As Integer = 0 To .Columns.Count - 1
                    Select Case .Columns(col).Name
                        ' Only these nine columns (product code and name, the quantity pairs and
                        ' the remark) become editable; every other column, including 序号 and the
                        ' reference data, is locked.
                        Case "产品编号", "产品名称", "总数量", "总数量2", "备注", "合格数量", "合格数量2", "不合格数量", "不合格数量2"
                            .Columns(col).ReadOnly = False
                        Case Else
                            .Columns(col).ReadOnly = True
                    End Select

                Next

                ' Runs after the per-column ReadOnly flags above are settled, so it works on the
                ' final editable set.
                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            End With


            ' The form reference is handed to YwDjTable before DGV_Default_Val, which calls
            ' further YwDjTable members.
            DGV.YwDjTable.FrmObject = Me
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
    ''' Returns the array field itself, not a copy, so Class_Dgv sees the trimmed 39-entry array set
    ''' up in Dgv_init.
    ''' </summary>
    ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get

    End Property
    ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property
#End Region

#Region "根据权限设置用户相应的操作设置"
    ''' <summary>
    ''' Applies the permission helpers: Set_DGV_YgQx gets a list of price and cost column names and
    ''' a separate list holding 总库存数, and Set_DGV_Hide_Dw2_XLH_PC gets the business type string
    ''' 生产验收单.
    ''' </summary>
    Private Sub Check_Qx()

        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数"})

        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产验收单")

    End Sub
#End Region

#Region "默认表头数"


    ''' <summary>
    ''' Builds two aligned arrays of column name and default text and registers them with YwDjTable.
    ''' Six quantity columns default to "0" and 备注 defaults to an empty string.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim ColName() As String
        Dim ColVal() As String
        ReDim ColName(100)
        ReDim ColVal(100)
        ' Starting at -1 means the first increment puts the first pair at index 0; after seven
        ' pairs Col_num is 6, and both arrays are trimmed to 0..6.
        Dim Col_num As Integer = -1
        Col_num += 1
        ColName(Col_num) = "总数量"
        ColVal(Col_num) = "0"
        Col_num += 1
        ColName(Col_num) = "总数量2"
        ColVal(Col_num) = "0"
        Col_num += 1
        ColName(Col_num) = "备注"
        ColVal(Col_num) = ""
        Col_num += 1
        ColName(Col_num) = "合格数量"
        ColVal(Col_num) = "0"
        Col_num += 1
        ColName(Col_num) = "合格数量2"
        ColVal(Col_num) = "0"
        Col_num += 1
        ColName(Col_num) = "不合格数量"
        ColVal(Col_num) = "0"
        Col_num += 1
        ColName(Col_num) = "不合格数量2"
        ColVal(Col_num) = "0"
        ReDim Preserve ColName(0 To Col_num)
        ReDim Preserve ColVal(0 To Col_num)
        DGV.YwDjTable.Set_Default_ColName_Val(ColName, ColVal)

        ' Sets the same business type string that Check_Qx passes to Set_DGV_Hide_Dw2_XLH_PC.
        DGV.YwDjTable.Ywlx = "生产验收单"
        Re_Cmp_HjVal()
    End Sub
#End Region

#Region "DGV事件"

    ''' <summary>
    ''' Normalises a finished edit in the six quantity columns to a Decimal; other columns,
    ''' including the editable 备注, product code and product name, pass through unchanged. Totals are
    ''' always recomputed in Finally, even after an error.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim text_tmp As String
            Dim val As Decimal
            With DGV
                Select Case .Columns(e.ColumnIndex).Name
                    Case "总数量", "总数量2", "合格数量", "合格数量2", "不合格数量", "不合格数量2"
                        text_tmp = ""
                        ' A DBNull cell is treated as empty text, so a cleared cell becomes 0 and
                        ' not an error.
                        If Not IsDBNull(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                            text_tmp = .Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        End If
                        val = 0
                        If text_tmp = "" Then
                            val = 0
                        Else
                            ' Non-empty text goes through CmpGs. If the result is above
                            ' OC_Max_Val, the user is warned and the cell is set to 0, not clamped
                            ' to the limit.
                            val = CmpGs(text_tmp)
                            If val > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                val = 0
                            End If
                        End If
                        ' The cell is written back before Re_Cmp_RowVal runs, so the row
                        ' calculation reads the normalised number; the column name tells it which
                        ' quantity changed.
                        .Rows(e.RowIndex).Cells(e.ColumnIndex).Value = val
                        Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                    Case Else

                End Select
            End With

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)

        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Right-click opens the edit context menu only while BtnEdit is enabled. If BtnEdit is hidden,
    ''' every item except the view-product item is hidden; otherwise every item is shown again,
    ''' which undoes an earlier restricted state.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        Dim toolstripitem1 As ToolStripItem
        If e.Button = MouseButtons.Right And BtnEdit.Enabled Then
            If Not BtnEdit.Visible Then
                For Each toolstripitem1 In ContextMenuStrip_Edit.Items
                    If toolstripitem1.Name <> 查看产品ToolStripMenuItem.Name Then
                        toolstripitem1.Visible = False
                    End If
                Next
            Else
                For Each toolstripitem1 In ContextMenuStrip_Edit.Items
                    toolstripitem1.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which matches this Show(x, y) overload, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

End Class
