' Resets a material-issue form (领料出库单) to a blank new document and builds and handles its editable
' line-item grid. Clear_val clears the header controls and first calls Dgv_init. Dgv_init lists
' the grid columns in parallel name, type and display arrays, builds a DataTable of numbered empty
' rows, and hands it to Class_Dgv to render. It then sets which columns can be edited, registers
' default cell values, applies permission hiding and recomputes totals. DGV_CellEndEdit turns
' typed quantities into numbers, fills batch date fields and recalculates the row and the totals,
' while DGV_MouseUp shows the edit context menu, reduced to the product-view item when BtnEdit is
' hidden.
Option Explicit On

Partial Public Class frmyw_llckd
    Inherits System.Windows.Forms.Form

    Private Sub Clear_val()

        ' The grid is rebuilt before the header fields are reset, so the Re_Cmp_HjVal call further
        ' down totals the fresh empty rows rather than the previous document's lines.
        Dgv_init()
        Sou_djbh = ""

        ' A new document number for "领料出库单" is taken from the numbering module each time the form
        ' is cleared.
        TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("领料出库单", False, True)
        DTPrq.Value = Now

        Fill_Ck(cmbck, "领料出库单", False, True)

        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""


        ' Both staff combos are filled from the same SysVal_Yginfo source and then blanked, so no
        ' handler or issuer is preselected.
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        cmbllr.Fill_Val(SysVal_Yginfo, False)
        cmbllr.Text = ""

        Fill_scgx(cmbgx, False)
        cmbgx.Text = ""
        Lbgh.Text = OC_Curr_Gh

        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)
        ' The audit and void flags both go back to False, so the cleared form starts as an
        ' unaudited, unvoided document.
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        txtscrwdh.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        ' The send business type defaults to LOA_Str_sendmessage_LLckd instead of being left blank
        ' like the other combos.
        cmbsendywlx.Text = LOA_Str_sendmessage_LLckd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""


        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

        ' The attached-picture list is emptied first, so lbdispic_text then refreshes its label
        ' for an empty list.
        UC_ywdj_pic_list1.cls()
        Call lbdispic_text()

    End Sub

    Private Sub Dgv_init()

        Try
            Dim row_Num As Integer
            Dim tmp_dt As New DataTable
            Dim i As Integer
            Dim tmp_row As DataRow

            ' The arrays get 101 slots as scratch space and are trimmed to the columns actually
            ' defined once the list is complete.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            row_Num = 0
            ' Index order in these arrays becomes the DataTable column order. The list runs from
            ' 序号 at index 0 to 图片路径 at index 41, so it ends with row_Num = 41 and 42 columns.
            DGVCOL_name(row_Num) = "序号"
            DGVCOL_Type(row_Num) = GetType(Int32)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "产品编号"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "产品名称"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "规格型号"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "类别"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "单位"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            ' The quantity columns are String typed, and DGV_CellEndEdit turns the text entered
            ' into them into a number with CmpGs.
            DGVCOL_name(row_Num) = "数量"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "单位2"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "单位2_换算"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "数量2"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "成本单价"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "成本金额"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "备注"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "批次"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "单品重量"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "重量小计"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "当前仓库库存"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "总库存数"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "库存下限"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "需求数"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "报损数"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "销售价"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            ' Columns flagged False here reach Class_Dgv through Get_DGVCOL_DispFlag along with
            ' the other flags.
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "进货价"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "货架号"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "生产日期"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "保质期"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "到期日期"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "工艺1"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "工艺2"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "工艺3"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""


            row_Num += 1
            DGVCOL_name(row_Num) = "工艺4"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "工艺5"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "产地"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "品牌"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "材质"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "其它属性"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = True
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "最后进货价"
            DGVCOL_Type(row_Num) = GetType(Decimal)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "建档时间"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "最后变更时间"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "最后进货时间"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "产品简介"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""

            row_Num += 1
            DGVCOL_name(row_Num) = "图片路径"
            DGVCOL_Type(row_Num) = GetType(String)
            DGVCOL_DispFlag(row_Num) = False
            DGVCOL_Sort(row_Num) = ""


            ' After the trims, each array has exactly row_Num + 1 elements (42). Get_DGVCOL_Name
            ' and Get_DGVCOL_DispFlag read the fields later, so they return these trimmed arrays
            ' and not the 101-slot ones.
            ReDim Preserve DGVCOL_name(row_Num)
            ReDim Preserve DGVCOL_Type(row_Num)
            ReDim Preserve DGVCOL_DispFlag(row_Num)
            '--------------------------------------------------------------------------------------
            tmp_dt = New DataTable

            ' Each name becomes a DataTable column. A repeated name would make Columns.Add throw,
            ' which lands in the Catch below and aborts the grid setup.
            For i = 0 To DGVCOL_name.GetUpperBound(0)
                tmp_dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next


            ' LOC_Int_Dgv_Row_Num blank rows are created up front and numbered 1..N in 序号. If that
            ' setting is 0, the loop does not run and the grid starts with no rows.
            For i = 1 To LOC_Int_Dgv_Row_Num
                tmp_row = tmp_dt.NewRow
                tmp_row("序号") = i
                tmp_dt.Rows.Add(tmp_row)
            Next

            ' All the T_ settings must be assigned before OC_Dt_To_Dgv runs. The table name joins
            ' the form and grid names, for example "frmyw_llckd.DGV".
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = tmp_dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            Class_Dgv.OC_Dt_To_Dgv()


            ' Grid columns exist only after OC_Dt_To_Dgv, so per-column ReadOnly can only be set
            ' from here on.
            DGV.ReadOnly = False
            Dim str As String

            For i = 0 To DGV.Columns.Count - 1
                str = DGV.Columns(i).Name
                Select Case str
                    ' Only these six columns accept input. Every other column, including 序号, the
                    ' cost and weight totals and the stock figures, is locked.
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "批次"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True

                End Select
            Next

            ' Called after the ReadOnly flags above are set.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)

            DGV_Default_Val()

            ' Permission hiding works on column names, so it runs only after the columns exist and
            ' their edit state is set.
            Check_Qx()

            Re_Cmp_HjVal()

            Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            ' On failure the message is shown and the sub exits. The Finally block still runs, so
            ' totals are recomputed on both paths, and twice on success.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            Exit Sub

        Finally
            Re_Cmp_HjVal()

        End Try

    End Sub
    ''' <summary>
    ''' Returns the form's own array reference, so a caller that changes an element changes
    ''' DGVCOL_name as well.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name As String()
        '获得数据表的列字段名
        Get
            Get_DGVCOL_Name = DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag As Boolean()
        '获得是否显示列标识
        Get
            Get_DGVCOL_DispFlag = DGVCOL_DispFlag
        End Get
    End Property
    Private Sub Check_Qx()

        ' Price and cost columns go in the first list and whole-stock columns in the second; both
        ' lists are matched by column name against DGV.
        Dim ict_qx_val() As String = {"进货价", "最后进货价", "成本单价", "成本金额"}
        Dim NO_qx_val() As String = {"总库存数", "当前仓库库存"}
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, ict_qx_val, NO_qx_val)

        ' Passed the document type "领料出库单" along with the grid.
        MyProg.Mdl_公共子程序.Set_DGV_Hide_Dw2_XLH_PC(DGV, "领料出库单")

        ' The total-cost label is only ever hidden here. Without the "禁看所有单价金额" permission its
        ' current visibility is left unchanged.
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("禁看所有单价金额", False, "") = True Then
            lbhjcb.Visible = False
        End If
    End Sub


    Private Sub DGV_Default_Val()

        ' These local arrays shadow the form-level DGVCOL_name of the same name, so building the
        ' defaults does not disturb the column list from Dgv_init.
        Dim DGVCOL_name(100) As String
        Dim DGVCOL_Default_Val(100) As String

        Dim row_Num As Integer = -1
        row_Num += 1
        DGVCOL_name(row_Num) = "数量"
        DGVCOL_Default_Val(row_Num) = "0"

        row_Num += 1
        DGVCOL_name(row_Num) = "数量2"
        DGVCOL_Default_Val(row_Num) = "0"

        row_Num += 1
        DGVCOL_name(row_Num) = "备注"
        DGVCOL_Default_Val(row_Num) = ""

        row_Num += 1
        DGVCOL_name(row_Num) = "成本金额"
        DGVCOL_Default_Val(row_Num) = "0"

        row_Num += 1
        DGVCOL_name(row_Num) = "重量小计"
        DGVCOL_Default_Val(row_Num) = "0"


        ' Five defaults are defined, so both arrays are trimmed to indices 0..4 and stay paired by
        ' index.
        ReDim Preserve DGVCOL_name(row_Num)
        ReDim Preserve DGVCOL_Default_Val(row_Num)

        DGV.YwDjTable.Set_Default_ColName_Val(DGVCOL_name, DGVCOL_Default_Val)
        ' The document type is set on the grid helper right after its defaults are registered.
        DGV.YwDjTable.Ywlx = "领料出库单"

        Re_Cmp_HjVal()

    End Sub

    Private Sub DGV_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim Val_str As String
            Dim Val_d As Decimal
            Dim dqrq_str As String
            Dim scrq_str As String
            Dim baoqi_str As String
            Dim kcsl_d As Decimal

            ' Only the quantity and batch columns react to an end of edit. Edits to other columns
            ' just fall through to the totals update in Finally.
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2"
                    Val_str = ""

                    ' A DBNull cell leaves Val_str empty, and empty text later becomes 0.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                        Val_str = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If


                    Val_d = 0

                    If Val_str = "" Then
                        Val_d = 0
                    Else
                        ' Non-empty text is evaluated by CmpGs. A result above
                        ' MyVal.Mdl_全局常量.OC_Max_Val is refused with a message and replaced by 0.
                        Val_d = CmpGs(Val_str)

                        If Val_d > MyVal.Mdl_全局常量.OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            Val_d = 0
                        End If
                    End If

                    ' The numeric result is written back over the typed text. The column name is
                    ' then passed on, so the row recalculation knows whether 数量 or 数量2 changed.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val_d

                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
                Case "批次"

                    dqrq_str = ""
                    scrq_str = ""
                    baoqi_str = ""
                    ' The four outputs are reset before the call. Whatever they hold afterwards is
                    ' copied into the date cells, so an unchanged call leaves empty dates and a
                    ' quantity of 0.
                    kcsl_d = 0

                    ' The lookup uses the product number and batch of the edited row together with
                    ' the warehouse currently shown in cmbck.
                    Call Sp.PC_Read_scrq_dqrq(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), cmbck.Text, MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), scrq_str, dqrq_str, baoqi_str, kcsl_d)
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = baoqi_str
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = scrq_str
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = dqrq_str
                    ' When LOA_Int_PC_Use_fill_sl is 1 and a batch is entered, 数量 is overwritten
                    ' with kcsl_d and the row is recalculated as if 数量 had been typed. Clearing
                    ' the batch leaves the quantity as it was.
                    If LOA_Int_PC_Use_fill_sl = 1 And MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value) <> "" Then
                        DGV.Rows(e.RowIndex).Cells("数量").Value = kcsl_d
                        Call Re_Cmp_RowVal(e.RowIndex, "数量")
                    End If

            End Select
        Catch ex As Exception
            ' Any failure is reported, and the Finally block still refreshes the totals.
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp

        ' The menu appears only for a right click while BtnEdit is enabled. BtnEdit's visibility
        ' then decides how many items the menu shows.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                ' With BtnEdit hidden, every item except 查看产品 is hidden. The items stay hidden
                ' until a right click with BtnEdit visible shows them all again.
                For Each tmp_val As ToolStripItem In ContextMenuStrip_Edit.Items
                    If tmp_val.Name = 查看产品ToolStripMenuItem.Name Then

                    Else
                        tmp_val.Visible = False
                    End If
                Next
            Else
                For Each tmp_val As ToolStripItem In ContextMenuStrip_Edit.Items
                    tmp_val.Visible = True
                Next
            End If

            ' MousePosition is in screen coordinates, which is what ContextMenuStrip.Show(x, y)
            ' expects, so the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

End Class
