' Builds the editable line-item grid for this form and handles edits made in it. Dgv_init
' describes every column in the shared DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag arrays. It
' turns them into a DataTable of blank numbered rows and hands that table and the arrays, through
' the two read-only properties, to Class_Dgv. It then sets which columns are editable and applies
' defaults, permission hiding, totals and finally the window work state. After setup, CellEndEdit
' turns each typed quantity into a number and recomputes the row and the totals, and a right click
' opens the edit menu.
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form


    Private Sub Dgv_init()
        ' An exception in any step below is shown in a message box rather than thrown, and Finally
        ' recomputes the totals whether setup succeeded or not.
        Try

#Region "定义表单列结构"

            Dim Tmp_Cols As Integer
            Dim temp_dt As DataTable
            Dim r As DataRow

            temp_dt = New DataTable
            ' The arrays start with 101 slots so columns can be filled by index without resizing;
            ' they are trimmed to the real count after the list.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            Tmp_Cols = 0
            ' Each line fills the same index in all the parallel arrays and then advances
            ' Tmp_Cols. The type set here becomes the DataTable column type, and DispFlag False
            ' marks a column for hiding, as with the price and cost columns.
            DGVCOL_name(Tmp_Cols) = "序号" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Int32") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "产品编号" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "产品名称" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "规格型号" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "类别" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "单位" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            ' Quantity columns such as this one are typed String, not Decimal, so a cell holds
            ' whatever the user typed until CellEndEdit replaces it with the evaluated number.
            DGVCOL_name(Tmp_Cols) = "总数量" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "单位2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "单位2_换算" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1  '带小数点
            DGVCOL_name(Tmp_Cols) = "总数量2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "合格数量" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "合格数量2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "不合格数量" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "不合格数量2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "采购订单编号" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "订单数" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "已累计验收总数" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "已累计验收合格" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "备注" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "单品重量" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "成本单价" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "总库存数" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "库存下限" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "需求数" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "报损数" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "销售价" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "进货价" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "货架号" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "工艺1" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "工艺2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "工艺3" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "工艺4" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "工艺5" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "产地" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "品牌" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "材质" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "其它属性" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = True : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "最后进货价" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.Decimal") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "建档时间" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "最后变更时间" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "最后进货时间" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "产品简介" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "图片路径" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            DGVCOL_name(Tmp_Cols) = "辅助编号1" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = "" : Tmp_Cols += 1
            ' The last entry does not advance Tmp_Cols, so Tmp_Cols ends as the index of the last
            ' column: 45 entries give Tmp_Cols = 44.
            DGVCOL_name(Tmp_Cols) = "辅助编号2" : DGVCOL_Type(Tmp_Cols) = Type.GetType("System.String") : DGVCOL_DispFlag(Tmp_Cols) = False : DGVCOL_Sort(Tmp_Cols) = ""

            ' ReDim Preserve to upper bound 44 keeps the 45 filled slots and drops the unused
            ' ones, so GetUpperBound below and every user of the arrays sees only real columns.
            ReDim Preserve DGVCOL_name(Tmp_Cols)
            ReDim Preserve DGVCOL_Type(Tmp_Cols)
            ReDim Preserve DGVCOL_DispFlag(Tmp_Cols)

            temp_dt = New DataTable
            ' The DataTable keeps the array order. The names must stay unique, because
            ' DataTable.Columns.Add rejects a duplicate name.
            For i0 As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                temp_dt.Columns.Add(DGVCOL_name(i0), DGVCOL_Type(i0))
            Next i0


            ' Pre-creates LOC_Int_Dgv_Row_Num empty rows numbered from 1. If the count is 0 or
            ' less, no rows are added. Other cells stay DBNull until defaults or the user fill
            ' them.
            For LOC_int As Integer = 1 To LOC_Int_Dgv_Row_Num
                r = temp_dt.NewRow
                r.Item("序号") = LOC_int

                temp_dt.Rows.Add(r)
            Next

            '初始化加载
            Me.Class_Dgv.T_Add_NO = True '自动添加序号
            Me.Class_Dgv.T_Dgv = DGV
            Me.Class_Dgv.T_Dt = temp_dt
            Me.Class_Dgv.T_RowHeadersVisible = True
            Me.Class_Dgv.T_SQLreader = Nothing
            ' An empty array means Class_Dgv is given no columns to sum here.
            Me.Class_Dgv.T_Sumcol_hjcols = New String() {} '需要合计的列名称
            Me.Class_Dgv.T_Sumcol_Text = ""
            Me.Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name  '用于保存和加载表格列宽
            ' These properties return the same arrays filled above, not copies, so any later
            ' change to the arrays is visible through Class_Dgv.
            Me.Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name  '自定义列名称
            Me.Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag  '自定义列显示否
            ' This is called only after every T_ setting above is assigned. The column loops below
            ' read DGV.Columns, so they run after this binding.
            Me.Class_Dgv.OC_Dt_To_Dgv()

            ' The whole grid is made editable so that the per-column ReadOnly flags set next
            ' decide which cells accept input.
            DGV.ReadOnly = False

            ' Sorting is turned off on every column, so each row stays where its 序号 number places
            ' it.
            For i As Integer = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i
            ' Only the ten columns in the first Case accept input. Every other column becomes
            ' read-only, including any column added to the list above unless it is also named
            ' here.
            For i As Integer = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i).Name
                    Case "产品编号", "产品名称", _
                        "总数量", "总数量2", "备注", "合格数量", "合格数量2", "不合格数量", "不合格数量2", "采购订单编号"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next i
            ' This is called after the ReadOnly flags are final, because it works on the editable
            ' columns of DGV.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            Me.DGV.YwDjTable.FrmObject = Me

            ' Defaults are set, permission-based hiding is applied and totals are computed before
            ' the window work state is configured.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()

            Set_Window_Work_State(Work_State_str)  '配置窗体工作状态
