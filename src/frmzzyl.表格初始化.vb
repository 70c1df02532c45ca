Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid of finished products to assemble (产品编号 and 数量 are entered there).
    ''' </summary>
    Private Sub DGVCp_init()
        Try
            Dim Cols() As String = {"序号", "产品编号", "产品名称", "规格型号", "类别", "单位", "数量", "单位2", "单位2_换算", "数量2", "总库存数", "库存下限", "需求数", "报损数", "单品重量", "销售价", "进货价", "最后进货价", "成本单价", "货架号", "产地", "品牌", "材质", "其它属性", "生产日期", "保质期", "到期日期", "建档时间", "最后变更时间", "最后进货时间", "备注", "产品简介", "图片路径"}
            Dim tmp_dt As New DataTable
            ' DGVCOL_name and DGVCOL_DispFlag are form-level arrays, resized to the column count
            ' here and handed to Cp_Dgv below. Each entry lines up with the tmp_dt column of the
            ' same index.
            ReDim DGVCOL_name(Cols.GetUpperBound(0))
            ReDim DGVCOL_DispFlag(Cols.GetUpperBound(0))
            For i As Integer = 0 To Cols.GetUpperBound(0)
                DGVCOL_name(i) = Cols(i)
                DGVCOL_DispFlag(i) = Not (Cols(i) = "产品简介" Or Cols(i) = "图片路径")
                Select Case Cols(i)
                    Case "序号"
                        tmp_dt.Columns.Add(Cols(i), GetType(Integer))
                    ' Only these columns and 序号 are typed as numbers. 数量 and 数量2 fall to String,
                    ' and CellValidating writes the parsed Decimal back into those cells.
                    Case "总库存数", "库存下限", "需求数", "报损数", "单品重量", "销售价", "进货价", "最后进货价", "成本单价", "单位2_换算"
                        tmp_dt.Columns.Add(Cols(i), GetType(Decimal))
                    Case Else
                        tmp_dt.Columns.Add(Cols(i), GetType(String))
                End Select
            Next
            ' Products are typed into fixed blank rows numbered 1 to LOC_Int_Dgv_Row_Num, and a
            ' count of 0 or less makes none. Their 产品编号 stays DBNull, which ToString turns into an
            ' empty string, so Disp_DGVkcyl skips them.
            For n As Integer = 1 To LOC_Int_Dgv_Row_Num
                Dim r As DataRow = tmp_dt.NewRow
                r("序号") = n
                tmp_dt.Rows.Add(r)
            Next

            ' Each call makes a new local helper for this grid, while DGVkcyl uses the form-level
            ' Class_Dgv.
            Dim Cp_Dgv As New Class_SQLRD_DT_DGV
            Cp_Dgv.T_Add_NO = True
            Cp_Dgv.T_Dgv = DGVCP
            Cp_Dgv.T_Dt = tmp_dt
            Cp_Dgv.T_RowHeadersVisible = True
            Cp_Dgv.T_SQLreader = Nothing
            Cp_Dgv.T_Sumcol_hjcols = New String() {}
            Cp_Dgv.T_Sumcol_Text = ""
            Cp_Dgv.T_table_Name = Me.Name & "." & DGVCP.Name
            Cp_Dgv.T_DGVCOL_name = DGVCOL_name
            Cp_Dgv.T_DGVCOL_DispFlag = DGVCOL_DispFlag
            Cp_Dgv.OC_Dt_To_Dgv()

            ' The grid is opened for editing and then locked column by column. Sorting is turned
            ' off everywhere, and only the five columns named below accept input.
            DGVCP.ReadOnly = False
            For i As Integer = 0 To DGVCP.Columns.Count - 1
                DGVCP.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Select Case DGVCP.Columns(i).Name
                    Case "产品编号", "产品名称", "数量", "数量2", "备注"
                        DGVCP.Columns(i).ReadOnly = False
                    Case Else
                        DGVCP.Columns(i).ReadOnly = True
                End Select
            Next
            ' This comes after the ReadOnly loop, so the editable columns are already settled when
            ' their back colour is set.
            DGVCP.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGVCP)
            ' Defaults pair by position: 数量 gets "0", 数量2 gets "0" and 备注 gets an empty string.
            ' Both arrays must keep the same length and order.
            DGVCP.YwDjTable.Set_Default_ColName_Val(New String() {"数量", "数量2", "备注"}, New String() {"0", "0", ""})
            DGVCP.YwDjTable.Ywlx = "组装预览"
            ' Column hiding runs last, after OC_Dt_To_Dgv has created the columns it looks up by
            ' name.
            Check_Qx(DGVCP)
        Catch ex As Exception
            ' A failure anywhere above leaves the grid as far as it got and only reports the
            ' message.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty table of parts that Disp_DGVkcyl fills after a preview: the product fields
    ''' that Class_Ywdj_Table.filed_SP_Datarow_ADD writes, and the preview's own columns.
    ''' </summary>
    Private Sub DGVkcyl_init()
        Try
            ' Dt is replaced on each call, so every preview from Disp_DGVkcyl starts from an empty
            ' table with the same layout.
            Dt = New DataTable
            Dim StrCols() As String = {"产品编号", "产品名称", "规格型号", "类别", "单位", "单位2", "单位2_换算", "供应商", "进出仓库名称", "货架号", "产地", "品牌", "材质", "其它属性", "建档时间", "最后变更时间", "最后进货时间", "产品简介", "图片路径"}
            Dim DecCols() As String = {"仓库库存数", "上期需求", "本次需求", "组装可用", "欠缺量", "低于下限", "仓库库存数2", "上期需求2", "本次需求2", "组装可用2", "欠缺量2", "低于下限2", "总库存数", "单品重量", "库存下限", "销售价", "进货价", "最后进货价", "成本单价", "需求数", "报损数"}
            ' Columns go in this order: 选取, 序号, the text fields, the decimal fields, then the 成品
            ' and 组装 flags. The name and display arrays below are read back from this order.
            Dt.Columns.Add("选取", GetType(Boolean))
            Dt.Columns.Add("序号", GetType(Integer))
            For Each c As String In StrCols
                Dt.Columns.Add(c, GetType(String))
            Next
            For Each c As String In DecCols
                Dt.Columns.Add(c, GetType(Decimal))
            Next
            Dt.Columns.Add("成品", GetType(Boolean))
            Dt.Columns.Add("组装", GetType(Boolean))

            Dim Names(Dt.Columns.Count - 1) As String
            Dim Disp(Dt.Columns.Count - 1) As Boolean
            For i As Integer = 0 To Dt.Columns.Count - 1
                Names(i) = Dt.Columns(i).ColumnName
                Disp(i) = Not (Names(i) = "产品简介" Or Names(i) = "图片路径")
            Next

            ' Class_Dgv is form-level, so these settings stay in force for its later
            ' OC_Dgv_XH_rewrite and DGVColumnHeaderMouseClick calls.
            Class_Dgv.T_Add_NO = False
            Class_Dgv.T_Dgv = DGVkcyl
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGVkcyl.Name
            Class_Dgv.T_DGVCOL_name = Names
            Class_Dgv.T_DGVCOL_DispFlag = Disp
            Class_Dgv.OC_Dt_To_Dgv()

            ' Only the pick box and the warehouse for the documents made from the preview are
            ' entered by hand.
            DGVkcyl.ReadOnly = False
            For i As Integer = 0 To DGVkcyl.Columns.Count - 1
                DGVkcyl.Columns(i).ReadOnly = Not (DGVkcyl.Columns(i).Name = "选取" Or DGVkcyl.Columns(i).Name = "进出仓库名称")
            Next
            Check_Qx(DGVkcyl)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Hides price columns from staff without 查看进货价 and the second unit where it is not used.
    ''' </summary>
    Private Sub Check_Qx(ByVal G As DataGridView)
        ' Both grids use the same two lists, so a column name that only one grid has is still
        ' passed when the other grid is checked.
        Set_DGV_YgQx(G, New String() {"进货价", "最后进货价", "成本单价"}, New String() {"总库存数", "仓库库存数"})
        ' 组装预览 is the same business type that DGVCp_init sets on DGVCP.YwDjTable.
        Set_DGV_Hide_Dw2_XLH_PC(G, "组装预览")
    End Sub

    ''' <summary>
    ''' The stock the preview counts for a product in the warehouses chosen in txtck. Cp_Flag is True
    ''' for a finished product of the grid, False for its parts; each kind can be told to ignore
    ''' stock (chkCp_Nokcs, chknokcs), and the earlier demand (需求数) is taken off unless chknoxql is
    ''' checked.
    ''' </summary>
    Private Function Get_SL(ByVal cpbh As String, ByVal Cp_Flag As Boolean) As Decimal
        ' Either ignore box returns 0 before any stock lookup. Otherwise, stock of 100 across the
        ' warehouses in txtck and a 需求量 of 30 give 70. Nothing stops the result from going below
        ' 0.
        If Cp_Flag And chkCp_Nokcs.Checked Then Return 0
        If Not Cp_Flag And chknokcs.Checked Then Return 0
        Dim Kcsl As Decimal = SP.Get_SP_KCSL_MultCkNmae(cpbh, txtck.Text, 0)
        If Not chknoxql.Checked Then Kcsl -= Get_Cp_Pre_load_Decimal(cpbh, "需求量")
        Return Kcsl
    End Function

    ''' <summary>
    ''' Keeps the two units of a row in step after one of them changed.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            Dim Cpbh As String = DGVCP.Rows(R).Cells("产品编号").Value.ToString
            Dim Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGVCP.Rows(R).Cells("数量").Value)
            Dim Sl2 As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGVCP.Rows(R).Cells("数量2").Value)
            ' Both quantities are read, but only the one in the other unit is rewritten. Any
            ' column name other than 数量 or 数量2 changes nothing and still returns True.
            Select Case ChgSouColName
                Case "数量"
                    DGVCP.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, Sl, "-987654321", "-987654321")
                Case "数量2"
                    DGVCP.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, Sl2)
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub DGVCP_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVCP.CellValidating
        Try
            Select Case DGVCP.Columns(e.ColumnIndex).Name
                ' Empty input is taken as 0. Text that is not numeric, or is above OC_Max_Val,
                ' cancels the edit and keeps the cursor in the cell until it is corrected.
                Case "数量", "数量2"
                    Dim newVal As Decimal = 0
                    If e.FormattedValue.ToString <> "" Then
                        If Not IsNumeric(e.FormattedValue.ToString) Then
                            e.Cancel = True
                            MsgBox("要求录入数字！", MsgBoxStyle.Information)
                            Exit Sub
                        ElseIf CDec(e.FormattedValue.ToString) > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            e.Cancel = True
                            Exit Sub
                        End If
                        newVal = CDec(e.FormattedValue.ToString)
                    End If
                    ' Re_Cmp_RowVal reads the cells, so the parsed value is written first and the
                    ' other unit is worked out from the new number. For example, clearing 数量 sets
                    ' it to 0, and 数量2 is then recomputed from 0.
                    DGVCP.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = newVal
                    Re_Cmp_RowVal(e.RowIndex, DGVCP.Columns(e.ColumnIndex).Name)
                Case "备注"
                    DGVCP.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = e.FormattedValue.ToString
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btnzzcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnzzcp.Click
        ' Both buttons go through Zz_Xs, and only the mode string differs: 组装 here and 销售 for
        ' btnZzANDXs.
        Zz_Xs("组装")
    End Sub

    Private Sub btnZzANDXs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZzANDXs.Click
        Zz_Xs("销售")
    End Sub

End Class
