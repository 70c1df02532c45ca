' Sets up and edits the line-item grid of a form whose grid business type is "报损单". Dgv_init fills
' the shared parallel arrays DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag, builds a DataTable of
' numbered blank rows from them, and hands the table to Class_Dgv for binding. It then makes only
' a few columns editable and calls DGV_Default_Val and Check_Qx to apply row defaults and
' permission rules. DGV_CellEndEdit turns typed quantities into numbers and fills date cells from
' the batch. Nearly every path ends in Re_Cmp_HjVal, so the totals are recomputed after each
' change.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal
Partial Public Class frmyw_bsd
    Inherits System.Windows.Forms.Form

#Region "表格"

    ''' <summary>
    ''' Builds the grid schema, binds it and applies edit rules. Any exception is shown in a message
    ''' box instead of propagating, and the Finally block always recomputes totals. On success
    ''' Re_Cmp_HjVal therefore runs twice.
    ''' </summary>
    Private Sub Dgv_init(
                         )
        Try
            Dim Dt As New DataTable

            ' Upper bound 100 leaves room for appending columns by index. The arrays are trimmed
            ' to the real count after the last column is added.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            ' Starts at -1 so the first increment lands on index 0. Each block increments once and
            ' then writes the same index in every array, which keeps the arrays aligned column by
            ' column.
            Dim Col_I As Integer = -1

            Col_I += 1
            DGVCOL_name(Col_I) = "序号"
            ' 序号 is the only Int32 column. Each row gets its sequence number when the rows are
            ' created.
            DGVCOL_Type(Col_I) = Type.GetType("System.Int32")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "产品编号"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "产品名称"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "规格型号"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "类别"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "单位"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "数量"
            ' Quantity is typed as String, so the bound cell holds whatever text is typed.
            ' DGV_CellEndEdit then replaces that text with the evaluated number.
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "单位2"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "单位2_换算"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "数量2"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "成本单价"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "成本金额"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""


            Col_I += 1
            DGVCOL_name(Col_I) = "备注"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "批次"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "单品重量"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "重量小计"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""


            Col_I += 1
            DGVCOL_name(Col_I) = "当前仓库库存"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "总库存数"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "库存下限"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "需求数"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "报损数"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "销售价"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            ' A False flag travels to Class_Dgv through Get_DGVCOL_DispFlag. The column is still
            ' added to the DataTable, so code can read and write it by name.
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "进货价"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "货架号"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "生产日期"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "保质期"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "到期日期"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""


            Col_I += 1
            DGVCOL_name(Col_I) = "工艺1"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "工艺2"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "工艺3"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "工艺4"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "工艺5"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""


            Col_I += 1
            DGVCOL_name(Col_I) = "产地"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""


            Col_I += 1
            DGVCOL_name(Col_I) = "品牌"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "材质"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "其它属性"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = True
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "最后进货价"
            DGVCOL_Type(Col_I) = Type.GetType("System.Decimal")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "建档时间"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "最后变更时间"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "最后进货时间"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "产品简介"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            Col_I += 1
            DGVCOL_name(Col_I) = "图片路径"
            DGVCOL_Type(Col_I) = Type.GetType("System.String")
            DGVCOL_DispFlag(Col_I) = False
            DGVCOL_Sort(Col_I) = ""

            ' After the last block Col_I is 41, so each array keeps exactly 42 elements, one per
            ' column added above.
            ReDim Preserve DGVCOL_name(Col_I)
            ReDim Preserve DGVCOL_Type(Col_I)
            ReDim Preserve DGVCOL_DispFlag(Col_I)

            Dt = New DataTable
            ' Columns are added in array order, so the grid shows them in the order of the blocks
            ' above.
            For I = 0 To DGVCOL_name.GetUpperBound(0) Step 1
                Dt.Columns.Add(DGVCOL_name(I), DGVCOL_Type(I))
            Next
            ' Pre-fills LOC_Int_Dgv_Row_Num blank rows numbered from 1. For example, 20 gives rows
            ' 序号 1 through 20, and zero or less gives an empty table.
            For ROW_I = 1 To LOC_Int_Dgv_Row_Num Step 1
                Dim Row As DataRow = Dt.NewRow
                Row("序号") = ROW_I
                Dt.Rows.Add(Row)
            Next


            ' All T_ settings must be assigned before OC_Dt_To_Dgv, which is the call that reads
            ' them.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            ' The identifier combines the form name and the grid name, for example
            ' "frmyw_bsd.DGV".
            Class_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            ' This must be read after ReDim Preserve, because Preserve allocates a new array.
            ' Reading earlier would pass the untrimmed 101-element array.
            Class_Dgv.T_DGVCOL_name = Me.Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Me.Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()

            DGV.ReadOnly = False
            ' With sorting off, clicking a header cannot reorder rows, so row positions stay
            ' matched to their 序号 values.
            For I = 0 To DGV.Columns.Count - 1 Step 1
                DGV.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' This is a whitelist. Only the six listed columns accept input and every other column
            ' becomes read-only, so a new column is locked unless it is named here.
            For I = 0 To DGV.Columns.Count - 1 Step 1
                Select Case DGV.Columns(I).Name

                    Case "产品编号", "产品名称",
                        "数量", "数量2",
                        "备注", "批次"
                        DGV.Columns(I).ReadOnly = False
                    Case Else
                        DGV.Columns(I).ReadOnly = True
                End Select
            Next

            ' Runs after the ReadOnly flags are set, so it can see which columns are editable.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            ' Defaults first, then permissions, so Check_Qx works on the final editable layout.
            ' Totals and window state come last.
            Me.DGV_Default_Val()
            Me.Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbNewLine & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the field's current array reference rather than a copy.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name As String()
        Get
            Get_DGVCOL_Name = DGVCOL_name
        End Get
    End Property

    Public ReadOnly Property Get_DGVCOL_DispFlag As Boolean()
        Get
            Get_DGVCOL_DispFlag = DGVCOL_DispFlag
        End Get
    End Property


    ''' <summary>
    ''' Applies the current user's restrictions to the grid: four price or cost columns to hide, two
    ''' stock columns to lock, plus the hiding done by Set_DGV_Hide_Dw2_XLH_PC for this document
    ''' type. When OC_Check_Ygqx reports the "禁看所有单价金额" restriction, the lbhjcb label is hidden as
    ''' well.
    ''' </summary>
    Private Sub Check_Qx(
                         )


        ' Declared with upper bound 3, so it holds exactly the four names assigned below.
        Dim Hide_ColName(3) As String
        Hide_ColName(0) = "进货价"
        Hide_ColName(1) = "最后进货价"

        Hide_ColName(2) = "成本单价"
        Hide_ColName(3) = "成本金额"


        ' Upper bound 1 gives two entries, both stock figures.
        Dim NoEdit_ColName(1) As String
        NoEdit_ColName(0) = "总库存数"
        NoEdit_ColName(1) = "当前仓库库存"
        Set_DGV_YgQx(DGV, Hide_ColName, NoEdit_ColName)

        Set_DGV_Hide_Dw2_XLH_PC(DGV, "报损单")


        If OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjcb.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Registers a starting value for five columns with DGV.YwDjTable and sets its Ywlx to "报损单".
    ''' Totals are recalculated afterwards.
    ''' </summary>
    Private Sub DGV_Default_Val(
                        )
        Dim Col_Name(100) As String
        Dim Col_Val(100) As String

        ' Same index pattern as Dgv_init: -1 plus one increment per pair keeps Col_Name and
        ' Col_Val aligned.
        Dim I As Integer = -1

        I = I + 1
        Col_Name(I) = "数量"
        Col_Val(I) = "0"
        I = I + 1
        Col_Name(I) = "数量2"
        Col_Val(I) = "0"
        I = I + 1
        Col_Name(I) = "备注"
        Col_Val(I) = ""
        I = I + 1
        Col_Name(I) = "成本金额"
        Col_Val(I) = "0"

        I = I + 1
        Col_Name(I) = "重量小计"
        Col_Val(I) = "0"


        ReDim Preserve Col_Name(I)
        ReDim Preserve Col_Val(I)


        DGV.YwDjTable.Set_Default_ColName_Val(Col_Name, Col_Val)
        DGV.YwDjTable.Ywlx = "报损单"

        Me.Re_Cmp_HjVal()
    End Sub


    ''' <summary>
    ''' Runs when a cell edit finishes. Quantity cells are normalised to a number and their row is
    ''' recomputed. A batch cell refreshes the row's date fields. Any error is reported in a message
    ''' box, and the Finally block recomputes totals for every edited column.
    ''' </summary>
    Private Sub DGV_CellEndEdit(
                                ByVal sender As Object,
                                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs
                                ) Handles DGV.CellEndEdit
        Try


            Select Case DGV.Columns(e.ColumnIndex).Name


                Case "数量", "数量2"
                    Dim SetVal As String = ""
                    ' A DBNull cell leaves SetVal empty, and the empty string becomes 0 below.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        SetVal = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If

                    Dim Cmp_Result As Decimal = 0

                    If SetVal = "" Then
                        Cmp_Result = 0
                    Else

                        ' The typed text goes to CmpGs, and its Decimal result replaces the text
                        ' in the cell.
                        Cmp_Result = CmpGs(SetVal)

                        ' An oversize result is reported and replaced with 0, not clamped. For
                        ' example, a value above OC_Max_Val ends up as 0 in the cell.
                        If Cmp_Result > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            Cmp_Result = 0
                        End If
                    End If
                    ' The number is written back before Re_Cmp_RowVal runs, so the row
                    ' recalculation reads the normalised value.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Cmp_Result
                    ' Passes the column name so the row recalculation knows whether 数量 or 数量2
                    ' changed.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case "批次"
                    Dim Scrq As String = ""
                    Dim Dqrq As String = ""
                    Dim Bzq As String = ""

                    Dim Szxhd_I As Decimal = 0

                    ' The lookup is keyed by product code, the warehouse shown in cmbck and the
                    ' new batch text. The date strings come back through the following arguments.
                    Sp.PC_Read_scrq_dqrq(
                                         OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value),
                                         cmbck.Text,
                                         OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value),
                                         Scrq,
                                         Dqrq,
                                         Bzq,
                                         Szxhd_I)
                    ' All three date cells are overwritten from the lookup results, even when
                    ' those results are empty strings.
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = Bzq
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = Scrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = Dqrq


            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbNewLine & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub


    '按键
    Private Sub DGV_MouseUp(
                            ByVal sender As Object,
                            ByVal e As MouseEventArgs
                            ) Handles DGV.MouseUp

        ' The menu opens only on a right click while BtnEdit is enabled. Visibility of the menu
        ' items follows whether BtnEdit is visible.
        If e.Button = MouseButtons.Right And BtnEdit.Enabled = True Then
            ' When BtnEdit is hidden, every item except 查看产品 is hidden. That item's own visibility
            ' is left unchanged.
            If BtnEdit.Visible = False Then
                For Each Item As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Item.Name <> Me.查看产品ToolStripMenuItem.Name Then
                        Item.Visible = False
                    End If
                Next
            Else
                ' When BtnEdit is visible, every item is restored, undoing any earlier hiding.
                For Each Item As ToolStripItem In ContextMenuStrip_Edit.Items
                    Item.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which is what this Show overload takes, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub


#End Region


End Class
