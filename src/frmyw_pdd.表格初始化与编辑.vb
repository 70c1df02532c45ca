' Sets up and runs the line grid of an inventory-count form. Dgv_init declares 48 columns in
' parallel name, type and display arrays, then builds a DataTable with a fixed number of numbered
' blank rows. It hands that table to Class_Dgv to bind onto DGV, locks every column except a few
' input columns, and applies defaults, permission hiding and totals. While the user edits,
' DGV_CellEndEdit turns typed quantities into numbers, fills dates from the production date or the
' batch, and recomputes row and grand totals. DGV_MouseUp opens the edit context menu, cut down to
' one item when the edit button is hidden.
Imports lanrinia.MyProg
Imports lanrinia.MyVal
Imports lanrinia.MyYgxx

Partial Public Class frmyw_pdd
    Inherits System.Windows.Forms.Form

    '==============================表格初始化 8========================================================================

    ''' <summary>
    ''' 表格初始化
    ''' </summary>
    Private Sub Dgv_init()
        ' Builds the column schema, creates and binds the table, then sets which columns are
        ' editable. After that it runs the defaults, the permission checks, the totals and the
        ' work-state setup, in that order.
        Try
            Dim DT As New DataTable
            '-----------设置表头------------------------------------------  
            ReDim Me.DGVCOL_name(100)
            ReDim Me.DGVCOL_Type(100)
            ReDim Me.DGVCOL_DispFlag(100)
            ' COL_NUM is the index of the last declared column. Each block raises it and then
            ' fills every array at that index, so the order of the blocks is the column order of
            ' the table.
            Dim COL_NUM As Integer
            COL_NUM = 0


            ' Column 0 is an Integer serial column. The row loop below fills it with 1, 2, 3 and
            ' so on.
            DGVCOL_name(COL_NUM) = "序号"
            DGVCOL_Type(COL_NUM) = GetType(Integer)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "产品编号"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "产品名称"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "规格型号"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""


            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "类别"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "单位"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            ' The two count-quantity columns are typed String. DGV_CellEndEdit evaluates whatever
            ' text is typed there and writes the Decimal result back into the cell.
            DGVCOL_name(COL_NUM) = "盘点数量"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "单位2"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "单位2_换算"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""


            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盘点数量2"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盘点前数量"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盘点前数量2"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盈亏数量"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盈亏数量2"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""


            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "备注"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "批次"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "成本单价"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盘点前成本金额"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盘点成本金额"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "盈亏成本金额"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "单品重量"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "重量小计"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "当前仓库库存"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "总库存数"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "库存下限"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "需求数"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "报损数"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            ' A DispFlag of False marks a column that exists in the table but is flagged as not
            ' displayed. That flag array goes to Class_Dgv through Get_DGVCOL_DispFlag.
            DGVCOL_name(COL_NUM) = "销售价"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "进货价"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "货架号"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "生产日期"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""


            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "保质期"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "到期日期"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "工艺1"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "工艺2"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "工艺3"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "工艺4"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "工艺5"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "产地"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "品牌"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "材质"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "其它属性"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = True
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "最后进货价"
            DGVCOL_Type(COL_NUM) = GetType(Decimal)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "建档时间"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "最后变更时间"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "最后进货时间"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""
            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "产品简介"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""

            COL_NUM += 1
            DGVCOL_name(COL_NUM) = "图片路径"
            DGVCOL_Type(COL_NUM) = GetType(String)
            DGVCOL_DispFlag(COL_NUM) = False
            DGVCOL_Sort(COL_NUM) = ""



            ' Cuts each array to COL_NUM + 1 entries, which is 48 here. Without this, the
            ' GetUpperBound loop below would also run over the unused slots up to index 100.
            ReDim Preserve DGVCOL_name(COL_NUM)
            ReDim Preserve DGVCOL_Type(COL_NUM)
            ReDim Preserve DGVCOL_DispFlag(COL_NUM)
            DT = New DataTable
            ' Column names become DataColumn names, so two blocks with the same name would make
            ' Columns.Add throw.
            For I As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                DT.Columns.Add(DGVCOL_name(I), DGVCOL_Type(I))
            Next
            ' Adds LOC_Int_Dgv_Row_Num blank rows numbered from 1 in 序号. For example, a value of
            ' 20 opens the grid with rows 1 to 20 and every other cell DBNull.
            For I As Integer = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                Dim dr As DataRow
                dr = DT.NewRow
                dr("序号") = I
                DT.Rows.Add(dr)
            Next
            ' All the T_ settings are assigned before OC_Dt_To_Dgv runs. The name and display
            ' arrays are read through the properties after the trim above, so Class_Dgv receives
            ' the 48-entry arrays.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = DT
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = False

            ' Sorting is turned off on every column, so rows stay in the order of their 序号
            ' numbers.
            For I As Integer = 0 To DGV.Columns.Count - 1
                DGV.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Only seven columns are user-editable: product code, product name, both count
            ' quantities, remark, batch and production date. Every other column, including the
            ' pre-count quantities and the amounts, is made read-only.
            For I As Integer = 0 To DGV.Columns.Count - 1
                Dim COL_Name As String = DGV.Columns(I).Name
                If COL_Name = "产品编号" OrElse _
                    COL_Name = "产品名称" OrElse COL_Name = "盘点数量" OrElse COL_Name = "盘点数量2" _
                    OrElse COL_Name = "备注" OrElse COL_Name = "批次" OrElse COL_Name = "生产日期" Then
                    DGV.Columns(I).ReadOnly = False
                Else
                    DGV.Columns(I).ReadOnly = True
                End If
            Next

            Me.DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(Me.DGV)

            ' Defaults are set before the permission checks and the totals, so the totals start
            ' from the "0" defaults rather than from empty cells.
            DGV_Default_Val()
            Me.Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' This runs on success as well as after the error message, so on the normal path the
            ' totals are computed twice.
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form's own array reference, not a copy. Because ReDim Preserve replaces the
    ''' array, only a read made after the trim in Dgv_init sees the 48-entry array.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return Me.DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return Me.DGVCOL_DispFlag
        End Get
    End Property

    ''' <summary>
    ''' Passes six price and cost column names and two stock column names to Set_DGV_YgQx. It then
    ''' applies the document-type hiding for "盘点单". The three labels are hidden only when the
    ''' current employee holds the "禁看所有单价金额" restriction; nothing here shows them again.
    ''' </summary>
    Private Sub Check_Qx()
        Dim Str1(5) As String
        Str1(0) = "进货价"
        Str1(1) = "最后进货价"
        Str1(2) = "成本单价"
        Str1(3) = "盘点前成本金额"
        Str1(4) = "盘点成本金额"
        Str1(5) = "盈亏成本金额"

        Dim Str2(1) As String
        Str2(0) = "总库存数"
        Str2(1) = "当前仓库库存"
        Set_DGV_YgQx(DGV, Str1, Str2)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "盘点单")
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            Lbhjcb_Pd.Visible = False
            LBhjcb_pdq.Visible = False
            lbhjcb_yk.Visible = False
        End If
    End Sub
    '=============表格值初始化==========2 =====================

    Private Sub DGV_Default_Val()
        ' ColName and DefVal are paired by index. ColNum starts at -1, so the first increment
        ' lands on index 0. The 11 pairs end at index 10, and ReDim Preserve trims both arrays to
        ' that length.
        Dim ColName(100) As String
        Dim DefVal(100) As String
        Dim ColNum As Integer
        ColNum = -1
        ColNum += 1
        ColName(ColNum) = "盘点前数量"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盘点前数量2"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盘点数量"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盘点数量2"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盈亏数量"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盈亏数量2"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "备注"
        DefVal(ColNum) = ""

        ColNum += 1
        ColName(ColNum) = "盘点前成本金额"
        DefVal(ColNum) = "0"

        ColNum += 1
        ColName(ColNum) = "盘点成本金额"
        DefVal(ColNum) = "0"
        ColNum += 1
        ColName(ColNum) = "盈亏成本金额"
        DefVal(ColNum) = "0"

        ColNum += 1
        ColName(ColNum) = "重量小计"
        DefVal(ColNum) = "0"
        ReDim Preserve ColName(ColNum)
        ReDim Preserve DefVal(ColNum)
        ' Defaults are given as strings: "0" for the quantity, amount and weight-total columns,
        ' and an empty string for 备注.
        DGV.YwDjTable.Set_Default_ColName_Val(ColName, DefVal)
        Me.DGV.YwDjTable.Ywlx = "盘点单"
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Runs after the user leaves a cell. Quantity columns are evaluated and capped, 生产日期 triggers
    ''' the date calculation, and 批次 triggers a batch lookup. Whatever column was edited, the grand
    ''' totals are recomputed in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try

            Dim Cur_col_name As String = Me.DGV.Columns(e.ColumnIndex).Name
            If Cur_col_name = "盘点数量" OrElse Cur_col_name = "盘点数量2" Then
                Dim str_num As String
                str_num = ""
                ' A DBNull or empty cell leaves str_num as "", which is stored as 0 rather than
                ' being evaluated.
                If Not IsDBNull(Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    str_num = Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
                Dim DEC_NUM As Decimal
                DEC_NUM = 0
                If str_num = "" Then
                    DEC_NUM = 0
                Else
                    ' The text goes through CmpGs. If the result is above OC_Max_Val, the user is
                    ' warned and the cell becomes 0, so an oversized entry never reaches the row
                    ' calculation.
                    DEC_NUM = CmpGs(str_num)
                    If DEC_NUM > OC_Max_Val Then
                        MsgBox("您录入的数值过大，请检查！")
                        DEC_NUM = 0
                    End If
                End If
                ' Writing DEC_NUM back replaces the typed text with the computed number.
                ' Re_Cmp_RowVal receives the column name, so it knows which of the two quantities
                ' changed.
                Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DEC_NUM
                Re_Cmp_RowVal(e.RowIndex, Me.DGV.Columns(e.ColumnIndex).Name)
            ElseIf Cur_col_name = "生产日期" Then
                Me.DGV.YwDjTable.cmp_dqrq(DGV, e.RowIndex)
            ElseIf Cur_col_name = "批次" Then

                ' These start empty, so any date the lookup leaves unset is written to the row as
                ' an empty string. Cbdj also receives a value but is not written to the grid here.
                Dim chrq As String
                chrq = ""

                Dim dqrq As String
                dqrq = ""

                Dim baozhiqi As String
                baozhiqi = ""

                Dim Cbdj As Decimal
                Cbdj = 0
                ' The batch lookup is keyed by the row's product code, the warehouse shown in
                ' cmbck and the batch just entered.
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(e.RowIndex).Cells("产品编号").Value), Me.cmbck.Text, _
                                 OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(e.RowIndex).Cells("批次").Value), _
                                 chrq, dqrq, baozhiqi, Cbdj)
                Me.DGV.Rows(e.RowIndex).Cells("保质期").Value = baozhiqi
                ' Setting 生产日期 from code does not raise CellEndEdit, so 到期日期 comes from this
                ' lookup and not from cmp_dqrq.
                Me.DGV.Rows(e.RowIndex).Cells("生产日期").Value = chrq
                Me.DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq
            End If
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub


    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only on a right-click while BtnEdit is enabled. `And` evaluates both
        ' conditions every time.
        If e.Button = Windows.Forms.MouseButtons.Right And Me.BtnEdit.Enabled = True Then
            ' When the edit button is hidden, every item except 查看产品 is hidden. 查看产品 keeps
            ' whatever visibility it already had.
            If Me.BtnEdit.Visible = False Then
                For Each Itm As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If Itm.Name <> 查看产品ToolStripMenuItem.Name Then
                        Itm.Visible = False
                    End If
                Next
            Else
                For Each Itm As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    Itm.Visible = True
                Next
            End If


            ' Control.MousePosition is in screen coordinates, which is what this Show overload
            ' expects, so the menu opens at the cursor.
            Me.ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub


End Class
