' Sets up and drives the editable detail grid of this form. Dgv_init describes every column in
' parallel form-level arrays (name, type, display flag), builds a DataTable of blank numbered rows
' from them, and hands table and arrays to Class_Dgv to render into DGV. It then opens only chosen
' columns for editing and applies defaults and permission rules. DGV_CellEndEdit cleans each
' edited value and calls Re_Cmp_RowVal for the row, then Re_Cmp_HjVal for the totals. DGV_MouseUp
' picks which context-menu items a right click shows.
Imports System.Data.SqlClient
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.My.Resources
Imports lanrinia.[MyClass].Mdl_SQL_Function
Imports lanrinia.MyTools.Mdl_Tools_Function
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.[MyClass]
Imports lanrinia.MySQL
Imports lanrinia.MyTools

Partial Public Class frmyw_qtcrk
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid schema and initial rows, then configures editing. On any exception it shows
    ''' a message and stops. Even then the Finally block still calls Re_Cmp_HjVal, so the totals are
    ''' recomputed on both paths; on success that is their second run.
    ''' </summary>
    Private Sub Dgv_init()
        Try

            '定义DGV
            Dim ti As Integer
            Dim Dt As New DataTable

            ' The arrays get 101 slots up front so columns can be appended by index without
            ' counting first. They are trimmed to the real count once the last column is defined.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            ti = 0
            ' Column definition order is the DataTable column order. Index 0 holds the row number
            ' that the row loop below fills in.
            DGVCOL_name(ti) = "序号"
            DGVCOL_Type(ti) = GetType(Integer)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "产品编号"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "产品名称"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "规格型号"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "类别"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "单位"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "数量"
            ' 数量, 单价, 折扣, 税率 and 金额 are typed String here even though edits write Decimals into
            ' them. Keep these types in step with the defaults in DGV_Default_Val, which are also
            ' strings.
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "单位2"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "单位2_换算"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""


            ti += 1
            DGVCOL_name(ti) = "数量2"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "单价"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "折扣"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "税率"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""


            ti += 1
            DGVCOL_name(ti) = "金额"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "备注"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "批次"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "单品重量"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "重量小计"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "成本单价"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "成本金额"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "当前仓库库存"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "总库存数"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "库存下限"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "需求数"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "报损数"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "销售价"
            DGVCOL_Type(ti) = GetType(Decimal)
            ' A False display flag is passed to Class_Dgv through Get_DGVCOL_DispFlag together
            ' with the name array. Hidden columns still exist in the table and can be read by
            ' code.
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "进货价"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "货架号"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "生产日期"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "保质期"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "到期日期"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "工艺1"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "工艺2"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "工艺3"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "工艺4"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "工艺5"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "产地"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "品牌"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "材质"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "其它属性"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = True
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "最后进货价"
            DGVCOL_Type(ti) = GetType(Decimal)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""


            ti += 1
            DGVCOL_name(ti) = "建档时间"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""


            ti += 1
            DGVCOL_name(ti) = "最后变更时间"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "最后进货时间"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ti += 1
            DGVCOL_name(ti) = "产品简介"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""


            ti += 1
            DGVCOL_name(ti) = "图片路径"
            DGVCOL_Type(ti) = GetType(String)
            DGVCOL_DispFlag(ti) = False
            DGVCOL_Sort(ti) = ""

            ' The last index here is 45, so each array shrinks to 46 elements. Dt.Columns below
            ' and the two Get_ properties then see exactly the defined columns, with no empty
            ' trailing slots.
            ReDim Preserve DGVCOL_name(ti)
            ReDim Preserve DGVCOL_Type(ti)
            ReDim Preserve DGVCOL_DispFlag(ti)


            Dt = New DataTable

            ' Columns are added by name. A duplicate name in the definitions above would make
            ' Columns.Add throw, and the Catch would abort the whole initialisation.
            For ti = 0 To DGVCOL_name.GetUpperBound(0) Step 1
                Dt.Columns.Add(DGVCOL_name(ti), DGVCOL_Type(ti))
            Next

            Dim Dr As DataRow

            ' Pre-creates LOC_Int_Dgv_Row_Num blank rows numbered from 1. If that value is 0 or
            ' less the loop does not run and the table starts empty. 折扣 starts at 1, matching its
            ' default in DGV_Default_Val; the String column stores it as "1".
            For ti = 1 To LOC_Int_Dgv_Row_Num Step 1

                Dr = Dt.NewRow
                Dr("序号") = ti
                Dr("折扣") = 1
                Dt.Rows.Add(Dr)

            Next


            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = Dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            ReDim Class_Dgv.T_Sumcol_hjcols(-1)
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' These properties return the form's own array references, so Class_Dgv works on the
            ' same arrays that Dgv_init filled, not on copies.
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag

            ' Must come after every T_ setting above, because it renders from them. DGV columns
            ' exist only after this call, so the loops below depend on it.
            Class_Dgv.OC_Dt_To_Dgv()

            DGV.ReadOnly = False

            ' Turning off sorting keeps the visual row order equal to the 序号 numbering.
            For ti = 0 To DGV.Columns.Count - 1 Step 1
                DGV.Columns(ti).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Only the listed columns are editable; every other column is made read-only. 生产日期 is
            ' opened afterwards, and only for 其它入库. That override has to come after this Select,
            ' or the Case Else would lock it again.
            For ti = 0 To DGV.Columns.Count - 1 Step 1
                Select Case DGV.Columns(ti).Name
                    Case "产品编号", "产品名称", "数量", "数量2", "备注", "批次", "单价", "折扣", "税率", "金额"
                        DGV.Columns(ti).ReadOnly = False

                    Case Else
                        DGV.Columns(ti).ReadOnly = True

                End Select

                If DjYwlx = "其它入库" Then
                    Select Case DGV.Columns(ti).Name
                        Case "生产日期"
                            DGV.Columns(ti).ReadOnly = False

                    End Select

                End If

            Next

            ' Runs after the ReadOnly pass, so the editable set it receives is final. The
            ' permission hiding in Check_Qx follows the defaults.
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV_Default_Val()

            Check_Qx()

            Re_Cmp_HjVal()


            Set_Window_Work_State(Work_State_str)

        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            Exit Sub

        Finally
            Re_Cmp_HjVal()

        End Try

    End Sub

    ''' <summary>
    ''' Exposes the column-name array itself, so whatever changes it is seen by every holder of the
    ''' reference.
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
    ''' Applies permission rules. The two string lists pass the cost and purchase-price columns and
    ''' the stock columns to Set_DGV_YgQx. When OC_Check_Ygqx reports 禁看所有单价金额, the two total labels
    ''' are hidden as well.
    ''' </summary>
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价", "成本金额"}, New String() {"总库存数", "当前仓库库存"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, DjYwlx)
        If OC_Check_Ygqx("禁看所有单价金额") Then
            lbhjcb.Visible = False
            lbhjje.Visible = False

        End If


    End Sub

    ''' <summary>
    ''' Builds parallel name/value arrays of fallback values for the listed columns and hands them
    ''' to YwDjTable with the business type DjYwlx.
    ''' </summary>
    Private Sub DGV_Default_Val()
        ' Both arrays are String arrays with 101 slots. They are filled pairwise at the same index
        ' i, so a name and its value must always be added together.
        Dim Null_ColName(100), Null_ColVal(100) As String
        Dim i As Integer = -1
        i += 1
        Null_ColName(i) = "数量"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "数量2"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "备注"
        Null_ColVal(i) = ""

        i += 1
        Null_ColName(i) = "成本金额"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "重量小计"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "单价"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "折扣"
        Null_ColVal(i) = "1"

        i += 1
        Null_ColName(i) = "税率"
        Null_ColVal(i) = "0"

        i += 1
        Null_ColName(i) = "金额"
        Null_ColVal(i) = "0"

        ' i ends at 8, so each array is trimmed to 9 matching entries.
        ReDim Preserve Null_ColName(i)
        ReDim Preserve Null_ColVal(i)
        DGV.YwDjTable.Set_Default_ColName_Val(Null_ColName, Null_ColVal)
        DGV.YwDjTable.Ywlx = DjYwlx

        Re_Cmp_HjVal()

    End Sub

    ''' <summary>
    ''' Cleans up the value of the cell just edited and recalculates the row. The Finally block runs
    ''' Re_Cmp_HjVal after every edit end, even for untouched columns or after an error.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2", "单价", "折扣", "税率", "金额"
                    Dim stt As String = ""
                    ' A DBNull cell leaves stt empty, and so does a Nothing value, because VB
                    ' treats a Nothing string as equal to "". Either case becomes 0.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then stt = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    Dim Dec_Val As Decimal = 0
                    If stt = "" Then
                        Dec_Val = 0

                    Else
                        ' Non-empty text is evaluated by CmpGs. Only an upper bound is checked: a
                        ' result above OC_Max_Val is replaced by 0 after a warning, while negative
                        ' results pass through.
                        Dec_Val = CmpGs(stt)

                        If Dec_Val > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            Dec_Val = 0

                        End If
                    End If

                    ' The cleaned Decimal is written back before Re_Cmp_RowVal runs, so the row
                    ' calculation reads the normalised value, not the raw text.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Dec_Val
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case "生产日期"
                    DGV.YwDjTable.cmp_dqrq(DGV, e.RowIndex)

                Case "批次"
                    Dim cc_Scrq As String = ""
                    Dim cc_Dqrq As String = ""
                    Dim cc_Bzq As String = ""
                    Dim cc_PC_Sl As Decimal = 0

                    ' Looks up the batch by product number, the warehouse in cmbck and the entered
                    ' batch. The four cc_ variables start empty or zero, and whatever they hold
                    ' after the call is written into 保质期, 生产日期 and 到期日期.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), cc_Scrq, cc_Dqrq, cc_Bzq, cc_PC_Sl)
                    DGV.Rows(e.RowIndex).Cells("保质期").Value = cc_Bzq
                    DGV.Rows(e.RowIndex).Cells("生产日期").Value = cc_Scrq
                    DGV.Rows(e.RowIndex).Cells("到期日期").Value = cc_Dqrq

                    Select Case DjYwlx

                        Case "其它出库"
                            ' For 其它出库, when LOA_Int_PC_Use_fill_sl is 1 and a batch is entered,
                            ' 数量 is set from the batch quantity. Setting a cell in code does not
                            ' raise CellEndEdit again, so Re_Cmp_RowVal is called here directly.
                            ' This value skips the OC_Max_Val check.
                            If (LOA_Int_PC_Use_fill_sl = 1) And (OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value) <> "") Then
                                '自动反填数量
                                DGV.Rows(e.RowIndex).Cells("数量").Value = cc_PC_Sl
                                Re_Cmp_RowVal(e.RowIndex, "数量")

                            End If

                    End Select

            End Select

        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
            Exit Sub

        Finally
            Re_Cmp_HjVal()

        End Try

    End Sub

    ''' <summary>
    ''' Shows ContextMenuStrip_Edit on a right click, but only while BtnEdit is enabled.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' If BtnEdit is hidden, every item except 查看产品 is hidden. That item keeps its current
            ' visibility rather than being forced visible. Otherwise every item is shown.
            If BtnEdit.Visible = False Then
                For Each tdd As ToolStripItem In ContextMenuStrip_Edit.Items
                    If tdd.Name <> 查看产品ToolStripMenuItem.Name Then tdd.Visible = False

                Next

            Else
                For Each tdd As ToolStripItem In ContextMenuStrip_Edit.Items
                    tdd.Visible = True

                Next

            End If

            ' MousePosition is in screen coordinates, which is what this Show overload expects, so
            ' the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)

        End If

    End Sub

End Class
