' Shared helpers for document grids, startup checks, unit conversion and dialogs. Almost every
' column access goes through Check_DGV_ColName_Exist_Flag first, so one grid routine can serve
' forms whose column sets differ. The row-move routines rebuild the grid's bound DataTable in
' place, then call Dgv_XH_rewrite so the 序号 column matches the new order. Cmp_DwSL_To_Dw2SL
' multiplies by the product's unit 2 conversion rate and Cmp_Dw2SL_To_DwSL divides by it, so the
' two undo each other for the same product. The settings and product-search routines build a modal
' form, configure it, show it and read the result after it closes.
Imports System.Data.OleDb

Namespace MyProg
Partial Module Mdl_公共子程序

    '设置隐藏和现实采购或者销售窗体中的列表，主要是隐藏单位2和批次等
    Public Sub Set_DGV_Hide_Dw2_XLH_PC(ByRef DGV As DataGridView, Ywlx As String)

        ' Unit 2 columns are hidden only when the global flag is 0, and batch columns only when
        ' the batch flag is 0. Nothing here makes them visible again, so a grid whose designer
        ' hides them stays hidden. Names not present in the grid are skipped.
        Dim i As Integer
        Dim ColArr() As String
        Dim PcArr() As String

        '初始化 单位2 数组
        ReDim ColArr(24)
        ColArr(0) = "库存数2"
        ColArr(1) = "单位2"
        ColArr(2) = "单位2_换算率"
        ColArr(3) = "单位2_换算"
        ColArr(4) = "数量2"
        ColArr(5) = "到货数量2"
        ColArr(6) = "总数量2"
        ColArr(7) = "已入库数量2"
        ColArr(8) = "已出库数量2"
        ColArr(9) = "合格数量2"
        ColArr(10) = "不合格数量2"
        ColArr(11) = "盘点前数量2"
        ColArr(12) = "盘点数量2"
        ColArr(13) = "盈亏数量2"
        ColArr(14) = "仓库库存数2"
        ColArr(15) = "上期需求2"
        ColArr(16) = "本次需求2"
        ColArr(17) = "组装可用2"
        ColArr(18) = "欠缺量2"
        ColArr(19) = "低于下限2"
        ColArr(20) = "低于下限数2"
        ColArr(21) = "当前仓库库存2"
        ColArr(22) = "已销售出库数2"
        ColArr(23) = "已采购入库数2"
        ColArr(24) = "剩余出库数2"

        '初始化 批次 数组
        ReDim PcArr(0)
        PcArr(0) = "批次"

        '设置 采购和销售时税率和折扣显示
        Select Case Ywlx
            Case "采购询价", "采购合同", "采购订单", "采购验收", "采购入库单"
                If Check_DGV_ColName_Exist_Flag(DGV, "税率") = True Then
                    DGV.Columns("税率").Visible = IIf(LOA_Int_SuiLi_Use_Cg_Flag = 1, True, False)
                End If
                If Check_DGV_ColName_Exist_Flag(DGV, "折扣") = True Then
                    DGV.Columns("折扣").Visible = IIf(LOA_Int_ZK_Use_Cg_Flag = 1, True, False)
                End If
            Case "销售报价", "销售合同", "销售订单", "销售出库单"
                If Check_DGV_ColName_Exist_Flag(DGV, "税率") = True Then
                    DGV.Columns("税率").Visible = IIf(LOA_Int_SuiLi_Use_Xs_Flag = 1, True, False)
                End If
                If Check_DGV_ColName_Exist_Flag(DGV, "折扣") = True Then
                    DGV.Columns("折扣").Visible = IIf(LOA_Int_ZK_Use_Xs_Flag = 1, True, False)
                End If
        End Select

        '显示和隐藏 单位2
        If LOA_Int_Dw2_Use_Flag = 0 Then
            For i = 0 To ColArr.GetUpperBound(0)
                If Check_DGV_ColName_Exist_Flag(DGV, ColArr(i)) = True Then
                    If DGV.Columns(ColArr(i)).Visible = True Then
                        DGV.Columns(ColArr(i)).Visible = False
                    End If
                End If
            Next
        End If

        '显示和隐藏 批次
        If LOA_Int_PC_Use_Flag = 0 Then
            For i = 0 To PcArr.GetUpperBound(0)
                If Check_DGV_ColName_Exist_Flag(DGV, PcArr(i)) = True Then
                    If DGV.Columns(PcArr(i)).Visible = True Then
                        DGV.Columns(PcArr(i)).Visible = False
                    End If
                End If
            Next
        End If

    End Sub

    '检查是否有软件升级文件
    Public Sub Check_SoftUpdate_Flag()

        Dim Path As String
        Dim strArr As String
        Dim Frm_SoftUpdate_Flag As FrmSet_SoftUpdate

        Try
            Path = ""
            ' All arguments are joined with no separator before searching, so the match can span
            ' two arguments, e.g. "a/" followed by "s" gives "A/S". ToUpper makes "/s" match as
            ' well.
            For Each strArr In My.Application.CommandLineArgs
                Path = Path & strArr
            Next
            If Path.ToUpper.IndexOf("/S") >= 0 Then
                Frm_SoftUpdate_Flag = New FrmSet_SoftUpdate()
                ' End stops the whole application once the update dialog closes, so the caller
                ' never continues after a /S start. Any exception is swallowed and startup goes
                ' on.
                Frm_SoftUpdate_Flag.ShowDialog()
                End
            End If
        Catch ex As Exception
        End Try

    End Sub

    '检查数据库升级
    Public Function Check_DbUpdate_Flag() As Boolean

        Dim strArr As String
        Dim DbUpdate_Str As String
        Dim gsxx_DbUpdate_Str As String

        Try
            DbUpdate_Str = ""
            For Each strArr In My.Application.CommandLineArgs
                DbUpdate_Str = DbUpdate_Str & strArr
            Next

            ' A /U anywhere on the command line forces True and returns before the stored
            ' parameter is read or reset.
            If DbUpdate_Str.ToUpper.IndexOf("/U") >= 0 Then
                Return True
            End If

            '检查是否有数据库升级
            gsxx_DbUpdate_Str = ""
            gsxx_DbUpdate_Str = Read_gsxx_simp_para("数据库升级")
            ' The stored flag is reset to "0" before its old value is tested, so a "1" is honoured
            ' only once. The next call returns False unless something writes "1" again.
            write_gsxx_simp_para("数据库升级", "0")
            If gsxx_DbUpdate_Str = "1" Then
                Return True
            End If

        Catch ex As Exception

        End Try

        ' Also reached when an exception is thrown, so an error reads as "no upgrade needed".
        Return False

    End Function

    '检查单据编号是否存在
    'Ywlx--业务类型
    'djbh-单据编号
    '已审核标志 默认为-1 全部
    '已审核标志 1 已审核的
    '已审核标志 0 未审核
    Public Function Check_Djbh_Exist_Flag(Ywlx As String, djbh As String, Optional dj_sh_flag As Long = -1) As Boolean

        Dim rs As OleDbDataReader = Nothing
        Dim tablename As String
        Dim strsql As String
        Dim Err_Msg As String

        Try

            tablename = ""
            ' The business type picks the table: income and expense types, receipt, payment and
            ' opening-balance types, and every other type each map to their own table.
            Select Case Ywlx
                Case "其它收入", "费用支出"
                    tablename = "收入费用"
                Case "收款单", "付款单", "期初建帐"
                    tablename = "金额表"
                Case Else
                    tablename = "业务单据"
            End Select
            If tablename = "" Then
                Return False
            End If

            strsql = "select 单据编号  from " & tablename
            ' Single quotes in the number are doubled so they stay inside the SQL string literal,
            ' e.g. O'1 becomes 'O''1'.
            strsql = strsql & " where  单据编号='" & Replace(djbh, "'", "''") & "'"
            ' -1, the default, adds no filter. 0 matches only unapproved documents and 1 only
            ' approved ones. Any other value also adds no filter.
            Select Case dj_sh_flag
                Case Is = 0
                    strsql = strsql & " and 已审核=false"
                Case Is = 1
                    strsql = strsql & " and 已审核=true"
            End Select
            If IsNothing(rs) = False Then
                rs.Close()
            End If
            CNmain.RunSql(strsql, rs)
            ' The result is whether the query returned at least one row, not how many.
            Check_Djbh_Exist_Flag = rs.HasRows


        Catch ex As Exception
            ' On a query error the user sees the message and the function reports the number as
            ' not existing.
            MsgBox("查找单据出错！" & vbCrLf & vbCrLf & ex.Message, vbCritical)
            Return False
        Finally
            If IsNothing(rs) = False Then
                rs.Close()
            End If
        End Try

    End Function

    '检查 dataTable 的列名是否存在
    Public Function Check_Dt_ColName_Exist_Flag(ByRef Dt As DataTable, ColName As String) As Boolean
        Dim Index As Integer

        ' A Nothing table counts as having every column.
        If IsNothing(Dt) Then
            Return True
        Else
            For Index = 0 To Dt.Columns.Count - 1
                If Dt.Columns(Index).ColumnName = ColName Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    '检查 DataGridView 中的某列名字是否存在
    Public Function Check_DGV_ColName_Exist_Flag(ByRef DGV As DataGridView, ColName As String) As Boolean
        Dim Index As Integer

        ' A Nothing grid counts as having every column, so callers that then index its Columns
        ' will throw rather than skip. The match is on the column's Name, not its header text.
        If IsNothing(DGV) Then
            Return True
        Else
            For Index = 0 To DGV.Columns.Count - 1
                If DGV.Columns(Index).Name = ColName Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    '窗体居中显示
    Public Sub Windows_Center(ByRef F As Form)
        '窗体居中
        Dim x, y As Integer
        Try
            x = Screen.PrimaryScreen.Bounds.Width
            y = Screen.PrimaryScreen.Bounds.Height
            ' The Integer halves are divided with /, which gives a Double, and rounding to even
            ' takes place on assignment. For a 1920-wide screen and an 801-wide form, 1119/2 =
            ' 559.5 becomes 560. Centering uses the primary screen's full bounds, taskbar
            ' included, and errors are ignored.
            x = (x - F.Width) / 2
            y = (y - F.Height) / 2
            F.Location = New Point(x, y)
        Catch ex As Exception

        End Try
    End Sub

    '打开系统设置窗体
    '   Select_Mode 打开窗体选择模式
    '   Check_Qx_Flag 检查权限标志
    Public Sub Disp_SetGsxx_Windows(ByVal Select_Mode As String, ByVal Check_Qx_Flag As Boolean)

        Dim Frm_gsxx_SetGsxx_Windows As FrmSet_gsxx

        Frm_gsxx_SetGsxx_Windows = New FrmSet_gsxx(Check_Qx_Flag)

        If Frm_gsxx_SetGsxx_Windows Is Nothing OrElse Frm_gsxx_SetGsxx_Windows.IsDisposed = True Then
            Exit Sub
        End If
        ' Each mode hides two of the three panels and shrinks the form by their heights. For a
        ' 500-high form with PanGSXX at 200 and PanDbType at 100, "机器编号" leaves 200 and only the
        ' machine-number panel shows. Any other mode shows the whole form.
        Select Case Select_Mode
            Case "机器编号"
                Frm_gsxx_SetGsxx_Windows.PanGSXX.Visible = False
                Frm_gsxx_SetGsxx_Windows.PanDbType.Visible = False
                Frm_gsxx_SetGsxx_Windows.Height = Frm_gsxx_SetGsxx_Windows.Height - Frm_gsxx_SetGsxx_Windows.PanGSXX.Height - Frm_gsxx_SetGsxx_Windows.PanDbType.Height
            Case "数据库"
                Frm_gsxx_SetGsxx_Windows.PanGSXX.Visible = False
                Frm_gsxx_SetGsxx_Windows.PanJQBH.Visible = False
                Frm_gsxx_SetGsxx_Windows.Height = Frm_gsxx_SetGsxx_Windows.Height - Frm_gsxx_SetGsxx_Windows.PanGSXX.Height - Frm_gsxx_SetGsxx_Windows.PanJQBH.Height
            Case Else
        End Select
        Frm_gsxx_SetGsxx_Windows.ShowDialog()
        ' The form is disposed as soon as the modal dialog closes, so none of its state can be
        ' read after this call.
        Frm_gsxx_SetGsxx_Windows.Dispose()
    End Sub

    '计算表格中单位2数量的合计
    Public Function DGV_SL2_hj(ByRef dgv As DataGridView) As Decimal
        Dim hj As Decimal
        Dim row_dgv As DataGridViewRow

        Try
            ' A grid without a 数量2 column sums to zero.
            If Check_DGV_ColName_Exist_Flag(dgv, "数量2") = False Then Return Decimal.Zero

            hj = System.Decimal.Zero
            For Each row_dgv In dgv.Rows
                ' Any exception during the loop returns zero for the whole grid, not a partial
                ' sum. A cell whose Value is Nothing is read as an empty string.
                hj = hj + OC_DbFiledVal_Ret_DecimalVal(Convert.ToString(row_dgv.Cells("数量2").Value))
            Next
            Return hj

        Catch ex As Exception
            Return Decimal.Zero
        End Try

    End Function

    '把表格下移一行
    '返回值--下移成功--true 下移失败--false
    Public Function Dgv_Row_Move_Down(ByRef DGV As DataGridView) As Boolean

        Dim Temp_DR As DataRow    '循环中临时增加的行
        Dim Line_arr() As Object   '放行数据的数组
        Dim This_row As Integer
        Dim Dt As DataTable
        Dim col_temp As Integer

        Try
            '取得当前行
            This_row = -1
            ' SelectedRows is tried first. If indexing it throws because no full row is selected,
            ' the current cell's row is used instead. With no current row either, the outer
            ' handler reports the failure.
            If IsNothing(DGV.SelectedRows) = True Then
                If DGV.CurrentRow Is Nothing Then
                    MessageBox.Show("请先选择表格中要上移的行!")
                    Return False
                End If
                This_row = DGV.CurrentRow.Index
            Else
                Try
                    This_row = DGV.SelectedRows(0).Index
                Catch ex As Exception
                    This_row = DGV.CurrentRow.Index
                End Try
            End If

            '判断是否为最末行
            If This_row = DGV.RowCount - 1 Then
                MessageBox.Show("已经到最末尾行！")
                Return False
            End If

            '取表格数据源表
            Dt = New DataTable
            ' The grid's DataSource must be a DataTable. The new table created on the line above
            ' is discarded at once.
            Dt = DGV.DataSource

            '取要移动的行数据到数组
            ReDim Line_arr(Dt.Columns.Count - 1)
            For col_temp = 0 To Dt.Columns.Count - 1
                ' The values are copied out before the row is removed, because the moved row is
                ' rebuilt as a fresh row from this array.
                Line_arr(col_temp) = Dt.Rows(This_row)(col_temp)
            Next

            '复制 DataTable 行的结构，得到一个新行
            Temp_DR = Dt.NewRow

            '把数组内容 完全赋予 新行
            For col_temp = 0 To Dt.Columns.Count - 1
                Temp_DR(col_temp) = Line_arr(col_temp)
            Next

            '删除 需要移动的行
            Dt.Rows.RemoveAt(This_row)
            '把 新行 插入到 需要台面位置的下面
            Dt.Rows.InsertAt(Temp_DR, This_row + 1)

            '把下移数据进行展示到表格
            DGV.DataSource = Dt
            ' Example: rows A,B,C with A at 0 selected. RemoveAt(0) leaves B,C and InsertAt at 1
            ' gives B,A,C, and the selection follows A to index 1.
            DGV.ClearSelection()
            '设置选定行
            DGV.CurrentCell = DGV.Rows(This_row + 1).Cells(0)
            '设置选定行
            DGV.Rows(This_row + 1).Selected = True

            '重新序号代码
            Dgv_XH_rewrite(DGV)

            Return True

        Catch ex As Exception
            MessageBox.Show("表格的行下移失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    '重新写入序号
    '   Dgv     dataGridView
    Private Sub Dgv_XH_rewrite(ByRef Dgv As DataGridView)
        ' Renumbers from 1 in grid row order in the first column named 序号. Grids without that
        ' column are left unchanged.
        Dim i, top As Integer

        For i = 0 To Dgv.Columns.Count - 1
            If Dgv.Columns(i).Name.ToString = "序号" Then
                '从零行写到底
                For top = 0 To Dgv.Rows.Count - 1
                    Dgv.Rows(top).Cells("序号").Value = top + 1
                Next
                Exit Sub
            End If
        Next

    End Sub

    '把表格上移一行
    '返回值--上移成功--true 上移失败--false
    Public Function Dgv_Row_Move_Up(ByRef DGV As DataGridView) As Boolean

        Dim Temp_DR As DataRow    '循环中临时增加的行
        Dim Line_arr() As Object   '放行数据的数组
        Dim This_row As Integer
        Dim Dt As DataTable
        Dim col_temp As Integer

        Try
            '取得当前行
            This_row = -1
            ' The row is chosen the same way as in Dgv_Row_Move_Down, and the grid and table must
            ' again share one row order.
            If IsNothing(DGV.SelectedRows) = True Then
                If DGV.CurrentRow Is Nothing Then
                    MessageBox.Show("请先选择表格中要上移的行!")
                    Return False
                End If
                This_row = DGV.CurrentRow.Index
            Else
                Try
                    This_row = DGV.SelectedRows(0).Index
                Catch ex As Exception
                    This_row = DGV.CurrentRow.Index
                End Try
            End If

            '判断是否为最顶行
            If This_row = 0 Then
                MessageBox.Show("已经到最顶行！")
                Return False
            End If

            '取表格数据源表
            Dt = New DataTable
            ' As with moving down, a DataSource that is not a DataTable ends in the error message.
            Dt = DGV.DataSource

            '取要移动的行数据到数组
            ReDim Line_arr(Dt.Columns.Count - 1)
            For col_temp = 0 To Dt.Columns.Count - 1
                Line_arr(col_temp) = Dt.Rows(This_row)(col_temp)
            Next

            '复制 DataTable 行的结构，得到一个新行
            Temp_DR = Dt.NewRow

            '把数组内容 完全赋予 新行
            For col_temp = 0 To Dt.Columns.Count - 1
                Temp_DR(col_temp) = Line_arr(col_temp)
            Next

            '删除 需要移动的行
            Dt.Rows.RemoveAt(This_row)
            '把 新行 插入到 需要台面位置的上面
            Dt.Rows.InsertAt(Temp_DR, This_row - 1)

            '把上移数据进行展示到表格
            DGV.DataSource = Dt
            ' Example: rows A,B,C with B at 1 selected. RemoveAt(1) leaves A,C and InsertAt at 0
            ' gives B,A,C, and B stays selected at 0.
            DGV.ClearSelection()
            '设置选定行
            DGV.CurrentCell = DGV.Rows(This_row - 1).Cells(0)
            '设置选定行
            DGV.Rows(This_row - 1).Selected = True

            '重新序号代码
            Dgv_XH_rewrite(DGV)

            Return True

        Catch ex As Exception
            MessageBox.Show("表格的行上移失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    '表格的右键菜单实现
    '   DGV             表格实例
    '   Object_Name     选择菜单名称
    Public Sub DGV_Mouse_Right(ByRef DGV As DataGridView, ByVal Object_Name As String)

        Dim cpbh_Str As String
        Dim cpmc_Str As String
        Dim Class_SP_Instance As Class_SP

        With DGV

            ' An unbound grid or one with no current row does nothing.
            If IsNothing(.DataSource) = True Then
                Exit Sub
            End If

            If .CurrentRow Is Nothing Then
                Exit Sub
            End If

            cpbh_Str = ""
            ' There is no exception handling here. A missing column raises to the caller, even
            ' for the menu items that use only the other value.
            cpbh_Str = Convert.ToString(.CurrentRow.Cells("产品编号").Value)

            cpmc_Str = ""
            cpmc_Str = Convert.ToString(.CurrentRow.Cells("产品名称").Value)
            ' Menu names not listed are ignored. The copy items put the cell text, empty for a
            ' blank cell, on the clipboard as plain text.
            Select Case Object_Name
                Case "查看商品"
                    Class_SP_Instance = New Class_SP
                    Class_SP_Instance.OPEN_window_SP_Look(cpbh_Str)
                Case "复制产品编号"
                    Clipboard.SetDataObject(cpbh_Str)
                Case "复制产品名称"
                    Clipboard.SetDataObject(cpmc_Str)
                Case Else

            End Select

        End With

    End Sub

    '把单位数量转换为单位2数量
    Public Function Cmp_DwSL_To_Dw2SL(cpbh As String,
                                       DwSL As Decimal,
                                       Optional Dw2_str As String = "-987654321",
                                       Optional Dw2_HS_str As String = "-987654321") As Decimal
        Dim DW2 As String
        Dim DwHSL As Decimal
        Dim Dw2SL As Decimal
        Dim cls_SP_Dw As Class_SP

        Try
            ' An empty product number returns the quantity unchanged without any lookup.
            If cpbh.ToString = "" Then
                Return DwSL
            End If

            DW2 = ""
            DwHSL = Decimal.One
            '计算 单位2数量
            '获取产品的计量单位与单位2的换算率
            If Dw2_str = "-987654321" Then
                cls_SP_Dw = New Class_SP
                If cls_SP_Dw.Get_Sp_Dw2_Dw2HSL(cpbh, DW2, DwHSL) = False Then
                    Return DwSL
                End If
            Else
                If Dw2_str Is Nothing Then
                    Return DwSL
                End If
                If IsDBNull(Dw2_str) Then
                    Return DwSL
                End If
                If Dw2_str = "" Then
                    Return DwSL
                End If
                DW2 = Dw2_str
                If Dw2_HS_str Is Nothing Then
                    DwHSL = Decimal.One
                End If
                If IsDBNull(Dw2_HS_str) Then
                    DwHSL = Decimal.One
                End If
                If Dw2_HS_str = "" Then
                    DwHSL = Decimal.One
                End If

                ' The rate is taken from Dw2_HS_str only if it parses as a number. Nothing, empty
                ' or non-numeric text leaves the rate at 1, which returns the quantity unchanged
                ' below.
                If IsNumeric(Dw2_HS_str) = True Then
                    DwHSL = CDec(Dw2_HS_str)
                Else
                    DwHSL = Decimal.One
                End If
            End If


            ' A missing unit 2 or a rate of 0 or 1 means no conversion, and 0 is also excluded so
            ' the reverse division never divides by zero. Example: 3 units at rate "12" gives 36
            ' in unit 2.
            If DW2 = "" Or DwHSL = Decimal.Zero Or DwHSL = Decimal.One Then
                Return DwSL
            End If
            Dw2SL = Decimal.Zero
            Dw2SL = DwSL * DwHSL
            Return Dw2SL

        Catch ex As Exception
            MessageBox.Show("计算单位2数量失败！" & vbCrLf & ex.Message)
            ' After a calculation error the original quantity is returned, not zero, once the
            ' message has been shown.
            Return DwSL
        End Try
    End Function

    '把单位2数量转换为单位数量
    Public Function Cmp_Dw2SL_To_DwSL(cpbh As String, Dw2SL As Decimal) As Decimal
        Dim DW2 As String
        Dim DwHSL As Decimal
        Dim DwSL As Decimal
        Dim cls_SP_Dw As Class_SP

        Try
            '计算 单位数量
            '获取产品的计量单位与单位2的换算率
            DwHSL = Decimal.One
            DW2 = ""
            cls_SP_Dw = New Class_SP
            ' The rate is always looked up by product number here, since no unit or rate can be
            ' passed in. A failed lookup returns the input unchanged.
            If cls_SP_Dw.Get_Sp_Dw2_Dw2HSL(cpbh, DW2, DwHSL) = False Then
                Return Dw2SL
            End If
            If DW2 = "" Or DwHSL = Decimal.Zero Or DwHSL = Decimal.One Then
                Return Dw2SL
            End If
            DwSL = Decimal.Zero
            ' Divides by the same rate that Cmp_DwSL_To_Dw2SL multiplies by. Example: 36 in unit 2
            ' at rate 12 gives 3 units. Decimal division may leave a repeating fraction, e.g. 10
            ' at rate 3.
            DwSL = Dw2SL / DwHSL
            Return DwSL

        Catch ex As Exception
            MessageBox.Show("从单位2计算出单位数量失败！" & vbCrLf & ex.Message)
            Return Dw2SL
        End Try
    End Function

    '选择产品总函数
    '    Select_Mode    选择模式
    '                  --"模糊选择"
    '                  --"精确选择"
    '                  --"基础信息"
    '    Find_cpbh_str  查找的产品编号字符串
    Public Function Select_cpbh(ByVal Select_Mode As String, Optional Find_cpbh_str As String = "") As String()

        Dim Frm_find_cp_instance As frmDoc_Find

        Frm_find_cp_instance = New frmDoc_Find
        If Frm_find_cp_instance Is Nothing OrElse Frm_find_cp_instance.IsDisposed = True Then
            Return Nothing
        End If

        Frm_find_cp_instance.Set_Window_Work_State(Select_Mode)
        ' A non-empty search string fills the number box and sets a filter that matches the text
        ' anywhere in the product number, with single quotes doubled for the SQL literal.
        If Find_cpbh_str <> "" Then
            Frm_find_cp_instance.UC_find_windows_sp1.Txtcpbh.Text = Find_cpbh_str
            Frm_find_cp_instance.Set_Window_Findsql("产品信息.[产品编号] like '%" & Replace(Find_cpbh_str, "'", "''") & "%'", False)
        End If

        Frm_find_cp_instance.WindowState = FormWindowState.Normal

        ' Only an OK close returns the form's Select_SP_2 array. Cancel or any other close returns
        ' Nothing, so callers must check for Nothing before indexing.
        Select Case Frm_find_cp_instance.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                Return Frm_find_cp_instance.Select_SP_2
            Case Else
                Return Nothing
        End Select

    End Function

End Module
End Namespace