#End Region
        Catch ex As Exception
            ' The error is reported and not rethrown, so the form stays open with whatever part of
            ' the grid was built.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()

        End Try

    End Sub

    ''' <summary>
    ''' Exposes the live column-name array, so callers receive the same array object the form uses.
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


    Private Sub Check_Qx()

        ' The cost and purchase price columns form the first list and the stock column the second.
        ' 成本金额 is not among the columns defined in Dgv_init.
        Mdl_公共子程序.Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数"})
        ' Uses the same business type string that DGV_Default_Val assigns to YwDjTable.Ywlx.
        Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "采购验收")

    End Sub
    ''' <summary>
    ''' Registers default cell values for the editable and order-tracking columns, then sets the
    ''' grid helper's business type and its Dwbh from Uc_Gys1.GetBh.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim DGVCOL_val(), DGVCOL_name() As String

        ReDim DGVCOL_name(100)
        ReDim DGVCOL_val(100)
        ' rowindex starts at -1 so the first pre-increment writes slot 0; after the 11 pairs it
        ' ends at 10.
        Dim rowindex As Integer = -1

        rowindex += 1 : DGVCOL_name(rowindex) = "总数量" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "总数量2" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "备注" : DGVCOL_val(rowindex) = ""
        rowindex += 1 : DGVCOL_name(rowindex) = "合格数量" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "合格数量2" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "不合格数量" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "不合格数量2" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "采购订单编号" : DGVCOL_val(rowindex) = ""
        rowindex += 1 : DGVCOL_name(rowindex) = "订单数" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "已累计验收总数" : DGVCOL_val(rowindex) = "0"
        rowindex += 1 : DGVCOL_name(rowindex) = "已累计验收合格" : DGVCOL_val(rowindex) = "0"

        ' Trimming to upper bound 10 leaves exactly the 11 pairs, with names and values aligned by
        ' index.
        ReDim Preserve DGVCOL_name(rowindex)
        ReDim Preserve DGVCOL_val(rowindex)
        DGV.YwDjTable.Set_Default_ColName_Val(DGVCOL_name, DGVCOL_val)

        DGV.YwDjTable.Ywlx = "采购验收"
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh '单位代码
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Only the six quantity columns are converted. Edits in other columns skip the Select but
    ''' still trigger the totals recompute in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "总数量", "总数量2", "合格数量", "合格数量2", "不合格数量", "不合格数量2"
                    Dim str_val As String = ""
                    ' A DBNull cell is treated as an empty string, which becomes 0 below.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        str_val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If

                    Dim dec_val As Decimal = 0
                    If str_val = "" Then
                        dec_val = 0
                    Else
                        ' CmpGs turns the typed text into a Decimal. A result above OC_Max_Val is
                        ' refused with a message and replaced by 0. An exception from the
                        ' evaluation is caught below and reported.
                        dec_val = Mdl_公式计算.CmpGs(str_val)
                        If dec_val > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            dec_val = 0
                        End If
                    End If

                    ' Writing the number back replaces the typed text, so the String-typed cell
                    ' ends up holding the evaluated result.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dec_val

                    ' The row recomputation receives the edited column's name so it knows which
                    ' quantity changed.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' This runs even after an error, so the totals stay in step with the grid.
            Re_Cmp_HjVal()
        End Try
    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right click while BtnEdit is enabled. VB's And evaluates both
        ' sides.
        If e.Button = Windows.Forms.MouseButtons.Right And Me.BtnEdit.Enabled = True Then
            ' A hidden BtnEdit cuts the menu down to 查看产品. Items hidden here stay hidden until a
            ' later right click with BtnEdit visible makes them all visible again.
            If Me.BtnEdit.Visible = False Then
                For Each mnu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If mnu.Name <> 查看产品ToolStripMenuItem.Name Then
                        mnu.Visible = False
                    End If
                Next

            Else
                For Each mnu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    mnu.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which matches this screen-based Show
            ' overload.
            Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
End Class
