' Builds and runs the form's editable line-item grid. Dgv_init defines 42 typed columns in the
' form-level DGVCOL_* arrays and fills a DataTable with numbered blank rows. It hands that table
' to Class_Dgv for display, then decides which columns can be edited, their defaults and which are
' hidden. When a cell edit ends, DGV_CellEndEdit either turns a 数量 or 数量2 entry into a checked
' Decimal or fills date cells from a batch. Initialisation, default setup and every cell edit
' finish with Re_Cmp_HjVal, so the totals track the grid. A right click opens
' ContextMenuStrip_Edit, trimmed to one item when BtnEdit is hidden.
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_jq
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets up the whole grid in one pass. Any exception is shown in a message box instead of being
    ''' thrown, and the Finally block still recalculates totals on whatever state the grid was left
    ''' in.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim i As Int32
            Dim dt_t As New DataTable
            ' These arrays are sized with spare room so columns can be added one line each. They
            ' are cut down to the real count at the ReDim Preserve lines below.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            i = 0
            ' Each entry sets the same index in four parallel arrays. A column's position here is
            ' its position in the DataTable, and a DispFlag of False marks it as not displayed.
            DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(Int32) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品编号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品名称" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "规格型号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "类别" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "数量" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位2_换算" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "数量2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "成本单价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "成本金额" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "备注" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "批次" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单品重量" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "重量小计" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "当前仓库库存" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "总库存数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "库存下限" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "需求数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "报损数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "销售价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "货架号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "生产日期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "保质期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "到期日期" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "工艺1" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "工艺2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "工艺3" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "工艺4" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "工艺5" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产地" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "品牌" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "材质" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "其它属性" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "建档时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后变更时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后进货时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品简介" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "图片路径" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            ' After the last column i is 41, so each array keeps 42 slots. This trimming must come
            ' before the column loop, or that loop would run to index 100 and try to add columns
            ' with no name.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)
            dt_t = New DataTable
            For j = 0 To DGVCOL_name.GetUpperBound(0)
                dt_t.Columns.Add(DGVCOL_name(j), DGVCOL_Type(j))
            Next
            ' Starts the grid with LOC_Int_Dgv_Row_Num empty rows whose 序号 holds 1, 2, 3 and so
            ' on. If that value is zero or less, the loop adds no rows.
            For j = 1 To LOC_Int_Dgv_Row_Num
                Dim dr As DataRow = dt_t.NewRow
                dr.Item("序号") = j
                dt_t.Rows.Add(dr)
            Next

            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt_t
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            ' Combines the form name and grid name. For example, a form named frmyw_jq with a grid
            ' named DGV gives frmyw_jq.DGV.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' These properties return the arrays themselves, not copies, so Class_Dgv receives the
            ' trimmed 42-entry arrays built above.
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            ' The column settings that follow walk DGV.Columns, so they come after the table has
            ' been handed to the grid here.
            Class_Dgv.OC_Dt_To_Dgv()
            ' The grid as a whole is made editable so that the per-column ReadOnly values below
            ' decide what the user can change.
            DGV.ReadOnly = False

            '======自定义部分
            For j = 0 To Me.DGV.Columns.Count - 1
                Me.DGV.Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Only 产品编号, 产品名称, 数量, 数量2, 备注 and 批次 stay editable, and 生产日期 joins them when DjYwlx
            ' is 借入. Every other column is locked. A new editable column has to be added to this
            ' Select.
            For j = 0 To DGV.Columns.Count - 1
                Select Case Me.DGV.Columns(j).Name
                    Case "产品编号", "产品名称"
                        DGV.Columns(j).ReadOnly = False
                    Case "数量", "数量2", "备注"
                        DGV.Columns(j).ReadOnly = False
                    Case "批次"
                        DGV.Columns(j).ReadOnly = False
                    Case Else
                        DGV.Columns(j).ReadOnly = True
                End Select
                If DjYwlx = "借入" Then
                    Select Case Me.DGV.Columns(j).Name
                        Case "生产日期" : DGV.Columns(j).ReadOnly = False
                    End Select
                End If
            Next
            ' This runs after the ReadOnly pass so it works on the final set of editable columns.
            ' Defaults, column hiding, totals and window state then follow in that order.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(Me.DGV)
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch Ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & Ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the current array reference, so callers see whatever Dgv_init last stored.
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
    Private Sub Check_Qx()
        ' The first list holds price and cost columns and the second holds stock columns. Both go
        ' to the shared helper together with this grid.
        Mdl_公共子程序.Set_DGV_YgQx(Me.DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数", "当前仓库库存"})
        Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, DjYwlx)
        ' Beyond the column handling above, the label lbhjcb is hidden when the employee check for
        ' 禁看所有单价金额 returns True.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            Me.lbhjcb.Visible = False
        End If
    End Sub
    Private Sub DGV_Default_Val()
        ' Builds parallel arrays of column names and default text. Index i starts at -1 so the
        ' first pair lands at index 0.
        Dim s(100), t(100) As String, i As Int32 = -1
        i += 1 : s(i) = "数量" : t(i) = "0"
        i += 1 : s(i) = "数量2" : t(i) = "0"
        i += 1 : s(i) = "备注" : t(i) = ""
        i += 1 : s(i) = "成本金额" : t(i) = "0"
        i += 1 : s(i) = "重量小计" : t(i) = "0"
        ' After five pairs i is 4, so both arrays are cut to five entries before being passed on.
        ReDim Preserve s(i), t(i)
        DGV.YwDjTable.Set_Default_ColName_Val(s, t)
        DGV.YwDjTable.Ywlx = DjYwlx
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Runs after any cell edit. Only the quantity, production-date and batch columns get extra
    ''' handling, and the Finally block recalculates totals even when handling fails.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case Me.DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2"
                    Dim s As String = ""
                    ' A DBNull cell is left as an empty string, which becomes 0 below instead of
                    ' being parsed.
                    If IsDBNull(Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        s = CType(Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, String)
                    End If
                    Dim s_Val As Decimal = 0
                    If s = "" Then
                        s_Val = 0
                    Else
                        ' The typed text goes through CmpGs. If the result is above OC_Max_Val,
                        ' the user is warned and 0 is stored. For example, with a limit of 1000,
                        ' an entry that evaluates to 1500 is saved as 0.
                        s_Val = CmpGs(s)
                        If s_Val > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！") : s_Val = 0
                        End If
                    End If
                    Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = s_Val
                    ' The cleaned value is written back first so Re_Cmp_RowVal works from the
                    ' stored number. The column name tells it which quantity changed.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case "生产日期"
                    '生产日期          
                    Me.DGV.YwDjTable.cmp_dqrq(Me.DGV, e.RowIndex)
                Case "批次"
                    Dim scrq$ = "", dqrq$ = "", bzq$ = "", sl_kc_old As Decimal = 0
                    ' The lookup uses the row's product code, the warehouse in cmbck and the
                    ' entered batch. The scrq, dqrq and bzq values left after the call overwrite
                    ' the row's 生产日期, 到期日期 and 保质期 cells.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(e.RowIndex).Cells("产品编号").Value), Me.cmbck.Text, OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(e.RowIndex).Cells("批次").Value), scrq, dqrq, bzq, sl_kc_old)
                    Me.DGV.Rows(e.RowIndex).Cells("保质期").Value = bzq
                    Me.DGV.Rows(e.RowIndex).Cells("生产日期").Value = scrq
                    Me.DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq
            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Reacts only to a right click while BtnEdit is enabled, so the menu never opens while
        ' editing is disabled.
        If e.Button = Windows.Forms.MouseButtons.Right And Me.BtnEdit.Enabled = True Then
            If Me.BtnEdit.Visible = False Then
                For Each Item As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    ' When BtnEdit is hidden, every item except 查看产品ToolStripMenuItem is hidden.
                    ' That item keeps whatever visibility it already had.
                    If Item.Name <> 查看产品ToolStripMenuItem.Name Then Item.Visible = False
                Next
            Else
                For Each Item As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    Item.Visible = True
                Next
            End If



            ' MousePosition gives screen coordinates, which is what this overload of Show expects.
            Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

End Class
