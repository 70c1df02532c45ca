' Builds and drives the item grid of the transfer form. Dgv_init records a column schema in
' parallel arrays and turns it into a DataTable of blank numbered rows. It hands that table to
' Class_Dgv to bind to DGV, locks every column except a few, sets default values through
' DGV_Default_Val, applies permission hiding in Check_Qx and recomputes totals. DGV_CellEndEdit
' normalizes quantities and fills batch dates after each edit, and DGV_MouseUp shows the edit
' menu. The schema arrays reach Class_Dgv through two read-only properties, so they must be filled
' before OC_Dt_To_Dgv runs.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal

Partial Public Class frmyw_zcd
    Inherits System.Windows.Forms.Form

#Region "   窗体代码---------------------------------------------表格相关"
    Private Sub Dgv_init()
        Dim Dt As DataTable
        Dim i As Integer
        Try

            Dt = New DataTable


            ' Arrays get 101 slots up front and are trimmed later. DGVCOL_Sort is written below
            ' but not resized here, so it must already have at least as many slots as there are
            ' columns.
            ReDim DGVCOL_name(100), DGVCOL_Type(100), DGVCOL_DispFlag(100)
            ' Starting at -1 with a pre-increment puts the first column at index 0. After the 43
            ' entries below, i ends at 42, the last used index.
            i = -1
            i = i + 1 : DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(Integer) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "产品编号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "产品名称" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "规格型号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "类别" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            ' Quantity columns are typed String so a cell can hold whatever the user types.
            ' DGV_CellEndEdit evaluates that text with CmpGs and writes a Decimal back.
            i = i + 1 : DGVCOL_name(i) = "数量" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "单位2_换算" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "数量2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "成本单价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "成本金额" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "备注" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "批次" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""



            i = i + 1 : DGVCOL_name(i) = "单品重量" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i = i + 1 : DGVCOL_name(i) = "重量小计" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""


            i = i + 1 : DGVCOL_name(i) = "转出仓库当前库存数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i = i + 1 : DGVCOL_name(i) = "转入仓库当前库存数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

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

            ' Trims to index i, e.g. upper bound 42 for 43 columns, so the loop below adds only
            ' filled names and not the empty slots 43–100.
            ReDim Preserve DGVCOL_name(i), DGVCOL_Type(i), DGVCOL_DispFlag(i)

            ' Replaces the table created at the start, so only this one reaches the grid.
            Dt = New DataTable
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                Dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next


            Dim j As Integer
            Dim DR As DataRow
            ' Pre-creates LOC_Int_Dgv_Row_Num blank rows numbered 1..N in 序号. If the count is zero
            ' or less, the loop does not run and the grid starts with no rows.
            For j = 1 To LOC_Int_Dgv_Row_Num
                DR = Dt.NewRow
                DR("序号") = j

                Dt.Rows.Add(DR)
            Next

            ' All T_ properties are set before OC_Dt_To_Dgv, which is called after them. The table
            ' name comes out as "frmyw_zcd.DGV".
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = Me.DGV
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name + "." + Me.DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()
            ' Makes the grid editable as a whole; the per-column ReadOnly flags below then narrow
            ' editing down.
            DGV.ReadOnly = False

            Dim k As Integer
            ' Turns off column sorting so rows keep the 序号 order they were created in.
            For k = 0 To DGV.Columns.Count - 1
                Me.DGV.Columns(k).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For k = 0 To DGV.Columns.Count - 1


                ' Exact name match: only product number, product name, the two quantities, note
                ' and batch stay editable, and every other column is locked.
                Select Case DGV.Columns(k).Name
                    Case "产品编号", "产品名称"
                        DGV.Columns(k).ReadOnly = False
                    Case "数量", "数量2", "备注", "批次"
                        DGV.Columns(k).ReadOnly = False
                    Case Else
                        DGV.Columns(k).ReadOnly = True
                End Select
            Next

            ' Runs once the per-column ReadOnly flags are final.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            Call DGV_Default_Val()

            Call Check_Qx()
            Call Re_Cmp_HjVal()

            Call Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" + vbCrLf + ex.Message)
        Finally
            ' In Finally, so totals are refreshed even if a step above threw. On success they are
            ' recomputed several times, here, at the line above and inside DGV_Default_Val.
            Call Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form's own array reference, so Class_Dgv sees the same array Dgv_init filled.
    ''' </summary>
    ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return Me.DGVCOL_name
        End Get
    End Property

    ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return Me.DGVCOL_DispFlag
        End Get
    End Property

    Private Sub Check_Qx()


        ' STR1 lists price and cost columns and STR2 lists stock-count columns, handed to
        ' Set_DGV_YgQx as two separate groups.
        Dim STR1() As String = New String() {"进货价", "最后进货价", "成本单价", "成本金额"}
        Dim STR2() As String = New String() {"总库存数", "转出仓库当前库存数", "转入仓库当前库存数"}
        Call Set_DGV_YgQx(Me.DGV, STR1, STR2)

        Call Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "转仓单")

        ' When this permission check returns True, the total-cost label is hidden along with the
        ' grid columns.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            Me.lbhjcb.Visible = False
        End If

    End Sub
    Private Sub DGV_Default_Val()

        Dim FieldName() As String
        Dim FieldVal() As String

        Dim i As Integer

        ' Same pattern as the column schema: five pairs, then trimmed to index 4. Defaults are
        ' strings, including "0" for Decimal columns.
        ReDim FieldName(100), FieldVal(100)
        i = -1
        i = i + 1 : FieldName(i) = "数量" : FieldVal(i) = "0"
        i = i + 1 : FieldName(i) = "数量2" : FieldVal(i) = "0"
        i = i + 1 : FieldName(i) = "备注" : FieldVal(i) = ""
        i = i + 1 : FieldName(i) = "成本金额" : FieldVal(i) = "0"
        i = i + 1 : FieldName(i) = "重量小计" : FieldVal(i) = "0"


        ReDim Preserve FieldName(i), FieldVal(i)
        Me.DGV.YwDjTable.Set_Default_ColName_Val(FieldName, FieldVal)

        Me.DGV.YwDjTable.Ywlx = "转仓单"


        Call Re_Cmp_HjVal()

    End Sub
    ''' <summary>
    ''' Handles every cell edit. Only quantity and batch columns get special handling, but totals
    ''' are recomputed for any column in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2"

                    Dim sz_str As String
                    Dim sz_dec As Decimal
                    sz_str = ""
                    ' A DBNull cell leaves sz_str empty, which becomes 0 below.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        ' Assigns the cell value to a String through implicit conversion.
                        sz_str = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If


                    sz_dec = 0
                    If sz_str = "" Then
                        sz_dec = 0
                    Else
                        ' CmpGs turns the typed text into a Decimal. A result above OC_Max_Val
                        ' shows a warning and is replaced by 0.
                        sz_dec = CmpGs(sz_str)
                        If sz_dec > MDL_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！") : sz_dec = 0
                        End If
                    End If

                    ' Writes the normalized number back, so an empty or oversized entry shows as
                    ' 0.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = sz_dec


                    ' Passes the edited column's name so the row's dependent values are recomputed
                    ' from the quantity that changed.
                    Call Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case "批次"
                    Dim sc_rq, dq_rq, bzq As String
                    Dim dw2_hsl As Decimal
                    ' The outputs start empty, so the three date cells get blanks if the lookup
                    ' assigns nothing.
                    sc_rq = "" : dq_rq = "" : bzq = "" : dw2_hsl = 0
                    ' Looks up by product number, the warehouse in cmbck.Text and the batch,
                    ' returning production date, expiry date, shelf life and dw2_hsl through ByRef
                    ' arguments.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), sc_rq, dq_rq, bzq, dw2_hsl)
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = bzq : DGV.Rows(e.RowIndex).Cells("生产日期").Value = sc_rq : DGV.Rows(e.RowIndex).Cells("到期日期").Value = dq_rq



            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" + vbCrLf + ex.Message)
        Finally

            Call Re_Cmp_HjVal()
        End Try
    End Sub

#End Region

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Only reacts to a right click while the edit button is enabled.
        If (e.Button = System.Windows.Forms.MouseButtons.Right) And (BtnEdit.Enabled = True) Then
            ' A hidden edit button leaves only the 查看产品 item visible. Otherwise every item is
            ' shown again, which is needed because hidden items stay hidden between openings.
            If BtnEdit.Visible = False Then
                For Each MyItem As Windows.Forms.ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If MyItem.Name <> 查看产品ToolStripMenuItem.Name Then MyItem.Visible = False
                Next
            Else
                For Each MyItem As Windows.Forms.ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    MyItem.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, so the menu opens at the cursor.
            Me.ContextMenuStrip_Edit.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
        End If
    End Sub

End Class
