' Edits and stores the list of component products for one name and type pair. The constructor
' keeps the pair and builds an editable grid over a DataTable. Load_zzqd_From_Cpbh fills the grid
' from 产品清单表, and the import menu adds rows from a Class_MyInData batch. Each quantity edit goes
' through Re_Cmp_RowVal, which sets the row's derived values, and then through Re_Cmp_HjVal, which
' shows the 数量 total in LbHjsl. Saving first runs Check_Save and then Save. Save deletes and
' reinserts the stored rows for the pair inside one transaction, and sets DialogResult OK only
' when it succeeds.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyVal
Public Class frmcpqd_table
    ''' <summary>
    ''' DGVCOL_name, DGVCOL_Type, DGVCOL_DispFlag and DGVCOL_Sort are parallel arrays indexed by
    ''' column position. Each starts with 101 slots, and Dgv_init fills them and trims the first
    ''' three to the exact column count.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    ''' <summary>
    ''' Receives the DataTable and the column arrays from Dgv_init, and binds them to DGV when
    ''' OC_Dt_To_Dgv runs.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    ''' <summary>
    ''' Table behind the grid. Every Dgv_init call replaces it with a fresh table.
    ''' </summary>
    Dim Dt As New DataTable
    ''' <summary>
    ''' Save fills its Zzqd array with one entry per qualifying row, and Look_Doc uses it to open
    ''' the product view. Zzqd is re-dimensioned to the current count on each save.
    ''' </summary>
    Dim Sp As New Class_SP

    ''' <summary>
    ''' Item_Type and Item_Name are set once by the constructor. They select rows by 类型 and 名称 when
    ''' loading. Save matches 类型 with Item_Type but takes 名称 from Txtcpmc.Text.
    ''' </summary>
    Dim Item_Type As String = ""
    Dim Item_Name As String = ""

    ''' <summary>
    ''' InitializeComponent must run first, because the next lines use Txtcpmc and DGV. The
    ''' constructor only builds empty rows; the caller must call Load_zzqd_From_Cpbh to bring in the
    ''' stored list.
    ''' </summary>
    Public Sub New(ByVal _Item_Type As String, ByVal _Item_Name As String)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Item_Type = _Item_Type
        Item_Name = _Item_Name
        Me.Txtcpmc.Text = _Item_Name
        Call Dgv_init()
    End Sub
    Private Sub frmDOC_Zzsq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Defines 32 columns at indexes 0 to 31, builds the table with pre-numbered empty rows, and
    ''' binds it through Class_Dgv. It then marks the editable columns and applies the defaults and
    ''' column rules. The outer Finally recomputes the total even when the inner Catch has shown an
    ''' error.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim J As Integer
            Dim i As Integer
            '-----------------------

            Try
                ' Each block fills one index in all four arrays and then advances J. The order of
                ' the blocks is the column order of Dt and of the grid.
                J = 0
                DGVCOL_name(J) = "序号"
                DGVCOL_Type(J) = GetType(Integer)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "产品编号"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "产品名称"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1


                DGVCOL_name(J) = "规格型号"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1


                DGVCOL_name(J) = "类别"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "单位"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1


                DGVCOL_name(J) = "数量"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "单位2"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "单位2_换算"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "数量2"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "备注"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "单品重量"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "重量小计"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                ' Columns set False here are handed to Class_Dgv through T_DGVCOL_DispFlag as not
                ' displayed. Check_Qx can change visibility again afterwards.
                DGVCOL_name(J) = "成本单价"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "成本金额"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "总库存数"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "库存下限"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "需求数"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "报损数"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "销售价"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "进货价"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "货架号"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "产地"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "品牌"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "材质"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1
                DGVCOL_name(J) = "其它属性"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "最后进货价"
                DGVCOL_Type(J) = GetType(Decimal)
                DGVCOL_DispFlag(J) = True
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "建档时间"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "最后变更时间"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "最后进货时间"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1

                DGVCOL_name(J) = "产品简介"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""
                J += 1

                ' This last column does not advance J, so J stays at its index, 31, for the
                ' trimming below.
                DGVCOL_name(J) = "图片路径"
                DGVCOL_Type(J) = GetType(String)
                DGVCOL_DispFlag(J) = False
                DGVCOL_Sort(J) = ""

                ' Trims the arrays to J + 1 = 32 entries, so that GetUpperBound in the next loop
                ' returns 31. Without the trim, the loop would try to add columns from the unused
                ' slots.
                ReDim Preserve DGVCOL_name(J)
                ReDim Preserve DGVCOL_Type(J)
                ReDim Preserve DGVCOL_DispFlag(J)

                Dt = New DataTable
                For J = 0 To DGVCOL_name.GetUpperBound(0)
                    Dt.Columns.Add(DGVCOL_name(J), DGVCOL_Type(J))
                Next

                ' Adds LOC_Int_Dgv_Row_Num empty rows numbered from 1 in 序号. Their other cells
                ' hold DBNull, whose ToString is "". The code's empty-row tests on 产品编号 depend on
                ' this.
                For i = 1 To Mdl_全局变量.LOC_Int_Dgv_Row_Num
                    Dim Dr As DataRow
                    Dr = Dt.NewRow
                    Dr.Item("序号") = i
                    Dt.Rows.Add(Dr)
                Next

                ' Configures Class_Dgv before OC_Dt_To_Dgv runs. T_table_Name combines the form
                ' and grid names, for example "frmcpqd_table.DGV".
                Class_Dgv.T_Add_NO = True
                Class_Dgv.T_Dgv = Me.DGV
                Class_Dgv.T_Dt = Dt
                Class_Dgv.T_RowHeadersVisible = True
                Class_Dgv.T_SQLreader = Nothing
                Class_Dgv.T_Sumcol_hjcols = New String() {}
                Class_Dgv.T_Sumcol_Text = ""
                Class_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name

                Class_Dgv.T_DGVCOL_name = Me.Get_DGVCOL_Name
                Class_Dgv.T_DGVCOL_DispFlag = Me.Get_DGVCOL_DispFlag

                ' The grid's columns exist only after this call, so the column loops below must
                ' come after it.
                Class_Dgv.OC_Dt_To_Dgv()
                With Me.DGV
                    .ReadOnly = False
                    ' Turns off header sorting, so a header click cannot reorder rows away from
                    ' the positions that Load and the import write by row index.
                    For J = 0 To Me.DGV.Columns.Count - 1
                        Me.DGV.Columns.Item(J).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next

                    ' Only these five columns accept input. The other columns are filled when a
                    ' product is added to a row, or are computed by Re_Cmp_RowVal.
                    For J = 0 To Me.DGV.Columns.Count - 1
                        Select Case Me.DGV.Columns.Item(J).Name
                            Case "产品编号", "产品名称", "数量", "数量2", "备注"
                                Me.DGV.Columns.Item(J).ReadOnly = False
                            Case Else
                                Me.DGV.Columns.Item(J).ReadOnly = True
                        End Select
                    Next
                    '-----------设置允许编辑的列背景颜色-------------------------------
                    Me.DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(Me.DGV)

                    '---------设置单元格默认值--------
                    Call DGV_Default_Val()

                    ' Must come after binding, because it works on named grid columns.
                    ' BtnDgvSet_Click calls it again.
                    Call Check_Qx()
                End With

                Call Re_Cmp_HjVal()
            Catch ex As Exception
                MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the array reference itself, not a copy. Class_Dgv therefore sees the trimmed array
    ''' that Dgv_init built.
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
    ''' Passes four price and cost column names, plus 总库存数 as a separate list, to Set_DGV_YgQx, and
    ''' then applies the 组装清单 column layout.
    ''' </summary>
    Private Sub Check_Qx()
        Dim GJ_Name(3) As String
        Dim GJ_Close_Name(0) As String
        GJ_Name(0) = "进货价"
        GJ_Name(1) = "最后进货价"
        GJ_Name(2) = "成本单价"
        GJ_Name(3) = "成本金额"
        GJ_Close_Name(0) = "总库存数"
        Call Set_DGV_YgQx(Me.DGV, GJ_Name, GJ_Close_Name)

        '-----隐藏换算重量、体积、重量小计、体积小计列，设置单品体积、总重、总体积表头
        Call Set_DGV_Hide_Dw2_XLH_PC(Me.DGV, "组装清单")

    End Sub
    ''' <summary>
    ''' Builds parallel name and value arrays. Because i starts at -1, the first entry lands at
    ''' index 0. After five entries both arrays are trimmed to indexes 0 to 4 and handed to
    ''' YwDjTable as column defaults. The table's business type is also set to 组装清单, with an empty
    ''' Dwbh.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim C_name(100) As String
        Dim C_val(100) As String
        Dim i As Integer
        i = -1
        i += 1
        C_name(i) = "数量"
        C_val(i) = "0"

        i += 1
        C_name(i) = "数量2"
        C_val(i) = "0"

        i += 1
        C_name(i) = "备注"
        C_val(i) = ""

        i += 1
        C_name(i) = "成本金额"
        C_val(i) = "0"

        i += 1
        C_name(i) = "重量小计"
        C_val(i) = "0"

        ReDim Preserve C_name(i)
        ReDim Preserve C_val(i)

        Me.DGV.YwDjTable.Set_Default_ColName_Val(C_name, C_val)

        Me.DGV.YwDjTable.Ywlx = "组装清单"
        Me.DGV.YwDjTable.Dwbh = ""
        Call Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' For 数量 and 数量2, empty text counts as 0. Non-numeric text, or a value above OC_Max_Val, sets
    ''' e.Cancel so the cell stays in edit mode. Otherwise the value is stored and the row is
    ''' recomputed with the edited column as its source. For example, typing 5 in 数量 stores 5 and
    ''' re-derives 数量2. Exit Sub still passes through the outer Finally, so the total is refreshed
    ''' every time.
    ''' </summary>
    Private Sub DGV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        Try
            Dim v As Decimal
            Dim ColName As String
            Try

                ColName = Me.DGV.Columns.Item(e.ColumnIndex).Name

                Select Case ColName
                    Case "数量", "数量2"
                        Try
                            v = 0
                            ' Blank input is treated as zero rather than rejected.
                            If e.FormattedValue.ToString = "" Then
                                v = 0
                            Else
                                If Not IsNumeric(e.FormattedValue.ToString()) Then
                                    e.Cancel = True
                                    MsgBox("要求录入数字！", MsgBoxStyle.Information)
                                    Exit Sub
                                Else
                                    ' Text that IsNumeric accepts but that is outside the Decimal
                                    ' range makes CDec throw. The inner Catch handles that case
                                    ' with the same prompt.
                                    If CDec(e.FormattedValue.ToString()) > Mdl_全局常量.OC_Max_Val Then
                                        MsgBox("您录入的数值过大，请检查！")
                                        e.Cancel = True
                                        Exit Sub
                                    Else
                                        v = CDec(e.FormattedValue.ToString())
                                    End If
                                End If
                            End If

                            ' Passing the edited column name tells Re_Cmp_RowVal which quantity to
                            ' derive from the other.
                            Select Case Me.DGV.Columns.Item(e.ColumnIndex).Name
                                Case "数量"
                                    Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = v
                                    Call Re_Cmp_RowVal(e.RowIndex, "数量")

                                Case "数量2"
                                    Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = v
                                    Call Re_Cmp_RowVal(e.RowIndex, "数量2")
                            End Select
                        Catch ex As Exception
                            e.Cancel = True
                            MsgBox("要求录入数字！", MsgBoxStyle.Information)
                        End Try
                    Case "备注"
                        ' 备注 is copied as typed, with no checks.
                        Me.DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = e.FormattedValue.ToString()

                    Case Else
                End Select
            Catch ex As Exception
                MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid when it has no DataSource, which is the state the clear menu leaves. It
    ''' then reads the stored rows for Item_Name and Item_Type in id order, doubling single quotes
    ''' inside the SQL literals. Rows with an empty 产品编号 are skipped. Each other row fills the next
    ''' grid row from index 0 through Add_row, and then its quantity and remark are copied and the
    ''' row is recomputed. It returns True even when nothing matched.
    ''' </summary>
    Public Function Load_zzqd_From_Cpbh() As Boolean
        Txtcpmc.Text = Item_Name

        If Me.DGV.DataSource Is Nothing Then
            Call Dgv_init()
        End If


        Dim RD As OleDbDataReader = Nothing
        Dim RowNo As Integer = -1
        Try
            SqlStr = "select 产品编号,数量,备注 from 产品清单表 where 名称='" & Replace(Item_Name, "'", "''") & "' and 类型='" & Replace(Item_Type, "'", "''") & "' order by id"
            ' RunSql hands back the reader through its second argument, so RD may still be Nothing
            ' if the call fails. The Finally checks for that before closing it.
            CNmain.RunSql(SqlStr, RD)
            Do While RD.Read
                If Not (OC_DbFiledVal_Ret_StrVal(RD("产品编号")) = "") Then
                    RowNo += 1

                    DGV.YwDjTable.Add_row(DGV, CStr(RD("产品编号")), RowNo, "组装清单", "")

                    ' The stored 数量 is written directly, without passing through CellValidating.
                    ' Re_Cmp_RowVal is then called from 数量 to set 数量2 and the subtotals.
                    DGV.Rows(RowNo).Cells("数量").Value = RD("数量")
                    DGV.Rows(RowNo).Cells("备注").Value = RD("备注")
                    Call Re_Cmp_RowVal(RowNo, "数量")
                End If
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show("装入清单失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(RD) Then
                RD.Close()
            End If
            Call Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrn.Click
        ' The print title is the current name followed by "-产品清单".
        Dim NewFrm As New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, Txtcpmc.Text & "-产品清单", "")

        If NewFrm Is Nothing OrElse NewFrm.IsDisposed Then Exit Sub
        NewFrm.ShowDialog()
        NewFrm.Dispose()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        ' Answering No keeps the form open and leaves DialogResult unchanged.
        If MessageBox.Show("您确认要关闭当前窗口吗？", "关闭", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' DialogResult is set to OK only after both the check and the save succeed. On a form shown
    ''' with ShowDialog, setting it closes the form.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If Check_Save() = False Then Exit Sub

        If Save() = False Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Requires a name. Every row that has a 产品编号 must have a 数量 above 0, and a non-numeric value
    ''' counts as 0. For example, a filled product row with an empty 数量 blocks saving with a message
    ''' giving its index + 1. When no row has a product, the user must confirm saving an empty list.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Txtcpmc.Text = "" Then
                MessageBox.Show("您还没有选择名称，请先选择！")
                Return False
            End If
            Dim Dr_down_Flag As Boolean = False

            For Each roww As DataGridViewRow In Me.DGV.Rows
                Dim Dg_Cpbh As String = roww.Cells("产品编号").Value.ToString()
                Dim Dg_Sl As Decimal = 0

                If Dg_Cpbh = "" Then
                Else
                    If IsNumeric(roww.Cells("数量").Value.ToString()) Then
                        Dg_Sl = CDec(roww.Cells("数量").Value.ToString())
                    End If

                    If Dg_Sl <= 0 Then
                        MessageBox.Show("第 " & (roww.Index + 1.ToString) & " 行的产品的数量要求大于0！")
                        Return False
                    End If
                    Dr_down_Flag = True
                End If

            Next
            If Dr_down_Flag = False Then
                If MessageBox.Show("没有清单录入，您确认要保存吗？", "保存", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects each row that has a 产品编号 and a 数量 above 0 into Sp.Zzqd. It then deletes and
    ''' reinserts the stored list inside one transaction. If an exception occurs between
    ''' BeginTransaction and Commit, in_Transaction is still True, so Finally rolls back and the
    ''' delete is undone as well.
    ''' </summary>
    Private Function Save() As Boolean

        Dim in_Transaction As Boolean = False
        Try
            Dim RowNo As Integer = -1

            For Each roww As DataGridViewRow In Me.DGV.Rows
                Dim Dg_Cpbh As String = roww.Cells("产品编号").Value.ToString
                Dim Dg_Sl As Decimal = 0
                If Dg_Cpbh = "" Then
                Else
                    If IsNumeric(roww.Cells("数量").Value.ToString()) Then
                        Dg_Sl = CDec(roww.Cells("数量").Value.ToString())
                    End If

                    If Dg_Sl <= 0 Then
                        GoTo NEXT_I
                    End If

                    ' RowNo counts only the qualifying rows. For example, if rows 0 and 2 qualify
                    ' and row 1 is empty, they become Zzqd(0) and Zzqd(1). Cpbh holds the list's
                    ' name, and ZzCpbh holds the row's product number.
                    RowNo += 1
                    ReDim Preserve Sp.Zzqd(RowNo)
                    Sp.Zzqd(RowNo).Cpbh = Txtcpmc.Text
                    Sp.Zzqd(RowNo).ZzCpbh = Dg_Cpbh
                    Sp.Zzqd(RowNo).Sl = Dg_Sl
                    Sp.Zzqd(RowNo).Bz = roww.Cells("备注").Value.ToString
                End If
NEXT_I:
            Next
            ' The delete always runs; the inserts run only when at least one row qualifies. With no
            ' qualifying rows, the stored list for this name and type is emptied.
            CNmain.BeginTransaction()
            in_Transaction = True
            ' The key is Txtcpmc.Text together with Item_Type, and every inserted row below uses
            ' the same pair.
            Me.SqlStr = "delete * from  [产品清单表] where 名称='" & Replace(Me.Txtcpmc.Text, "'", "''") & "' and 类型='" & Replace(Me.Item_Type, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString)
            If RowNo > -1 Then

                If Sp.Zzqd Is Nothing Then
                    Return True
                End If
                If Sp.Zzqd(0).ZzCpbh = "" Then
                    Return True
                End If

                ' Inserts one row per Zzqd entry, in grid order, with each text value's single
                ' quotes doubled.
                For i As Integer = 0 To Sp.Zzqd.GetUpperBound(0)
                    Me.SqlStr = "insert into [产品清单表] (名称,产品编号,数量,备注,类型) " & _
                                " values ('" & _
                                Replace(Sp.Zzqd(i).Cpbh, "'", "''") & "','" & _
                                Replace(Sp.Zzqd(i).ZzCpbh, "'", "''") & "'," & _
                                Sp.Zzqd(i).Sl & ",'" & _
                                Replace(Sp.Zzqd(i).Bz, "'", "''") & "','" & _
                                Replace(Me.Item_Type, "'", "''") & "')"
                    CNmain.RunSql(SqlStr.ToString)
                Next
            End If
            CNmain.Commit()
            ' Clearing the flag after Commit keeps Finally from rolling back a completed save.
            in_Transaction = False

            MessageBox.Show("保存成功！")
            Return True
        Catch ex As Exception
            MessageBox.Show("保存时出错！" & vbCrLf & ex.Message)
            Return False
        Finally
            If in_Transaction = True Then
                CNmain.Rollback()
            End If
        End Try
    End Function

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' A right click opens the edit menu at the cursor's screen position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDgvSet.Click
        Dim NewFrm As frmDgvMenu

        ' After this dialog closes, Check_Qx runs again so its column rules are applied once more.
        NewFrm = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If NewFrm Is Nothing OrElse NewFrm.IsDisposed Then Exit Sub
        NewFrm.Left = Control.MousePosition.X
        NewFrm.Top = Control.MousePosition.Y
        NewFrm.ShowDialog()
        NewFrm.Dispose()

        Call Check_Qx()

    End Sub

    Private Sub BtnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub
    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Call Look_Doc()
    End Sub

    ''' <summary>
    ''' Requires a current row. It opens the product view for that row's 产品编号, which is an empty
    ''' string on an empty row.
    ''' </summary>
    Private Sub Look_Doc()
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Call Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub
    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    ''' <summary>
    ''' Each deleting menu item recomputes the total afterwards, because the removed rows may have
    ''' held quantities.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        '-----删除选中行------------------
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Call Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Places the import dialog at the cursor, 30 px higher. If its bottom edge would pass the
    ''' primary screen height, it is raised to end 50 px above that edge. For example, with a 1080
    ''' px screen, a 400 px dialog and a cursor at Y 900: Top is 870, 870 + 400 = 1270 is more than
    ''' 1080, so Top becomes 630. Only an OK result leads to rows being added from the current row.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        Dim MyInData As New Class_MyInData
        Dim FFF1 As New frmIn_Data("组装清单", MyInData)

        FFF1.Left = Control.MousePosition.X
        FFF1.Top = Control.MousePosition.Y - 30

        If FFF1.Top + FFF1.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            FFF1.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - FFF1.Height - 50
        End If

        Dim Dlg_Result As Windows.Forms.DialogResult = FFF1.ShowDialog()
        FFF1.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            Call 导入增加行(Me.DGV.CurrentRow.Index, MyInData, True)
        End If

    End Sub
    ''' <summary>
    ''' IN_Rec_num is the index of the last record, and -1 means there is nothing to import. Moving
    ''' the current cell and calling EndEdit commits any pending edit before rows change. The loop
    ''' runs record by record behind a progress form that can be stopped. The return value is True
    ''' unless an exception occurs.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim FFFProc As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then
                Return False
            End If

            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()

            '-----进度条初始化
            FFFProc = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            FFFProc.Show(Me)
            '--------------------

            Call MyInData.InData_Err_Init()
            Dim R As Integer = Start_Row

            Dim I As Integer
            For I = 0 To MyInData.IN_Rec_num
                If FFFProc.Get_End_Flag = True Then
                    GoTo 下一步
                End If
                FFFProc.Add_1()
                System.Windows.Forms.Application.DoEvents()

                ' Past the last row, an empty row is appended. An occupied target row is pushed
                ' down by inserting an empty row at R. For example, with Start_Row 2, an empty row
                ' 2 and a filled row 3, record 0 lands in row 2. For record 1, an empty row is
                ' inserted at 3, the old product moves to row 4, and the record lands in row 3.
                If R > Me.DGV.Rows.Count - 1 Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)
                End If
                If Not Me.DGV.Rows(R).Cells("产品编号").Value.ToString = "" Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, R, 1)
                End If
                ' A failed Add_row logs the record's source text with its 1-based number and
                ' leaves R unchanged, so the next record targets the same row.
                If Not DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(I), R, "组装清单", "") Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(I), I + 1)
                    GoTo 下一条
                End If

                Me.DGV.Rows(R).Cells("数量").Value = MyInData.IN_SL(I)
                Call Re_Cmp_RowVal(R, "数量")

                R += 1
下一条:
            Next
下一步:
            If FFFProc.Visible Then
                FFFProc.Close()
            End If
            ' R can end one past the last row. It is clamped, and the current cell moves there
            ' while keeping its column.
            If R > Me.DGV.Rows.Count - 1 Then
                R = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(R).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' A stop leaves I at the first record not read, so it steps back one.
            If I > MyInData.IN_Rec_num Then
                I = MyInData.IN_Rec_num
            Else
                I = I - 1
            End If
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(I, "")
            End If
            Return True
        Catch ex As Exception
            ' Closes the progress form on error, if it was created and is still shown.
            If FFFProc IsNot Nothing AndAlso FFFProc.Visible Then FFFProc.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Call Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Adds up 数量 over the rows that have a 产品编号, skipping non-numeric values, and shows the sum in
    ''' LbHjsl in the OC_format_Num format. For example, rows with 3 and 2.5, plus an unnamed row
    ''' with 4, give 5.5.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ As Decimal = 0
            For r As Integer = 0 To Me.DGV.Rows.Count - 1
                If Not Me.DGV.Rows(r).Cells("产品编号").Value.ToString = "" Then
                    If IsNumeric(Me.DGV.Rows(r).Cells("数量").Value) Then
                        HJ += CDec(Me.DGV.Rows(r).Cells("数量").Value)
                    End If
                End If
            Next
            LbHjsl.Text = HJ.ToString(Mdl_全局变量.OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the row's quantities, unit weight and cost price, with non-numeric values taken as 0.
    ''' It derives one quantity from the other based on ChgSouColName, then reads the values again
    ''' so the subtotals use the converted 数量. For example, 数量 4, 单品重量 1.5 and 成本单价 10 give 重量小计 6
    ''' and 成本金额 40. Any other source name skips the conversion and only sets the subtotals.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            Dim Cpbh As String = ""
            Dim Cp_dw_SL As Decimal = 0
            Dim Cp_dw2_SL As Decimal = 0
            Dim Cp_zl As Decimal = 0
            Dim Cp_Cbdj As Decimal = 0

            Cpbh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString()

            Cp_dw_SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString()) Then
                Cp_dw_SL = CDec(Me.DGV.Rows(R).Cells("数量").Value.ToString())
            End If

            Cp_dw2_SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString()) Then
                Cp_dw2_SL = CDec(Me.DGV.Rows(R).Cells("数量2").Value.ToString())
            End If


            Cp_zl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString()) Then
                Cp_zl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString())
            End If

            Cp_Cbdj = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString()) Then
                Cp_Cbdj = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If


            Cp_Cbdj = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString()) Then
                Cp_Cbdj = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If

            Select Case ChgSouColName
                Case "数量"
                    ' The source is 数量, so 数量2 is derived from the product number and 数量.
                    Me.DGV.Rows(R).Cells("数量2").Value = Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, Cp_dw_SL, "-987654321", "-987654321")
                Case "数量2"
                    ' The source is 数量2, so 数量 is derived from it and overwrites the cell.
                    Me.DGV.Rows(R).Cells("数量").Value = Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, Cp_dw2_SL)
            End Select


            ' Reads again here because the conversion above may have just rewritten 数量 or 数量2.
            Cp_dw_SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString()) Then
                Cp_dw_SL = CDec(Me.DGV.Rows(R).Cells("数量").Value.ToString())
            End If

            Cp_dw2_SL = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString()) Then
                Cp_dw2_SL = CDec(Me.DGV.Rows(R).Cells("数量2").Value.ToString())
            End If


            Cp_zl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString()) Then
                Cp_zl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString())
            End If

            Cp_Cbdj = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString()) Then
                Cp_Cbdj = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If

            '--------重量小计-----------------------

            Me.DGV.Rows(R).Cells("重量小计").Value = Cp_dw_SL * Cp_zl

            ' 成本金额 is 数量 × 成本单价, using the 数量 read after the conversion.
            Me.DGV.Rows(R).Cells("成本金额").Value = Cp_dw_SL * Cp_Cbdj

            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 清空表格ToolStripMenuItem.Click

        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Unbinding first lets Dgv_init rebuild a new table with fresh numbered empty rows.
        Me.DGV.DataSource = Nothing
        Call Dgv_init()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHelp.Click
        ' Opens the help topic named by this string.
        Call Mdl_公共子程序.Show_Help("设置生产工序的产品清单")
    End Sub
End Class
