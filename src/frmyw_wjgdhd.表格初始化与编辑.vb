' Sets up the editable item grid of the "外加工到货单" form and handles edits to it. Dgv_init builds
' parallel arrays of column names, types and display flags, turns them into a DataTable of
' numbered blank rows, and gives that table and the arrays to Class_Dgv to fill DGV. It then
' unlocks only the product, quantity and remark columns, sets default cell values, hides columns
' by permission and recomputes totals. After that, DGV_CellEndEdit evaluates each entered
' quantity, writes the number back, and recomputes that row and the totals. DGV_MouseUp opens the
' edit context menu, and the two read-only properties expose the form-level column arrays.
Imports lanrinia.MyTable
Imports lanrinia.[MyClass]
Imports lanrinia.MyProg.Mdl_IO

Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

#Region "初始数据"
    ''' <summary>
    ''' The position of each entry in the column list is its column index in the DataTable, so
    ''' inserting an entry shifts every column after it.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim dt As DataTable, colint As Integer, r As DataRow, Select_CellName_Allow_Edit As Boolean
            dt = New DataTable
            ' The 101 slots leave room for the list; the ReDim Preserve after the last entry trims
            ' the unused tail.
            ReDim DGVCOL_name(100), DGVCOL_Type(100), DGVCOL_DispFlag(100)
            colint = 0

            ' Each entry sets the same index in all four arrays, and colint is advanced before
            ' each new entry, which keeps the arrays aligned.
            DGVCOL_name(colint) = "序号" : DGVCOL_Type(colint) = GetType(Integer) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "产品编号" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "产品名称" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "规格型号" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "类别" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "单位" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "到货数量" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "单位2" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "单位2_换算" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "到货数量2" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "备注" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "质检" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "单品重量" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            ' DispFlag is False here, as it is for 销售价, 进货价, the 工艺 columns and the last six
            ' entries; the flags reach Class_Dgv through T_DGVCOL_DispFlag.
            DGVCOL_name(colint) = "成本单价" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "总库存数" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "库存下限" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "需求数" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "报损数" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "销售价" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "进货价" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "货架号" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""

            colint += 1
            DGVCOL_name(colint) = "工艺1" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "工艺2" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "工艺3" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "工艺4" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "工艺5" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""

            colint += 1
            DGVCOL_name(colint) = "产地" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "品牌" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "材质" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "其它属性" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = True : DGVCOL_Sort(colint) = ""

            colint += 1
            DGVCOL_name(colint) = "最后进货价" : DGVCOL_Type(colint) = GetType(Decimal) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "建档时间" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "最后变更时间" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "最后进货时间" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "产品简介" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""
            colint += 1
            DGVCOL_name(colint) = "图片路径" : DGVCOL_Type(colint) = GetType(String) : DGVCOL_DispFlag(colint) = False : DGVCOL_Sort(colint) = ""

            ' The list has 36 entries, so colint ends at 35 and the three arrays shrink from 101
            ' slots to 36.
            ReDim Preserve DGVCOL_name(colint), DGVCOL_Type(colint), DGVCOL_DispFlag(colint)
            dt = New DataTable
            For i As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                ' Each array entry becomes one DataTable column with its name and .NET type.
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next
            ' LOC_Int_Dgv_Row_Num blank rows are created in advance with only 序号 filled in. With a
            ' value of 20, the grid opens with rows numbered 1 to 20.
            For i As Integer = 1 To LOC_Int_Dgv_Row_Num
                r = dt.NewRow
                r("序号") = i
                dt.Rows.Add(r)
            Next i

            ' Class_Dgv receives the target grid, the table, a table name made of the form name
            ' plus the grid name, and the column arrays. OC_Dt_To_Dgv then fills DGV, and every
            ' step below needs those grid columns to exist.
            With Class_Dgv
                .T_Add_NO = True
                .T_Dgv = DGV
                .T_Dt = dt
                .T_RowHeadersVisible = True
                .T_SQLreader = Nothing
                .T_Sumcol_hjcols = {}
                .T_Sumcol_Text = ""
                .T_table_Name = Me.Name & "." & DGV.Name
                .T_DGVCOL_name = Get_DGVCOL_Name
                .T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                .OC_Dt_To_Dgv()
                ' The whole grid is made writable first, and the loop below then locks every
                ' column except the five entry columns.
                DGV.ReadOnly = False
                For i As Integer = 0 To DGV.Columns.Count - 1
                    ' Header sorting is turned off on every column, so clicking a header cannot
                    ' reorder the pre-numbered rows.
                    DGV.Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                For i As Integer = 0 To DGV.Columns.Count - 1
                    ' Columns are matched by name, so the position of a column in the grid does
                    ' not decide whether it can be edited.
                    Select Case DGV.Columns.Item(i).Name
                        Case "产品编号", "产品名称", "到货数量", "到货数量2", "备注"
                            Select_CellName_Allow_Edit = True
                        Case Else
                            Select_CellName_Allow_Edit = False
                    End Select
                    '将需要手工录入数量或者操作的列进行放开：如数量，添加备注复选是否选择等处理！

                    If Select_CellName_Allow_Edit Then DGV.Columns.Item(i).ReadOnly = False Else DGV.Columns.Item(i).ReadOnly = True
                Next i

                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
                DGV.YwDjTable.FrmObject = Me
                ' Order of steps: defaults first, then Check_Qx hides columns, then totals are
                ' recomputed, and then the form is switched to the state held in Work_State_str.
                DGV_Default_Val()
                Check_Qx()
                Re_Cmp_HjVal()
                Set_Window_Work_State(Work_State_str)
            End With
        Catch ex As Exception
            ' Any failure during setup is shown in a message box and not rethrown, so the form
            ' stays open with whatever part of the grid was already built.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' This runs on both the success and the failure paths, so totals are refreshed even
            ' when setup stopped partway.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            ' The form's own array is returned, not a copy, so a caller that writes into it
            ' changes the form's column list.
            Return DGVCOL_name
        End Get
    End Property
    ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    '检查权限，隐藏一些列
    Private Sub Check_Qx()
        ' qxc and qxc2 are two separate column groups passed to Set_DGV_YgQx: the cost and
        ' purchase-price columns go in the first, and the stock total goes in the second.
        Dim qxc() As String = {"进货价", "最后进货价", "成本单价", "成本金额"}, qxc2() As String = {"总库存数"}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, qxc, qxc2)
        ' Further columns are hidden for the business type "外加工到货单", which is the same value later
        ' stored in YwDjTable.Ywlx.
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "外加工到货单")
    End Sub

    Private Sub DGV_Default_Val()
        ' Defaults are two parallel arrays that pair a column name with a value at the same index;
        ' ii starts at -1, so the first entry lands at index 0.
        Dim colname(100) As String, defval(100) As String, ii As Integer = -1
        ii += 1
        colname(ii) = "到货数量" : defval(ii) = "0"
        ii += 1
        colname(ii) = "到货数量2" : defval(ii) = "0"
        ii += 1
        colname(ii) = "备注" : defval(ii) = ""

        ' With three entries ii ends at 2, so both arrays are trimmed to three elements before
        ' they are passed on.
        ReDim Preserve colname(ii), defval(ii)
        DGV.YwDjTable.Set_Default_ColName_Val(colname, defval)
        DGV.YwDjTable.Ywlx = "外加工到货单"
        ' The supplier number is read from Uc_Gys1 at the moment this method runs.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh

        Re_Cmp_HjVal()
    End Sub

    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            ' Only the two quantity columns are processed; edits to the other columns only lead to
            ' the total recalculation in Finally.
            Select Case DGV.Columns.Item(e.ColumnIndex).Name
                Case "到货数量", "到货数量2"
                    Dim val As String = "", val2 As Decimal
                    ' A DBNull cell is read as an empty string, so a cleared quantity becomes 0
                    ' and does not raise an error.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    val2 = 0
                    If val = "" Then
                        val2 = 0
                    Else
                        ' Non-empty text goes through CmpGs to become a Decimal. If CmpGs throws,
                        ' the Catch reports it, and the cell keeps the raw text without a row
                        ' recalculation.
                        val2 = CmpGs(val)
                        ' The message and the reset to 0 both belong to the single-line If, so a
                        ' value above OC_Max_Val produces one message and is stored as 0.
                        If val2 > MyVal.Mdl_全局常量.OC_Max_Val Then MsgBox("您录入的数值过大，请检查！") : val2 = 0
                    End If

                    ' The evaluated number replaces what was typed. Re_Cmp_RowVal is then told
                    ' which of the two quantity columns changed in that row.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = val2
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns.Item(e.ColumnIndex).Name)
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Totals are recomputed after every edit in any column, including edits that failed.
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right click while BtnEdit is enabled.
        If (e.Button = System.Windows.Forms.MouseButtons.Right) And (BtnEdit.Enabled) Then
            ' When BtnEdit is hidden, every item except 查看产品 is hidden, and 查看产品 keeps the
            ' visibility it already had; otherwise all items are shown.
            If BtnEdit.Visible = False Then
                For Each r As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If r.Name <> 查看产品ToolStripMenuItem.Name Then r.Visible = False
                Next
            Else
                For Each r As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    r.Visible = True
                Next
            End If
            ' MousePosition gives screen coordinates, which is what this Show overload takes, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
#End Region

End Class
