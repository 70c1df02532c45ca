' Sets up and drives the editable line-item grid of the scrap document (报废单) form. Dgv_init
' defines 42 columns in parallel name, type and display-flag arrays and builds a DataTable of
' blank numbered rows from them. It hands the table to Class_Dgv for display, then locks sorting
' and every column except six input columns, and applies defaults, permission hiding, totals and
' the window state. Edits pass through DGV_CellEndEdit, which turns quantities into numbers and
' fills in batch dates. Re_Cmp_HjVal runs after almost every step so the totals always follow the
' grid.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal

Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid from scratch; all work sits in an inner Try that reports failure, and an
    ''' outer Finally that still recomputes totals.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim tmp_i As Integer
            Dim tmp_dt As New DataTable()
            Dim tmp_dgvRow() As DataGridViewRow = Nothing
            Dim tmp_row As DataRow
            Try

                ' The arrays start at 101 slots so columns can be added without counting them, and
                ' are trimmed to the real count after the last assignment.
                ReDim DGVCOL_name(100)
                ReDim DGVCOL_Type(UBound(DGVCOL_name))
                ReDim DGVCOL_DispFlag(UBound(DGVCOL_name))
                tmp_i = 0

                ' Each line fills one index across the parallel arrays and then advances tmp_i, so
                ' the position of a line is its column index.
                DGVCOL_name(tmp_i) = "序号" : DGVCOL_Type(tmp_i) = GetType(Integer) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品编号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品名称" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "规格型号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "类别" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "单位" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "数量" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "单位2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "单位2_换算" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "数量2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "成本单价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "成本金额" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "备注" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "批次" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "单品重量" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "重量小计" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "当前仓库库存" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "总库存数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "库存下限" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "需求数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "报损数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                ' A False display flag keeps the column in the DataTable; it is passed to
                ' Class_Dgv as hidden.
                DGVCOL_name(tmp_i) = "销售价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "进货价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "货架号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "生产日期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "保质期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "到期日期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺1" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺3" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺4" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺5" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产地" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "品牌" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "材质" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "其它属性" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后进货价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "建档时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后变更时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后进货时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品简介" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                ' This last entry does not increment, so tmp_i ends at 41 (the last used index of
                ' 42 columns), which the trim below relies on.
                DGVCOL_name(tmp_i) = "图片路径" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = ""

                ' DGVCOL_Sort is not part of this trim, so only these three arrays are reduced to
                ' exactly indexes 0..41.
                ReDim Preserve DGVCOL_name(tmp_i)
                ReDim Preserve DGVCOL_Type(tmp_i)
                ReDim Preserve DGVCOL_DispFlag(tmp_i)


                tmp_dt = New DataTable
                ' DataTable column order follows the array order, so a column inserted above
                ' shifts the index of every column after it.
                For tmp_i = 0 To UBound(DGVCOL_name)
                    tmp_dt.Columns.Add(DGVCOL_name(tmp_i), DGVCOL_Type(tmp_i))
                Next

                Dim tmp_i1 As Integer
                ' Pre-creates LOC_Int_Dgv_Row_Num empty rows numbered from 1 in 序号; all other
                ' cells stay DBNull until defaults or edits fill them.
                For tmp_i1 = 1 To LOC_Int_Dgv_Row_Num
                    tmp_row = tmp_dt.NewRow
                    tmp_row.Item("序号") = tmp_i1
                    tmp_dt.Rows.Add(tmp_row)
                Next

                ' Every Class_Dgv setting must be assigned before OC_Dt_To_Dgv, which reads them
                ' to build the DGV columns.
                Class_Dgv.T_Add_NO = True
                Class_Dgv.T_Dgv = DGV
                Class_Dgv.T_Dt = tmp_dt
                Class_Dgv.T_RowHeadersVisible = True
                Class_Dgv.T_SQLreader = Nothing
                Class_Dgv.T_Sumcol_hjcols = New String() {}
                Class_Dgv.T_Sumcol_Text = ""
                Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
                ' The properties return the form's own arrays, so Class_Dgv sees the same name and
                ' flag arrays built above.
                Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
                Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                Class_Dgv.OC_Dt_To_Dgv()

                DGV.ReadOnly = False

                ' Sorting is turned off so the numbered rows stay in 序号 order while the user types
                ' into them.
                For tmp_i = 0 To DGV.Columns.Count - 1
                    DGV.Columns(tmp_i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                Dim tmp_colname As String
                For tmp_i = 0 To DGV.Columns.Count - 1
                    tmp_colname = DGV.Columns(tmp_i).Name
                    Select Case tmp_colname
                        ' Only the product code, name, both quantities, remark and batch accept
                        ' input; prices, stock, dates and attributes are display only.
                        Case "产品编号", "产品名称", "数量", "数量2", "备注", "批次"
                            DGV.Columns(tmp_i).ReadOnly = False
                        Case Else
                            DGV.Columns(tmp_i).ReadOnly = True
                    End Select

                Next

                ' Runs after the ReadOnly flags are set, so that colouring can use them to mark
                ' the editable columns.
                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
                ' Defaults come before permission hiding and the totals pass, so the first totals
                ' already see the zeroed quantity and amount cells.
                Call DGV_Default_Val()
                Call Check_Qx()
                Call Re_Cmp_HjVal()
                Call Set_Window_Work_State(Work_State_str)
            Catch ex As Exception
                ' The error is shown and the form stays open with whatever part of the grid was
                ' already built.
                MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Runs even after a failure, so the totals match the current grid contents.
            Call Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Exposes the column-name array itself, not a copy, so changes through it reach the form's
    ''' field.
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
    ''' Applies view permissions to the built grid; it relies on the column names defined in
    ''' Dgv_init.
    ''' </summary>
    Private Sub Check_Qx()
        Dim tmp_ygqx_strarr() As String
        Dim tmp_qx_strarry() As String

        ReDim tmp_ygqx_strarr(3)
        tmp_ygqx_strarr(0) = "进货价"
        tmp_ygqx_strarr(1) = "最后进货价"
        tmp_ygqx_strarr(2) = "成本单价"
        tmp_ygqx_strarr(3) = "成本金额"

        ReDim tmp_qx_strarry(1)
        tmp_qx_strarry(0) = "总库存数"
        tmp_qx_strarry(1) = "当前仓库库存"

        ' The first list holds the purchase and cost price and amount columns, the second the
        ' stock quantity columns; both go to Set_DGV_YgQx with the grid.
        Set_DGV_YgQx(DGV, tmp_ygqx_strarr, tmp_qx_strarry)

        ' The document type "报废单" is passed to Set_DGV_Hide_Dw2_XLH_PC.
        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "报废单")
        ' When the employee has the "禁看所有单价金额" permission, the lbhjcb label is hidden as well as
        ' the grid columns.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            Me.lbhjcb.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the values the document grid uses as column defaults for this document type.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim tmp_colname_arr() As String
        Dim tmp_val_arr() As String
        Dim tmp_i As Integer


        ReDim tmp_colname_arr(100)
        ReDim tmp_val_arr(UBound(tmp_colname_arr))
        ' Starting at -1 with a pre-increment leaves tmp_i on the last filled index (4 after five
        ' pairs), which the trim below needs.
        tmp_i = -1

        tmp_i += 1 : tmp_colname_arr(tmp_i) = "数量" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "数量2" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "备注" : tmp_val_arr(tmp_i) = ""
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "成本金额" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "重量小计" : tmp_val_arr(tmp_i) = "0"

        ' Names and values must stay the same length, since they pair up by index.
        ReDim Preserve tmp_colname_arr(tmp_i)
        ReDim Preserve tmp_val_arr(tmp_i)

        ' Default values are strings even for numeric columns; the document type is set right
        ' after as "报废单".
        DGV.YwDjTable.Set_Default_ColName_Val(tmp_colname_arr, tmp_val_arr)
        DGV.YwDjTable.Ywlx = "报废单"
        Call Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Runs when a cell edit is committed: quantity cells are made numeric and the row is
    ''' recomputed, and a batch cell pulls its dates; totals are refreshed in every case.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim tmp_val As String
            Dim tmp_decval As Decimal
            Dim tmp_scsj As String
            Dim tmp_dqsj As String
            Dim tmp_bzq As String
            Dim tmp_bsl As Decimal


            Try
                Select Case DGV.Columns(e.ColumnIndex).Name
                    Case "数量", "数量2"
                        tmp_val = ""
                        ' A DBNull cell is treated as empty text, so a cleared quantity becomes 0,
                        ' not an error.
                        If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                            tmp_val = CStr(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                        End If
                        tmp_decval = 0
                        ' Non-empty text is passed through CmpGs and converted with CDec; text it
                        ' cannot turn into a number throws and lands in the catch below.
                        If tmp_val = "" Then
                            tmp_decval = 0
                        Else
                            tmp_decval = CDec(CmpGs(tmp_val))
                            ' Values above OC_Max_Val are rejected by a message and reset to 0,
                            ' not clipped to the limit.
                            If tmp_decval > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                tmp_decval = 0
                            End If
                        End If
                        ' The cell is written back with the parsed Decimal, so every quantity cell
                        ' holds a plain number after editing.
                        DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = tmp_decval

                        ' Passing the column name lets the row recalculation tell which of the two
                        ' quantities was changed.
                        Call Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                    Case "批次"
                        tmp_scsj = ""
                        tmp_dqsj = ""
                        tmp_bzq = ""
                        tmp_bsl = 0
                        ' Uses the row's product code, the warehouse in cmbck and the entered
                        ' batch; the dates and shelf life come back through the by-reference
                        ' arguments. The value in tmp_bsl is not used here.
                        Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), Me.cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), tmp_scsj, tmp_dqsj, tmp_bzq, tmp_bsl)
                        DGV.Rows(e.RowIndex).Cells("保质期").Value = tmp_bzq
                        DGV.Rows(e.RowIndex).Cells("生产日期").Value = tmp_scsj
                        DGV.Rows(e.RowIndex).Cells("到期日期").Value = tmp_dqsj
                End Select
            Catch ex As Exception
                MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Grand totals are recomputed even if parsing or the batch lookup failed.
            Call Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' The right-click menu only opens while BtnEdit is enabled; its items depend on whether
    ''' BtnEdit is visible.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            '右键菜单
            If BtnEdit.Visible = False Then
                ' With BtnEdit hidden, only the product-view item stays visible; the others are
                ' hidden so the grid cannot be changed from the menu.
                For Each tmp_Menu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If tmp_Menu.Name <> 查看产品ToolStripMenuItem.Name Then
                        tmp_Menu.Visible = False
                    End If
                Next
            Else
                ' Visible is reset on every item each time, so hiding items in the branch above
                ' has no effect on a later editable state.
                For Each tmp_Menu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    tmp_Menu.Visible = True
                Next
            End If

            ' Control.MousePosition is in screen coordinates, which the Show(x, y) overload
            ' expects, so the menu opens at the cursor.
            Me.ContextMenuStrip_Edit.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
        End If
    End Sub
End Class
