' Builds and runs the editable line-item grid of the form that is tagged "外加工验收单". Dgv_init
' describes the columns in the parallel arrays DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag. It
' builds a DataTable with numbered blank rows and hands it, with those arrays (read through the
' two properties), to Class_Dgv for display. It then locks every column except the product and
' quantity ones, and applies defaults, permissions and the work state. DGV_CellEndEdit turns typed
' quantities into numbers and triggers row and total recalculation. DGV_MouseUp opens the edit
' context menu.
Imports System.Data.SqlClient
Imports lanrinia.MyVal
Imports lanrinia.MyProg
Imports NPOI.HSSF.UserModel  '读写2003下文件
Imports NPOI.SS.UserModel  '首先需要读取Excel文件
Imports System.IO  '读取Excel文件时首先需要读取文件流 

Imports Newtonsoft.Json '引入Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: the arrays must be filled and trimmed before Class_Dgv reads them through
    ''' Get_DGVCOL_Name and Get_DGVCOL_DispFlag.
    ''' </summary>
    Private Sub Dgv_init()
        '表格初始化 
        Try
            Dim dtadd As New DataTable, k%, jj%
            Dim dr As DataRow
            '列初始化
            ReDim DGVCOL_name(100) : ReDim DGVCOL_Type(100) : ReDim DGVCOL_DispFlag(100)
            ' k is the next free slot. The last entry does not increment it, so after 39 entries
            ' (indices 0 to 38) k is 38, the upper bound the arrays are trimmed to.
            k = 0
            DGVCOL_name(k) = "序号" : DGVCOL_Type(k) = GetType(Int32) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "产品编号" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "产品名称" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "规格型号" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "类别" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "单位" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "总数量" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "单位2" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "单位2_换算" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "总数量2" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "合格数量" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "合格数量2" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "不合格数量" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "不合格数量2" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "备注" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '0
            DGVCOL_name(k) = "单品重量" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '20
            ' A False display flag marks this as a hidden column; the flag array reaches Class_Dgv
            ' through Get_DGVCOL_DispFlag.
            DGVCOL_name(k) = "成本单价" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '20
            DGVCOL_name(k) = "总库存数" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '9
            DGVCOL_name(k) = "库存下限" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '9
            DGVCOL_name(k) = "需求数" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '9
            DGVCOL_name(k) = "报损数" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '9
            DGVCOL_name(k) = "销售价" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '20
            DGVCOL_name(k) = "进货价" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '20
            DGVCOL_name(k) = "货架号" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "工艺1" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "工艺2" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "工艺3" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "工艺4" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "工艺5" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "产地" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "品牌" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "材质" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "其它属性" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = True : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "最后进货价" : DGVCOL_Type(k) = GetType(Decimal) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '20
            DGVCOL_name(k) = "建档时间" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "最后变更时间" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "最后进货时间" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "产品简介" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" : k = k + 1 '5
            DGVCOL_name(k) = "图片路径" : DGVCOL_Type(k) = GetType(String) : DGVCOL_DispFlag(k) = False : DGVCOL_Sort(k) = "" '5
            ' Trims the 101-slot arrays to k+1 elements, so GetUpperBound below sees only the
            ' defined columns.
            ReDim Preserve DGVCOL_name(k) : ReDim Preserve DGVCOL_Type(k) : ReDim Preserve DGVCOL_DispFlag(k)
            dtadd = New DataTable
            ' Adds one DataTable column per array entry, in array order. Names must be unique,
            ' because DataTable rejects a duplicate column name.
            For jj = 0 To DGVCOL_name.GetUpperBound(0)
                dtadd.Columns.Add(DGVCOL_name(jj), DGVCOL_Type(jj))
            Next

            ' Pre-creates blank rows numbered 1 to LOC_Int_Dgv_Row_Num in 序号. If that value is 0
            ' or less, the table starts empty.
            For jj = 1 To LOC_Int_Dgv_Row_Num
                dr = dtadd.NewRow
                dr("序号") = jj
                dtadd.Rows.Add(dr)
            Next

            ' Every T_ property is set before OC_Dt_To_Dgv, which pushes dtadd into DGV with these
            ' settings.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = Me.DGV
            Class_Dgv.T_Dt = dtadd
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name
            Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()

            ' Makes the grid editable as a whole, so the per-column ReadOnly flags below decide
            ' which cells accept input.
            DGV.ReadOnly = False
            '设置为禁止排序
            For jj = 0 To DGV.Columns.Count - 1
                ' With sorting disabled, rows stay in the order of their 序号 numbers.
                DGV.Columns.Item(jj).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            For jj = 0 To Me.DGV.Columns.Count - 1
                With Me.DGV
                    Select Case .Columns(jj).Name
                        ' These editable columns must stay in step with the numeric list in
                        ' DGV_CellEndEdit and the defaults in DGV_Default_Val; 产品编号 and 产品名称 are
                        ' editable but are not parsed as numbers.
                        Case "产品编号", "产品名称", "总数量", "总数量2", "备注", "合格数量", "合格数量2", "不合格数量", "不合格数量2"
                            '允许编辑
                            .Columns(jj).ReadOnly = False
                        Case Else
                            .Columns(jj).ReadOnly = True
                    End Select
                End With
            Next

            ' Called only after the ReadOnly flags above are final, so the background colour
            ' follows the finished set of input columns.
            Call Me.DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(Me.DGV) '设置可输入的列的底色

            ' Tells the grid's YwDjTable helper which form it is exchanging data with, before
            ' defaults and permissions are applied.
            Me.DGV.YwDjTable.FrmObject = Me '设置交换的数据属于那个窗体
            Call DGV_Default_Val() '设置默认值
            Call Me.Check_Qx()
            Call Re_Cmp_HjVal() '重新计算合计数

            ' Applies the window state held in Work_State_str as the last setup step.
            Call Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            ' Any failure in the steps above stops the remaining ones; the user sees only the
            ' message.
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs even after a failure, so the totals always reflect whatever rows exist. On
            ' success the totals are recomputed here again.
            Call Re_Cmp_HjVal() '重新计算合计数
        End Try

    End Sub
    '功能：获取表格的列名，是否显示的标记
    Public ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            ' Returns the array itself, not a copy, so the caller sees the trimmed array built in
            ' Dgv_init.
            Return DGVCOL_name
        End Get
    End Property
    Public ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property
    ''' <summary>
    ''' Passes the price and cost columns and the stock-total column to Set_DGV_YgQx, which applies
    ''' the current user's viewing rights to DGV.
    ''' </summary>
    Private Sub Check_Qx()
        '检查用户权限
        Dim noshow_col_names() = {"进货价", "最后进货价", "成本单价", "成本金额"} '需要控制查看的列
        Dim XSE_col_names() = {"总库存数"}
        Call Set_DGV_YgQx(Me.DGV, noshow_col_names, XSE_col_names)
        ' Passes the same document-type string that DGV_Default_Val assigns to Ywlx.
        Call Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "外加工验收单")
    End Sub
    ''' <summary>
    ''' Registers default cell values for the editable columns with YwDjTable, then sets the
    ''' document type and the Dwbh value.
    ''' </summary>
    Private Sub DGV_Default_Val()
        '设置默认值
        Dim ColName() As String, ColVal() As String

        ReDim ColName(100), ColVal(100)
        ' m starts at -1 so the first pair lands at index 0. The seven pairs leave m at 6, and the
        ' ReDim Preserve keeps 7 elements.
        Dim m As Integer = -1
        m += 1 : ColName(m) = "总数量" : ColVal(m) = "0"
        m += 1 : ColName(m) = "总数量2" : ColVal(m) = "0"
        m += 1 : ColName(m) = "备注" : ColVal(m) = ""
        m += 1 : ColName(m) = "合格数量" : ColVal(m) = "0"
        m += 1 : ColName(m) = "合格数量2" : ColVal(m) = "0"
        m += 1 : ColName(m) = "不合格数量" : ColVal(m) = "0"
        m += 1 : ColName(m) = "不合格数量2" : ColVal(m) = "0"

        ReDim Preserve ColName(m), ColVal(m)
        Me.DGV.YwDjTable.Set_Default_ColName_Val(ColName, ColVal)
        Me.DGV.YwDjTable.Ywlx = "外加工验收单"
        ' Dwbh is copied once, from Uc_Gys1.GetBh, at the moment the defaults are set.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_Gys1.GetBh

        Call Me.Re_Cmp_HjVal()
    End Sub
    ''' <summary>
    ''' Only the six quantity columns are checked; edits to other columns skip the Select and only
    ''' trigger the total recalculation in Finally.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim Editstr As String, OC_Dbl_Val As Decimal
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "总数量", "总数量2", "合格数量", "合格数量2", "不合格数量", "不合格数量2"
                    '必须位数值
                    Editstr = ""
                    ' A DBNull cell is treated as empty text. Any other value is converted to a
                    ' String when assigned.
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        Editstr = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                    OC_Dbl_Val = New Decimal
                    ' Empty input becomes 0. For example, clearing a 合格数量 cell writes 0 back to
                    ' it, not a blank.
                    If Editstr = "" Then
                        OC_Dbl_Val = 0
                    Else
                        ' CmpGs evaluates the typed text into a Decimal. Any result above
                        ' OC_Max_Val is rejected with a message and replaced by 0.
                        OC_Dbl_Val = CmpGs(Editstr)
                        If OC_Dbl_Val > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！") : OC_Dbl_Val = 0
                        End If
                    End If
                    ' Writing the number back keeps the cell's value consistent with the row
                    ' recalculation that follows.
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = OC_Dbl_Val
                    ' Passes the edited column's name so Re_Cmp_RowVal can work out the rest of
                    ' the row from that change.
                    Call Re_Cmp_RowVal(e.RowIndex, Me.DGV.Columns(e.ColumnIndex).Name) '重新计算行
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Totals are recomputed even when parsing or row recalculation throws.
            Call Re_Cmp_HjVal() '重新计算合计数
        End Try
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        Dim menuItem As ToolStripItem
        ' The menu opens only on a right-button release while BtnEdit is enabled.
        If e.Button = MouseButtons.Right And Me.BtnEdit.Enabled = True Then
            '仅当右键放下并且处于编辑状态时才弹出选项
            If Me.BtnEdit.Visible = False Then
                '非编辑模式禁用编辑菜单
                For Each menuItem In ContextMenuStrip_Edit.Items
                    ' When BtnEdit is hidden, every item except 查看产品 is hidden, so the menu can
                    ' only be used to view a product.
                    If menuItem.Name <> 查看产品ToolStripMenuItem.Name Then
                        menuItem.Visible = False
                    End If
                Next
            Else
                ' When BtnEdit is visible, all items are shown again, undoing any earlier hiding.
                For Each menuItem In ContextMenuStrip_Edit.Items
                    menuItem.Visible = True
                Next
            End If

            ' Control.MousePosition is in screen coordinates, so the menu opens at the cursor.
            ContextMenuStrip_Edit.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
        End If

    End Sub
End Class
