' Partial form code for the production arrival document grid, in three stages. Dgv_init builds a
' DataTable from the parallel column arrays (name, type, display flag) and binds it through
' Class_Dgv. It then sets which columns can be edited, applies defaults and permissions, and
' recomputes totals. DGV_CellEndEdit turns typed quantities into numbers and recalculates the row,
' and DGV_MouseUp shows the edit menu. Load_Dj reads one document's header and detail rows from
' 业务单据 and 业务单据明细 into the controls, running Dgv_init first if the grid has no data source yet.
Imports lanrinia.MyProg
Imports lanrinia.MyVal

Partial Class frmyw_scrkdhd
    Inherits System.Windows.Forms.Form

    Private Sub Dgv_init()
        '=================================================================
        '功能说明      DGV 初始化设置
        '=================================================================
        Try
            Dim dt As New DataTable
            ' The arrays get 101 slots up front and are cut down to the used count after the
            ' column list, so columns can be added or removed without counting them.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)
            Dim i As Integer = 0
            ' Each line adds one column, and its index is the running i. Index order is column
            ' order in the DataTable and in the grid. The 36 entries here leave i at 35.
            DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(Integer) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "产品编号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "产品名称" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "规格型号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "类别" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "单位" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i += 1 : DGVCOL_name(i) = "到货数量" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "单位2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "单位2_换算" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "到货数量2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "备注" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "质检" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "单品重量" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i += 1 : DGVCOL_name(i) = "成本单价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "总库存数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "库存下限" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "需求数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "报损数" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "销售价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "货架号" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "工艺1" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "工艺2" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "工艺3" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "工艺4" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "工艺5" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "产地" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "品牌" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "材质" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "其它属性" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "最后进货价" : DGVCOL_Type(i) = GetType(Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "建档时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "最后变更时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "最后进货时间" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "产品简介" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1 : DGVCOL_name(i) = "图片路径" : DGVCOL_Type(i) = GetType(String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            ' Trimming to i keeps exactly the filled slots (0..35 here), so the loop below and
            ' Get_DGVCOL_Name see no empty names.
            ReDim Preserve DGVCOL_name(i)
            ReDim Preserve DGVCOL_Type(i)
            ReDim Preserve DGVCOL_DispFlag(i)
            dt = New DataTable
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next
            ' The table is pre-filled with LOC_Int_Dgv_Row_Num blank rows numbered 1, 2, 3 … in
            ' 序号, so the grid opens with empty lines ready for entry.
            For i = 1 To LOC_Int_Dgv_Row_Num
                Dim newrow As DataRow = dt.NewRow
                newrow("序号") = i
                dt.Rows.Add(newrow)
            Next
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Class_Dgv receives the trimmed name and display-flag arrays through the properties
            ' below. The display flags are in the same index order as the DataTable columns.
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()
            DGV.ReadOnly = False
            ' Clicking a header cannot re-sort the rows, so rows stay in entry order and keep
            ' their 序号 numbers and row indexes.
            For i = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Only product number, product name, the two arrival quantities and the remark can be
            ' typed into. Every other column is read-only, so it can only be changed by code.
            For i = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(i).Name
                    Case "产品编号", "产品名称", "到货数量", "到货数量2", "备注"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV.YwDjTable.FrmObject = Me

            ' Defaults and the document type are set before permissions and totals, then the
            ' window state is applied from Work_State_str.
            DGV_Default_Val()
            Check_Qx()
            Re_Cmp_HjVal()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Re_Cmp_HjVal also runs from Finally, so totals are recomputed even when setup
            ' throws. On success it runs twice.
            Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the live array, not a copy, so it reflects the last Dgv_init.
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

    ''' <summary>
    ''' The two name lists and the grid go to Set_DGV_YgQx together. The column hiding for 单位2,
    ''' serial number and batch is then applied under the document type "生产到货单".
    ''' </summary>
    Private Sub Check_Qx()
        '检查员工权限
        Dim Qx_not_Look_ColName() As String = {"进货价", "最后进货价", "成本单价", "成本金额"}
        Dim Not_Clear_Cols() As String = {"总库存数"}
        Set_DGV_YgQx(DGV, Qx_not_Look_ColName, Not_Clear_Cols)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产到货单")

    End Sub

    ''' <summary>
    ''' Builds parallel name/value arrays with Findex starting at -1, so the first entry lands at 0.
    ''' After three entries the arrays are trimmed to indexes 0..2, and each name pairs with the
    ''' value at the same index.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim FNameArr(100) As String '定义栏位名称
        Dim FValArr(100) As String '定义栏位值
        Dim Findex As Integer = -1
        Findex = Findex + 1 : FNameArr(Findex) = "到货数量" : FValArr(Findex) = ("0")
        Findex = Findex + 1 : FNameArr(Findex) = "到货数量2" : FValArr(Findex) = ("0")
        Findex = Findex + 1 : FNameArr(Findex) = "备注" : FValArr(Findex) = ("")
        ReDim Preserve FNameArr(Findex)
        ReDim Preserve FValArr(Findex)
        DGV.YwDjTable.Set_Default_ColName_Val(FNameArr, FValArr)
        ' The document type string given here must match the one used in Load_Dj's queries and row
        ' calls.
        DGV.YwDjTable.Ywlx = ("生产到货单")
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Only the two quantity columns are processed. Edits in any other column fall through to Case
    ''' Else and only trigger the total recalculation in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        '录入产品
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "到货数量", "到货数量2"
                    Dim t_str As String = ""
                    ' A DBNull cell is treated as an empty string, and an empty string becomes 0.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        t_str = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    Dim outnum As Decimal = 0
                    If t_str = "" Then
                        outnum = 0
                    Else
                        ' Non-empty text is evaluated by CmpGs. If the result is above OC_Max_Val,
                        ' the user is warned and the cell is reset to 0 rather than keeping the
                        ' large value.
                        outnum = CmpGs(t_str)

                        If outnum > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            outnum = 0
                        End If
                    End If
                    ' The numeric result is written back to the cell, and the row is recalculated
                    ' with the edited column's name, so row and totals match the stored value.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = outnum
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case Else
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub

    Private Sub DGV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu appears only for a right click while BtnEdit is enabled. When BtnEdit is
        ' hidden, every item except 查看产品 is hidden and that item keeps its current visibility.
        ' Otherwise every item is shown again.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            '右键菜单
            If BtnEdit.Visible = False Then
                For Each str As ToolStripItem In ContextMenuStrip_Edit.Items
                    If str.Name <> 查看产品ToolStripMenuItem.Name Then
                        str.Visible = False
                    End If
                Next
            Else
                For Each str As ToolStripItem In ContextMenuStrip_Edit.Items
                    str.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which is what this Show overload takes.
            Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when both header and details load. With Copy_Flag True, the current
    ''' document number and date are kept and the audit and void flags are cleared, so a loaded
    ''' document can be reused as the basis of a new one.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String, ByVal Copy_Flag As Boolean) As Boolean
        '装入单据
        If Djbh Is Nothing Then
            Djbh = ""
        End If
        ' A Nothing or empty number returns False before the grid is touched.
        If Djbh = "" Then
            Return False
        End If
        ' A grid with no data source has not been set up yet, so it is built first to give the
        ' detail rows their columns.
        If DGV.DataSource Is Nothing Then
            '初始化datagridview
            Dgv_init()
        End If
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim Rows_Index As Integer = -1
        Try
            '读取主单信息
            SqlStr = ("select 单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量 " & _
                ",生产状态,经手人,制单人,交货日期, " & _
                "单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人," & _
                "生产任务单_单据编号 " & _
                "from 业务单据 where 业务类型='生产到货单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id")
            ' Dr is still Nothing at this point, so this check closes nothing on the first query.
            ' The same pattern before the detail query closes the header reader.
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If

            CNmain.RunSql(SqlStr, Dr)
            ' When no header row is found the function returns False. Finally still closes the
            ' reader, recalculates totals and evaluates the button rule.
            If Dr.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            Dr.Read()

            ' Number, date and source audit/void flags are copied from the record only when not
            ' copying.
            If Copy_Flag = False Then
                Sou_djbh = Dr("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = Dr("日期")
            End If
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Dr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Dr("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Dr("生产任务单_单据编号"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计重量")).ToString(OC_format_Num)
            If Copy_Flag = True Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                Sou_Dj_Sh_Flag = Dr("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = Dr("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送备注"))
                ' The status, audit and void panels are filled only for audited documents. The
                ' void panel appears only when the document is both audited and void.
                If Dj_Sh_Flag = True Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Dr("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核人"))
                    If Dj_ZF_Flag = True Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废日期"))
                    End If
                    ' Each date label is reformatted with OC_format_Date only when its text parses
                    ' as a date. Other text is left as read.
                    If IsDate(lbDj_Staterq.Text) Then
                        lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbrecrq.Text) Then
                        lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbshrq.Text) Then
                        lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbzfrq.Text) Then
                        lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                    End If
                End If
            End If

            '表格设置焦点单元
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("生产到货单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                Return False
            End If

            '读取明细信息
            SqlStr = ("select 单据编号,产品编号,数量 ,单品重量,备注,订单单据编号  " & _
                " from 业务单据明细 where 业务类型='生产到货单' and 单据编号='" & Djbh.Replace("'", "''") & "'" & _
                " order by id")
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If

            CNmain.RunSql(SqlStr, Dr)
            ' Rows_Index starts at -1, so the first detail row fills grid row 0. Each row is added
            ' with its product first, then quantity, remark and unit weight are set, and the row
            ' is recalculated from 到货数量.
            Do While Dr.Read
                Rows_Index = Rows_Index + 1
                DGV.YwDjTable.Add_row(DGV, Dr("产品编号"), Rows_Index, "生产到货单", "")
                DGV.Rows(Rows_Index).Cells("到货数量").Value = Dr("数量")
                DGV.Rows(Rows_Index).Cells("备注").Value = Dr("备注")
                DGV.Rows(Rows_Index).Cells("单品重量").Value = Dr("单品重量")
                Re_Cmp_RowVal(Rows_Index, "到货数量")
            Loop

            '设置单据图片
            ywdj_pic.load_ywdj_pic("生产到货单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()

            ' A void document has the whole form locked, and the change button is shown only for
            ' audited documents.
            If Dj_ZF_Flag = True Then
                Lock_All()
            End If
            btnchg.Visible = Dj_Sh_Flag
            ' Focus goes to the first row's product number. This needs the grid to have at least
            ' one row.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")

            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If
            Re_Cmp_HjVal()
            ' Because this is in Finally, the button is shown for an audited, non-void source
            ' document even when loading later fails. It is never hidden here.
            If Sou_Dj_Sh_Flag = True And Sou_Dj_ZF_Flag = False Then
                btncreat_scrkysd.Visible = True
            End If
        End Try
    End Function

End Class
