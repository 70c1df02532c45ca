' Sets up and drives the line-item grid DGV of this form for the "委托外加工单" document type. Dgv_init
' defines 41 columns in the shared arrays DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag. It fills a
' DataTable with LOC_Int_Dgv_Row_Num blank rows and hands it to Class_Dgv for display. It then
' locks every column except nine editable ones and applies defaults, permission checks and totals.
' Afterwards DGV_CellEndEdit turns each edited numeric cell into a number and recalculates that
' row through Re_Cmp_RowVal and the totals through Re_Cmp_HjVal. DGV_MouseUp opens the edit
' context menu, cut down to one item when BtnEdit is hidden.
Imports LitJson
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports System.Management

Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.MyYcl.Mdl_全局常量

Imports lanrinia.MyYcl.Mdl_窗体操作

Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyProg.Mdl_打印相关

Imports lanrinia.MyDbOper.Mdl_数据库公共子程序
Imports lanrinia.MyDbOper.Mdl_数据库操作事务
Imports lanrinia.MyDbOper.Mdl_数据库表和列名和主键

Imports lanrinia.MyPub.Cls_SQL
Imports lanrinia.MyPub.Cls_Report
Imports lanrinia.MyPub.Cls_Sys_Paras
Imports lanrinia.MyPub.Mdl_Json
Imports lanrinia.MyPub.Cls_Files
Imports lanrinia.MyPub.Cls_Word

Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Imports lanrinia.My钉钉

