' Builds and edits the item grid of the production stock-in document form. Clear_val resets the
' header controls and calls Dgv_init, which fills parallel column arrays (name, type, display
' flag) and builds a DataTable with numbered blank rows. Class_Dgv then binds that table to DGV.
' After binding, a fixed set of columns is made editable, default cell values are registered,
' price and stock columns are passed to the permission helpers, and totals are recomputed.
' DGV_CellEndEdit normalizes entered numbers or fills batch dates, then recomputes row and
' document totals; a right-click opens the edit menu.
Imports lanrinia.MyDJBH
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new document. Dgv_init runs first, so the grid is rebuilt before the
    ''' header controls, source number, flags and status labels are cleared.
    ''' </summary>
    Private Sub Clear_val()
        Dgv_init()
        Sou_djbh = ""

        ' Asks Mdl_单据编号 for a fresh document number of type "生产入库单" and shows it, so each cleared
        ' form starts with its own number.
        TxtDjbh.Text = Mdl_单据编号.GetORSet_New_Djbh("生产入库单", False, True)
        DTPrq.Value = Now
        Fill_Ck(cmbck, "生产入库单", False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        cmbrkr.Fill_Val(SysVal_Yginfo, False)
        cmbrkr.Text = ""
        Fill_scgx(cmbgx, False)
        cmbgx.Text = ""
        Lbgh.Text = Mdl_全局变量.OC_Curr_Gh
        Re_Cmp_HjVal()
        Fill_DjState(cmbDj_State, False)
        ' Both document flags go back to False so state from a previously loaded document does not
        ' carry over to the new one.
        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        txtscrwdh.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        ' Unlike the other combos, which are left blank, the send type defaults to the global
        ' setting LOA_Str_sendmessage_Scrkd.
        cmbsendywlx.Text = Mdl_全局变量.LOA_Str_sendmessage_Scrkd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        ' Empties the picture list and then refreshes its label text to match.
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: column arrays, then DataTable, then binding, editability,
    ''' defaults, permissions and totals, in that order, because each later step works on the
    ''' columns created by the earlier ones.
    ''' </summary>
    Private Sub Dgv_init()


        Try
            Dim tmp_dt As New DataTable
            ' The arrays get 101 slots as scratch space and are trimmed once all columns are
            ' known. DGVCOL_Sort is not resized here, so it must already hold at least 42 entries
            ' or the later assignments throw.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            Dim i As Integer = 0
            ' Each block writes the same index in every array, and i moves up once per block, so
            ' the arrays stay aligned: index 0 is "序号" of type Integer, index 1 is "产品编号", and so
            ' on.
            DGVCOL_name(i) = "序号"
            DGVCOL_Type(i) = GetType(Integer)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产品编号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产品名称"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "规格型号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "类别"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单位"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "数量"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            '***************增加单位及数量2**********************
            i += 1
            DGVCOL_name(i) = "单位2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单位2_换算"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "数量2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "入库单价"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "入库金额"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "备注"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "批次"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "单品重量"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "重量小计"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "当前仓库库存"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "总库存数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "库存下限"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "需求数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "报损数"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            ' A False display flag marks a column the binding helper receives as hidden through
            ' Get_DGVCOL_DispFlag; the table still keeps the column.
            DGVCOL_name(i) = "销售价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "进货价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "货架号"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "生产日期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "保质期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "到期日期"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "工艺1"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺2"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺3"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "工艺4"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "工艺5"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "产地"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "品牌"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "材质"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "其它属性"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = True
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最后进货价"
            DGVCOL_Type(i) = GetType(Decimal)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "建档时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最后变更时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "最后进货时间"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""


            i += 1
            DGVCOL_name(i) = "产品简介"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "图片路径"
            DGVCOL_Type(i) = GetType(String)
            DGVCOL_DispFlag(i) = False
            DGVCOL_Sort(i) = ""


            ' The last block leaves i at 41, so each array is cut to 42 entries (0 to 41), and the
            ' loop below adds exactly those columns.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)

            tmp_dt = New DataTable


            For x = 0 To DGVCOL_name.GetUpperBound(0)
                tmp_dt.Columns.Add(DGVCOL_name(x), DGVCOL_Type(x))
            Next

            '**************添加标准数据行*************************
            For x = 1 To LOC_Int_Dgv_Row_Num
                ' Adds LOC_Int_Dgv_Row_Num empty rows numbered from 1. If that value is below 1,
                ' the table starts with no rows.
                Dim newrow As DataRow = tmp_dt.NewRow()
                newrow("序号") = x
                tmp_dt.Rows.Add(newrow)
            Next

            ' All T_ settings must be in place before OC_Dt_To_Dgv is called, because that call
            ' uses them to fill DGV.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = tmp_dt                              '数据源
            Class_Dgv.T_RowHeadersVisible = True

            Class_Dgv.T_SQLreader = Nothing                      '表格复制用的  一般为Nothing
            ' An empty sum-column array means no column is listed for a subtotal or total.
            Class_Dgv.T_Sumcol_hjcols = New String() {}          '求和列的序号数组
            Class_Dgv.T_Sumcol_Text = ""                         '小计或合计的文字
            ' The key joins the form name and grid name, which keeps this grid's stored settings
            ' apart from other grids.
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name    '用于记录窗体本身及窗体上控件名称
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            ' Binds tmp_dt to DGV; the column loops below depend on the columns this call creates.
            Class_Dgv.OC_Dt_To_Dgv()

            DGV.ReadOnly = False
            ' Sorting is turned off so rows stay in the 序号 order they were numbered in.
            For i = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For i = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i).Name
                    ' Only these columns take input. Computed amounts, weights and stock figures
                    ' stay read-only, so they change only through the recalculation code.
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "批次", "入库单价", "生产日期"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next
            ' Must follow the ReadOnly loop, since the editable-column colouring is applied to the
            ' columns as they are set at this point.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            DGV_Default_Val()

            ' Permission rules run after binding because they act on columns already in DGV.
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            ' On any failure the user sees the message and the method exits, but the Finally block
            ' still recomputes totals.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            Exit Sub
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the array itself rather than a copy, so later changes to DGVCOL_name are seen by
    ''' anything holding the result.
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
    ''' <summary>
    ''' Gathers two column lists, price-related ones and stock-quantity ones, and passes them to
    ''' Set_DGV_YgQx for the current user; then applies Set_DGV_Hide_Dw2_XLH_PC for this document
    ''' type.
    ''' </summary>
    Private Sub Check_Qx()

        '**********限制一般业务员看到金额相关的列********
        Dim ls_qx_lie() As String
        ' ReDim(3) gives four slots, indexes 0 to 3, one for each price column name.
        ReDim ls_qx_lie(3)
        ls_qx_lie(0) = "进货价"
        ls_qx_lie(1) = "最后进货价"
        ls_qx_lie(2) = "入库单价"
        ls_qx_lie(3) = "入库金额"

        Dim hide_lie() As String
        ReDim hide_lie(1)
        hide_lie(0) = "总库存数"
        hide_lie(1) = "当前仓库库存"

        Set_DGV_YgQx(DGV, ls_qx_lie, hide_lie)
        '**********限制一般业务员看到金额相关的列 END******
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产入库单")

    End Sub
    ''' <summary>
    ''' Registers default values for new rows as two parallel arrays, column name and value, and
    ''' sets the grid's document type.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim dltmp_colname() As String
        Dim dltmp_val() As String
        ReDim dltmp_colname(100)
        ReDim dltmp_val(100)

        ' Starting at -1 makes the first increment land on index 0.
        Dim i As Integer = -1
        i += 1
        dltmp_colname(i) = "数量" : dltmp_val(i) = "0"
        i += 1
        dltmp_colname(i) = "数量2" : dltmp_val(i) = "0"
        i += 1
        dltmp_colname(i) = "备注" : dltmp_val(i) = ""
        i += 1
        dltmp_colname(i) = "入库金额" : dltmp_val(i) = "0"

        i += 1
        dltmp_colname(i) = "重量小计" : dltmp_val(i) = "0"

        ' The five pairs leave i at 4, so both arrays are trimmed to five aligned entries before
        ' they are handed over.
        ReDim Preserve dltmp_colname(i)
        ReDim Preserve dltmp_val(i)
        DGV.YwDjTable.Set_Default_ColName_Val(dltmp_colname, dltmp_val)
        DGV.YwDjTable.Ywlx = "生产入库单"
        Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Runs after a cell edit is committed and cleans up the value according to which column was
    ''' edited.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        '检查双击录入数据的合法性
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "入库单价"
                    Dim tmp_val As String = ""
                    ' A DBNull cell is treated as empty text and ends up as 0.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        tmp_val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim tmp_decval As Decimal = 0
                    If tmp_val = "" Then
                        tmp_decval = 0
                    Else
                        ' CmpGs turns the entered text into a Decimal. A result above OC_Max_Val
                        ' is reported and replaced by 0; for example, an empty entry gives 0
                        ' without a message.
                        tmp_decval = CmpGs(tmp_val)
                        If tmp_decval > Mdl_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            tmp_decval = 0
                        End If
                    End If

                    ' Writes the cleaned number back before Re_Cmp_RowVal, so the row
                    ' recalculation, given the edited column name, reads the final value.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = tmp_decval
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "生产日期"
                    ' Recomputes the expiry date for this row from the edited production date.
                    DGV.YwDjTable.cmp_dqrq(DGV, e.RowIndex)
                Case "批次"
                    Dim scrq As String = "" : Dim dqrq As String = "" : Dim baozhiqi As String = "" : Dim baozhiqinum As Decimal = 0
                    ' Looks up the batch by product code, the current warehouse text and the batch
                    ' number; the lookup fills the four variables passed after them, and three of
                    ' these are copied into the row.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), scrq, dqrq, baozhiqi, baozhiqinum)
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = baozhiqi
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = scrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq
            End Select

        Catch ex As Exception
            ' Errors are shown but not rethrown; the Finally block still recomputes the document
            ' totals.
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub
    ''' <summary>
    ''' Shows the edit context menu on right-click, but only while BtnEdit is enabled.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' When BtnEdit is hidden, only the view-product item stays visible; otherwise every menu
        ' item is shown again.
        If e.Button = MouseButtons.Right And BtnEdit.Enabled = True Then
            '设置ContextMenuStrip显示状态
            If Not BtnEdit.Visible Then
                For Each tmp_it As ToolStripItem In ContextMenuStrip_Edit.Items
                    If tmp_it.Name <> 查看产品ToolStripMenuItem.Name Then
                        tmp_it.Visible = False
                    End If
                Next
            Else
                For Each tmp_it As ToolStripItem In ContextMenuStrip_Edit.Items
                    tmp_it.Visible = True
                Next
            End If
            ' Control.MousePosition is in screen coordinates, so the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub
End Class