Partial Public Class frmyw_wtwjgd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid in a fixed order: the column arrays first, then the DataTable built from
    ''' them, then Class_Dgv, which reads the arrays back through Get_DGVCOL_Name and
    ''' Get_DGVCOL_DispFlag. Defaults, permission checks and totals follow, because they work on the
    ''' columns that exist only after OC_Dt_To_Dgv.
    ''' </summary>
    Private Sub Dgv_init()
        Try

            Dim dt As DataTable
            Dim I As Integer


            Dim dr As DataRow

            Dim i_J As Integer
            dt = New DataTable
            ' The arrays start with 101 slots so columns can be appended by index without
            ' resizing; they are trimmed to the real count once all columns are defined.
            ReDim DGVCOL_name(100)
            ReDim DGVCOL_Type(100)
            ReDim DGVCOL_DispFlag(100)

            i_J = 0

            DGVCOL_name(i_J) = "序号"
            DGVCOL_Type(i_J) = GetType(Integer)
            DGVCOL_DispFlag(i_J) = True
            ' DGVCOL_Sort is not resized in this method, so it must already hold at least 41
            ' entries for indices 0 to 40.
            DGVCOL_Sort(i_J) = ""

            ' Each block appends one column: i_J is advanced, then the name, DataTable type,
            ' display flag and sort value are set at that same index, which keeps the arrays
            ' aligned.
            i_J = i_J + 1
            DGVCOL_name(i_J) = "产品编号"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "产品名称"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "规格型号"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "类别"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "单位"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            ' 数量, 数量2, 单价, 折扣, 税率 and 金额 are String columns; DGV_CellEndEdit stores the evaluated
            ' number back into them.
            DGVCOL_name(i_J) = "数量"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "单位2"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "单位2_换算"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "数量2"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "单价"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "折扣"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "税率"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "金额"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "备注"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""


            i_J = i_J + 1
            DGVCOL_name(i_J) = "单品重量"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "重量小计"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "成本单价"
            DGVCOL_Type(i_J) = GetType(Decimal)
            ' A False display flag keeps the column in the DataTable but passes it to Class_Dgv as
            ' not displayed; here it marks cost, purchase and sale prices, the 工艺 columns and the
            ' record dates.
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "成本金额"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""


            i_J = i_J + 1
            DGVCOL_name(i_J) = "总库存数"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "库存下限"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "需求数"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "报损数"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "销售价"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "进货价"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""


            i_J = i_J + 1
            DGVCOL_name(i_J) = "货架号"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "工艺1"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "工艺2"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""


            i_J = i_J + 1
            DGVCOL_name(i_J) = "工艺3"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "工艺4"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "工艺5"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "产地"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "品牌"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "材质"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""


            i_J = i_J + 1
            DGVCOL_name(i_J) = "其它属性"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = True
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "最后进货价"
            DGVCOL_Type(i_J) = GetType(Decimal)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "建档时间"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "最后变更时间"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "最后进货时间"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "产品简介"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""

            i_J = i_J + 1
            DGVCOL_name(i_J) = "图片路径"
            DGVCOL_Type(i_J) = GetType(String)
            DGVCOL_DispFlag(i_J) = False
            DGVCOL_Sort(i_J) = ""


            ' With 41 columns defined, i_J is 40 here; trimming to indices 0 to 40 drops the 60
            ' unused slots, so GetUpperBound(0) below covers only real columns.
            ReDim Preserve DGVCOL_name(i_J)
            ReDim Preserve DGVCOL_Type(i_J)
            ReDim Preserve DGVCOL_DispFlag(i_J)


            dt = New DataTable


            '定义DataTable列，根据上面定义的变量
            For I = 0 To DGVCOL_name.GetUpperBound(0)

                ' Columns are added in array order, so the DataTable column order matches the
                ' DGVCOL index order.
                dt.Columns.Add(DGVCOL_name(I), DGVCOL_Type(I))
            Next
            '----------------------  
            '往新定义的dt内添加记录

            For I = 1 To LOC_Int_Dgv_Row_Num

                ' Each blank row gets its 1-based number in 序号 and 折扣 preset to 1; if
                ' LOC_Int_Dgv_Row_Num is 0 or less, no rows are added.
                dr = dt.NewRow
                '往行对象内添加值
                dr("序号") = I
                dr("折扣") = 1
                dt.Rows.Add(dr)
            Next

            With Class_Dgv

                .T_Add_NO = True  '添加序号列

                .T_Dgv = DGV  '指定要显示的DataGridView控件
                .T_Dt = dt '将字段传递至控件
                .T_RowHeadersVisible = True
                .T_SQLreader = Nothing  '用DATATABLE传到DATAGRIDVIEW控件
                .T_Sumcol_hjcols = {}  '求和设置
                .T_Sumcol_Text = ""

                .T_table_Name = Me.Name & "." & DGV.Name '记录表名

                .T_DGVCOL_name = Get_DGVCOL_Name() '记录列标题
                .T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag()
                ' OC_Dt_To_Dgv runs only after every T_ property above has been set.
                .OC_Dt_To_Dgv()

                ' The grid as a whole is made editable; the loop below then restricts it column by
                ' column.
                DGV.ReadOnly = False

                For I = 0 To DGV.Columns.Count - 1
                    ' Header-click sorting is turned off for every column, so rows stay in the
                    ' order of their 序号 numbers.
                    DGV.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                For I = 0 To DGV.Columns.Count - 1
                    Select Case DGV.Columns(I).Name
                        ' Only these nine input columns stay writable; all others, including
                        ' weights, stock figures and the product details, become read-only.
                        Case "产品编号", "产品名称", "数量", "数量2", "备注", "单价", "折扣", "税率", "金额"
                            DGV.Columns(I).ReadOnly = False

                        Case Else
                            DGV.Columns(I).ReadOnly = True
                    End Select


                Next



                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            End With
            ' Defaults, permission checks, totals and the window state are applied after the grid
            ' and its ReadOnly flags are in place.
            DGV_Default_Val()

            Check_Qx()

            Re_Cmp_HjVal()
            Set_Window_Work_State(Me.Work_State_str)

        Catch ex As Exception
            ' On failure the message shows the exception text, and Finally still recalculates the
            ' totals for whatever part of the grid was built.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the DGVCOL_name array itself, not a copy, so a caller that changes an element
    ''' changes the form's array.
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
    ''' Applies employee permissions to the grid and the totals display.
    ''' </summary>
    Private Sub Check_Qx()

        Dim TmpStr() As String
        ReDim TmpStr(3)
        TmpStr(0) = "进货价"
        TmpStr(1) = "最后进货价"
        TmpStr(2) = "成本单价"
        TmpStr(3) = "成本金额"
        Dim TmpStr2() As String
        ReDim TmpStr2(0)
        TmpStr2(0) = "总库存数"
        ' Passes two lists of column names to Set_DGV_YgQx: the four purchase and cost columns,
        ' and 总库存数 on its own.
        Set_DGV_YgQx(DGV, TmpStr, TmpStr2)

        Set_DGV_Hide_Dw2_XLH_PC(DGV, "委托外加工单")

        ' When the "禁看所有单价金额" check returns True, the lbhjje label is hidden as well as whatever
        ' the grid calls above did.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjje.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Registers the value each column gets in new rows, along with the business type and the
    ''' supplier number, with DGV.YwDjTable, then recalculates the totals.
    ''' </summary>
    Private Sub DGV_Default_Val()

        Dim ColName() As String
        Dim ColValue() As String
        ReDim ColName(100)
        ReDim ColValue(100)

        Dim I_Col As Integer

        ' Starting at -1 means the first increment writes index 0; after nine entries I_Col is 8,
        ' and ReDim Preserve trims both arrays to nine elements.
        I_Col = -1

        I_Col = I_Col + 1
        ColName(I_Col) = "数量"
        ColValue(I_Col) = "0"


        I_Col = I_Col + 1
        ColName(I_Col) = "数量2"
        ColValue(I_Col) = "0"

        I_Col = I_Col + 1
        ColName(I_Col) = "备注"
        ColValue(I_Col) = ""


        I_Col = I_Col + 1
        ColName(I_Col) = "成本金额"
        ColValue(I_Col) = "0"

        I_Col = I_Col + 1
        ColName(I_Col) = "重量小计"
        ColValue(I_Col) = "0"

        I_Col = I_Col + 1
        ColName(I_Col) = "单价"
        ColValue(I_Col) = "0"
        I_Col = I_Col + 1
        ColName(I_Col) = "折扣"
        ' The 折扣 default of 1 matches the value Dgv_init puts in every initial row; the other
        ' numeric columns default to 0.
        ColValue(I_Col) = "1"
        I_Col = I_Col + 1
        ColName(I_Col) = "税率"
        ColValue(I_Col) = "0"
        I_Col = I_Col + 1
        ColName(I_Col) = "金额"
        ColValue(I_Col) = "0"

        ReDim Preserve ColName(I_Col)
        ReDim Preserve ColValue(I_Col)

        DGV.YwDjTable.Set_Default_ColName_Val(ColName, ColValue)

        DGV.YwDjTable.Ywlx = "委托外加工单"
        ' Dwbh takes the supplier number from Uc_Gys1 at the moment this runs.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()

        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Handles only the six numeric input columns. The cell text is turned into a number, checked
    ''' against OC_Max_Val and written back, then the row is recalculated; the totals are
    ''' recalculated whichever column was edited.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try

            Dim L_Str As String
            Dim L_In As Decimal

            Select Case DGV.Columns(e.ColumnIndex).Name

                Case "数量", "数量2", "单价", "折扣", "税率", "金额"

                    '------------------
                    L_Str = ""

                    ' DBNull is checked first so an emptied cell reads as "" and becomes 0 rather
                    ' than failing the string assignment.
                    If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then

                        L_Str = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If

                    L_In = 0
                    If L_Str = "" Then
                        L_In = 0


                    Else

                        ' Non-empty text is evaluated by CmpGs; a result above OC_Max_Val brings
                        ' up a message and is replaced by 0, so an empty cell and a rejected value
                        ' both end up as 0.
                        L_In = CmpGs(L_Str)

                        If (L_In > OC_Max_Val) Then
                            MsgBox("您录入的数值过大，请检查！")
                            L_In = 0

                        End If

                    End If

                    ' Writing L_In back makes the cell show the computed number instead of the
                    ' typed text; Re_Cmp_RowVal is given the column name so it knows which field
                    ' changed.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = L_In
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case Else

            End Select


        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs after every edit, including edits to non-numeric columns and edits that raised
            ' an error.
            Re_Cmp_HjVal()
        End Try

    End Sub
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Shows the menu only for a right-button release while BtnEdit is enabled.
        If e.Button = MouseButtons.Right And BtnEdit.Enabled = True Then '右键点击
            ' With BtnEdit hidden, only the 查看产品 item stays visible; otherwise every item is made
            ' visible again, since items hidden on an earlier click would stay hidden.
            If BtnEdit.Visible = False Then
                For Each Item As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Item.Name <> 查看产品ToolStripMenuItem.Name Then Item.Visible = False
                Next
            Else
                For Each Item As ToolStripItem In ContextMenuStrip_Edit.Items
                    Item.Visible = True
                Next
            End If
            ' MousePosition is in screen coordinates, which is what ContextMenuStrip.Show(x, y)
            ' expects.
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If '右键点击
    End Sub
End Class
