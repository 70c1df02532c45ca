' Reads an open OleDb reader into a DataTable, adds row-number, selection, subtotal and total
' rows, binds the table to a DataGridView and styles its columns from shared lookup arrays. A
' caller sets T_SQLreader and the T_ fields, then calls OC_Sqlrd_To_Dgv, which fills T_Dt and
' passes it to OC_Dt_To_Dgv for binding and styling. Summing needs T_Sumcol_Text (the label
' column) and T_Sumcol_hjcols (the summed columns). OC_DT_Add_SumRow appends the total row and the
' "排序" column. The header-click handler then sorts on "排序" first, so the total row stays last. The
' remaining members are helpers that act on the grid or on a DataTable passed to them.
Option Strict Off
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports lanrinia.MyProg
Public Class Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Back colour for rows labelled "小计:". The other colours below are used for "合计:" rows, the
    ''' "序号" column and columns chosen in OC_Set_DGV_FgCol_Backcolor.
    ''' </summary>
    Public XjRow_BackColor As Color = Color.WhiteSmoke
    Private SumRow_BackColor As Color = Color.LightGray
    Private XhCol_BackColor As Color = Color.WhiteSmoke
    Private FgCol_BackColor As Color = Color.MistyRose
    ''' <summary>
    ''' Direction appended to the next header-click sort. DGVColumnHeaderMouseClick switches it
    ''' between " ASC " and " Desc " after each sort.
    ''' </summary>
    Private m_order As String = " ASC "
    Public T_Dgv As New DataGridView
    Public T_Dt As DataTable = New Data.DataTable
    Public T_SQLreader As OleDbDataReader
    ''' <summary>
    ''' Columns that are set to NotSortable after binding and ignored by the header-click sort.
    ''' </summary>
    Private No_Sort_ColName() As String = New String() {"序号", "选取"}
    ''' <summary>
    ''' Name of the column whose cells hold the "合计:" and "小计:" labels. It is an Object, so it can
    ''' be compared with "" under Option Strict Off. Empty turns off the total-row colouring and
    ''' makes header-click renumbering include the last row.
    ''' </summary>
    Public T_Sumcol_Text As Object = ""
    ''' <summary>
    ''' Columns that the total and subtotal rows add up. It must be assigned before OC_DT_Add_SumRow
    ''' or OC_DT_Add_xjRow run, because both loop to its upper bound.
    ''' </summary>
    Public T_Sumcol_hjcols() As String
    Public T_Add_NO As Boolean = True
    Public T_Add_Select As Boolean = True
    Public T_RowHeadersVisible As Boolean = True
    Public T_table_Name As String = "" '调整Dgv列次序用--数据库标识列表名称
    ''' <summary>
    ''' Parallel to T_DGVCOL_DispFlag: the entry at the same index gives the Visible value for the
    ''' grid column of this name (case-insensitive). The flag array must be at least as long.
    ''' </summary>
    Public T_DGVCOL_name() As String = New String() {}
    Public T_DGVCOL_DispFlag() As Boolean = New Boolean() {}
    ''' <summary>
    ''' Writes 1..n into the "序号" cell of every grid row, hidden rows included, then stops at the
    ''' first column with that name.
    ''' </summary>
    Public Sub OC_Dgv_XH_rewrite()
        For K As Integer = 0 To Me.T_Dgv.Columns.Count - 1
            If Me.T_Dgv.Columns(K).Name.ToString = "序号" Then
                For I As Integer = 0 To Me.T_Dgv.Rows.Count - 1
                    Me.T_Dgv.Rows(I).Cells("序号").Value = I + 1
                Next
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Numbers only visible rows, so hidden rows keep their old value. Example: visible, hidden,
    ''' visible rows get 1, unchanged, 2.
    ''' </summary>
    Public Sub OC_Dgv_XH_rewrite_No_Hide(ByRef DGV As DataGridView)
        With DGV
            For K As Integer = 0 To .Columns.Count - 1
                If .Columns(K).Name.ToString = "序号" Then
                    Dim xh As Integer = 0
                    For J As Integer = 0 To .Rows.Count - 1
                        If .Rows(J).Visible Then
                            xh += 1
                            .Rows(J).Cells("序号").Value = xh
                        End If
                    Next
                    Exit Sub
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' A fresh table is needed because OC_SQLreader_fill_DT adds columns to T_Dt; reusing the old
    ''' one would add the same column names again.
    ''' </summary>
    Public Sub OC_Sqlrd_To_Dgv()
        Me.T_Dt = New Data.DataTable()
        Me.OC_SQLreader_fill_DT()
        Me.OC_Dt_To_Dgv()
    End Sub
    ''' <summary>
    ''' Builds one column per entry in the reader's schema, using its ColumnName and DataType. It
    ''' then reads the forward-only reader to the end, copying each field by name, and returns the
    ''' row count after the "序号" column is added.
    ''' </summary>
    Public Function OC_SQLreader_fill_DT() As Integer
        Dim dahdgb As New DataTable
        dahdgb = Me.T_SQLreader.GetSchemaTable
        For k As Integer = 0 To dahdgb.Rows.Count - 1
            ' Names and types come from the schema rows, so the table matches the query's result
            ' columns one for one.
            T_Dt.Columns.Add(dahdgb.Rows(k).Item("ColumnName"), dahdgb.Rows(k).Item("DataType"))
        Next
        Dim dhghj As DataRow
        While T_SQLreader.Read

            dhghj = Me.T_Dt.NewRow
            For k As Integer = 0 To dahdgb.Rows.Count - 1
                ' Index k in the new row matches index k in the schema, because the columns were
                ' added in schema order just above.
                dhghj.Item(k) = T_SQLreader.Item(dahdgb.Rows(k).Item("ColumnName"))
            Next
            Me.T_Dt.Rows.Add(dhghj)
        End While

        ' Row numbering is added only after all rows exist; OC_Dt_Add_No returns at once when
        ' T_Add_NO is False.
        Me.OC_Dt_Add_No()
        Return Me.T_Dt.Rows.Count
    End Function
    ''' <summary>
    ''' Recreates "序号" as an Integer column and moves it to ordinal 0, so it is always the first
    ''' column even if the query returned one. Then writes each row's 1-based position into it.
    ''' </summary>
    Public Sub OC_Dt_Add_No()
        If Me.T_Add_NO = False Then Exit Sub
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "序号") Then Me.T_Dt.Columns.Remove("序号")
        Me.T_Dt.Columns.Add("序号", GetType(Integer))
        Me.T_Dt.Columns("序号").SetOrdinal(0)

        For K As Integer = 1 To Me.T_Dt.Rows.Count
            ' A deleted row's fields cannot be written, so such rows are skipped; their position
            ' numbers are not reused.
            If Me.T_Dt.Rows(K - 1).RowState = DataRowState.Deleted Then Continue For

            Me.T_Dt.Rows(K - 1).Item("序号") = K
        Next
    End Sub
    ''' <summary>
    ''' Recreates "选取" as a Boolean column at ordinal 1, just after "序号" when that column is
    ''' present, and sets every live row to False.
    ''' </summary>
    Public Sub OC_Dt_Add_Select()
        If Me.T_Add_Select = False Then Exit Sub
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "选取") Then Me.T_Dt.Columns.Remove("选取")
        Me.T_Dt.Columns.Add("选取", GetType(Boolean))
        Me.T_Dt.Columns("选取").SetOrdinal(1)

        For K As Integer = 1 To Me.T_Dt.Rows.Count
            If Me.T_Dt.Rows(K - 1).RowState = DataRowState.Deleted Then Continue For

            Me.T_Dt.Rows(K - 1).Item("选取") = False
        Next
    End Sub
    ''' <summary>
    ''' Sets one flag per date column that exists. Then, for each row, any value in those columns
    ''' that IsDate accepts is parsed and written back as a string in the OC_format_Date format.
    ''' </summary>
    Private Sub No_Use_Rq_DelTime_yxrq_jhrq_ghrq()
        '将有“有效日期”、“归还日期”（“归还日期”、“到货日期”） "交货日期" ———— 到货日期 列的 "8 月  5 号  2009 "  "2009 年   8 月   5 日 " 格式 转换为 "2009-8-5"格式
        If IsNothing(Me.T_Dt) Then Exit Sub

        Dim yxrq_flag As Boolean = False
        Dim jhrq_flag As Boolean = False
        Dim ghrq_flag As Boolean = False
        Dim dhrq_flag As Boolean = False
        For k As Integer = 0 To Me.T_Dt.Columns.Count - 1
            If Me.T_Dt.Columns(k).ColumnName = "有效日期" Then yxrq_flag = True
            If Me.T_Dt.Columns(k).ColumnName = "交货日期" Then jhrq_flag = True
            If Me.T_Dt.Columns(k).ColumnName = "归还日期" Then ghrq_flag = True
            If Me.T_Dt.Columns(k).ColumnName = "到货日期" Then dhrq_flag = True
        Next

        If yxrq_flag = False And jhrq_flag = False And ghrq_flag = False Then Exit Sub

        For k As Integer = 0 To Me.T_Dt.Rows.Count - 1
            If yxrq_flag Then
                If IsDate(Me.T_Dt.Rows(k).Item("有效日期").ToString) Then
                    Me.T_Dt.Rows(k).Item("有效日期") = CDate(Me.T_Dt.Rows(k).Item("有效日期").ToString).ToString(OC_format_Date)
                End If
            End If
            If jhrq_flag Then
                If IsDate(Me.T_Dt.Rows(k).Item("交货日期").ToString) Then
                    Me.T_Dt.Rows(k).Item("交货日期") = CDate(Me.T_Dt.Rows(k).Item("交货日期").ToString).ToString(OC_format_Date)
                End If
            End If
            If ghrq_flag Then
                If IsDate(Me.T_Dt.Rows(k).Item("归还日期").ToString) Then
                    Me.T_Dt.Rows(k).Item("归还日期") = CDate(Me.T_Dt.Rows(k).Item("归还日期").ToString).ToString(OC_format_Date)
                End If
            End If
            If dhrq_flag Then
                If IsDate(Me.T_Dt.Rows(k).Item("到货日期").ToString) Then
                    Me.T_Dt.Rows(k).Item("到货日期") = CDate(Me.T_Dt.Rows(k).Item("到货日期").ToString).ToString(OC_format_Date)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clearing DataSource first forces the grid to rebuild its columns from T_Dt. Sizing, colour,
    ''' width, alignment, format and visibility are then applied in this order. Widths set from the
    ''' lookup table therefore override the auto-sized ones.
    ''' </summary>
    Public Sub OC_Dt_To_Dgv()
        Me.T_Dgv.DataSource = Nothing
        Me.T_Dgv.DataSource = Me.T_Dt
        Me.T_Dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Me.T_Dgv.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
        Me.T_Dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.T_Dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.T_Dgv.RowHeadersVisible = T_RowHeadersVisible

        ' Freezing column 0 keeps the row numbers in view during horizontal scrolling. It requires
        ' T_Dt to have at least one column.
        If Me.T_Dt.Columns(0).ColumnName = "序号" Then Me.T_Dgv.Columns(0).Frozen = True

        Me.OC_Set_DGV_XhCol_Backcolor()
        Me.OC_Set_DGV_SumRow_Backcolor()
        Me.OC_Set_DGV_Colwidth()
        Me.OC_Set_DGV_Aliglim()
        Me.OC_Set_DGV_CellFormat()
        Me.OC_Set_Dgv_Col_DispFlag()

        ' DoubleBuffered is a non-public property of the control, so it can only be set through
        ' reflection. Double buffering reduces flicker when the grid redraws.
        Me.SetDoubleBuffered()

        '先关闭“排序”字段才能排序
        For k As Integer = Me.T_Dgv.Columns.Count - 1 To 0 Step -1
            ' The "排序" column exists only to keep total rows last when sorting, so it is hidden.
            ' The search stops at the first match found from the right.
            If Me.T_Dgv.Columns(k).Name = "排序" Then
                Me.T_Dgv.Columns(k).Visible = False
                Exit For
            End If
        Next

        If Me.T_table_Name <> "" Then
            ' Runs only when a table name is given; the grid and the name are passed to
            ' Class_Col_Order.
            Dim OrderColw As New Class_Col_Order(Me.T_Dgv, Me.T_table_Name)
            OrderColw.Read_table_dispmode()
        End If

        ' Header height auto-sizing is turned back on here after being disabled during layout
        ' above.
        Me.T_Dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '将不排序的列设置为不排序
        For K As Integer = 0 To Me.No_Sort_ColName.GetUpperBound(0)
            For J As Integer = 0 To Me.T_Dgv.Columns.Count - 1
                If Me.T_Dgv.Columns(J).Name.ToUpper = Me.No_Sort_ColName(K).ToUpper Then
                    Me.T_Dgv.Columns(J).SortMode = DataGridViewColumnSortMode.NotSortable
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Matching is case-insensitive on the grid column Name. Grid columns with no entry keep their
    ''' current visibility, and empty arrays change nothing.
    ''' </summary>
    Public Sub OC_Set_Dgv_Col_DispFlag()
        Dim colname As String = ""
        For K As Integer = 0 To Me.T_Dgv.Columns.Count - 1
            colname = Me.T_Dgv.Columns(K).Name.ToUpper
            For J As Integer = 0 To Me.T_DGVCOL_name.GetUpperBound(0)
                If colname = Me.T_DGVCOL_name(J).ToUpper Then
                    Me.T_Dgv.Columns(K).Visible = Me.T_DGVCOL_DispFlag(J)
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Matches on the header text, not the column Name, and colours only the first match.
    ''' </summary>
    Private Sub OC_Set_DGV_XhCol_Backcolor()
        For K As Integer = 0 To Me.T_Dgv.Columns.Count - 1
            If Me.T_Dgv.Columns(K).HeaderCell.Value.ToString = "序号" Then
                Me.T_Dgv.Columns(K).DefaultCellStyle.BackColor = Me.XhCol_BackColor
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scans every row from the bottom, because a table may hold several total and subtotal rows.
    ''' "合计:" rows get the total colour and a bold font; "小计:" rows get XjRow_BackColor and a
    ''' regular font. Any exception, such as a null cell value, is caught and shown in a message
    ''' box.
    ''' </summary>
    Public Sub OC_Set_DGV_SumRow_Backcolor()
        Try
            If Me.T_Sumcol_Text Is Nothing Then Exit Sub
            If Me.T_Sumcol_Text = "" Then Exit Sub

            For K As Integer = Me.T_Dgv.Rows.Count - 1 To 0 Step -1
                If Me.T_Dgv.Rows(K).Cells.Item(Me.T_Sumcol_Text).Value.ToString = "合计:" Then
                    Me.T_Dgv.Rows(K).DefaultCellStyle.BackColor = Me.SumRow_BackColor
                    Me.T_Dgv.Rows(K).DefaultCellStyle.Font = New System.Drawing.Font("宋体", 9, FontStyle.Bold)
                    '不用退出，可能有多个总计
                End If
                If Me.T_Dgv.Rows(K).Cells.Item(Me.T_Sumcol_Text).Value.ToString = "小计:" Then
                    Me.T_Dgv.Rows(K).DefaultCellStyle.BackColor = Me.XjRow_BackColor
                    Me.T_Dgv.Rows(K).DefaultCellStyle.Font = New System.Drawing.Font("宋体", 9, FontStyle.Regular)
                    '不用退出，可能有多个小计
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("sumrow err" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub SetDoubleBuffered()
        Dim DGV_Type As Type = Me.T_Dgv.GetType()
        Dim PropertyInfo_1 As System.Reflection.PropertyInfo = DGV_Type.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        PropertyInfo_1.SetValue(Me.T_Dgv, True, Nothing)
    End Sub
    ''' <summary>
    ''' Colours every column whose upper-cased header equals ColName, so the caller must pass the
    ''' name in upper case for it to match.
    ''' </summary>
    Public Sub OC_Set_DGV_FgCol_Backcolor(ByVal ColName As String)
        Dim cur_colname As String = ""
        For K As Integer = 0 To Me.T_Dgv.ColumnCount - 1
            cur_colname = Me.T_Dgv.Columns(K).HeaderCell.Value.ToString.ToUpper
            If cur_colname = ColName Then
                Me.T_Dgv.Columns(K).DefaultCellStyle.BackColor = Me.FgCol_BackColor
            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps a header name to the key used in the ColName lookup table, so many generated columns
    ''' share one entry. Names equal to an entry of SysVal_Ck_Info, containing one of the listed
    ''' suffixes, or equal to "所有仓库" map to "库存数量". Suffixed status and note columns map to "生产状态"
    ''' and "备注", and names in SysVal_scgx_name map to "生产工序". Example: "A_备注" returns "备注". When
    ''' SysVal_Ck_Info is Nothing, every name is returned unchanged.
    ''' </summary>
    Private Function DgvColName_Proc(ByVal Dgvcolname As String) As String
        'Documents.数量 ’根据 B单库存量功能修改加的
        If IsNothing(SysVal_Ck_Info) Then Return Dgvcolname

        For K As Integer = 0 To SysVal_Ck_Info.GetUpperBound(0)
            If Dgvcolname = SysVal_Ck_Info(K) Then
                Return "库存数量"
            End If
        Next
        If Dgvcolname.IndexOf("_到达合格数量") >= 0 Then Return "库存数量"
        If Dgvcolname.IndexOf("_到达不合格数量") >= 0 Then Return "库存数量"
        If Dgvcolname.IndexOf("_完成合格数量") >= 0 Then Return "库存数量"
        If Dgvcolname.IndexOf("_完成不合格数量") >= 0 Then Return "库存数量"
        If Dgvcolname.IndexOf("_生产状态") >= 0 Then Return "生产状态"
        If Dgvcolname.IndexOf("_备注") >= 0 Then Return "备注"

        For K As Integer = 0 To SysVal_scgx_name.GetUpperBound(0)
            If Dgvcolname = SysVal_scgx_name(K) Then Return "生产工序"
        Next

        If Dgvcolname = "所有仓库" Then Return "库存数量"
        Return Dgvcolname
    End Function
    ''' <summary>
    ''' Looks up each column's mapped header name in the ColName table and applies the matching
    ''' ColName_Alig code to both cells and header. The codes "左", "中" and "右" give MiddleLeft,
    ''' MiddleCenter and MiddleRight.
    ''' </summary>
    Public Sub OC_Set_DGV_Aliglim()
        Dim Ali_Type As String
        Dim cur_colname As String = ""
        Dim set_flag As Boolean
        For K As Integer = 0 To Me.T_Dgv.ColumnCount - 1
            cur_colname = Me.T_Dgv.Columns(K).HeaderCell.Value.ToString.ToUpper
            cur_colname = DgvColName_Proc(cur_colname)
            set_flag = False
            ' An entry whose name matches but whose code is none of the three does not end the
            ' search, so a later entry with the same name can still apply.
            For J As Integer = 0 To ColName_num - 1
                If cur_colname = ColName(J).ToUpper Then
                    Ali_Type = ColName_Alig(J)
                    If Ali_Type = "左" Then 'Ali_Type = "MiddleLeft"
                        Me.T_Dgv.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Me.T_Dgv.Columns.Item(K).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        set_flag = True
                        Exit For
                    ElseIf Ali_Type = "中" Then 'Ali_Type = "MiddleCenter"
                        Me.T_Dgv.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Me.T_Dgv.Columns.Item(K).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        set_flag = True
                        Exit For
                    ElseIf Ali_Type = "右" Then 'Ali_Type = "MiddleRight"
                        Me.T_Dgv.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Me.T_Dgv.Columns.Item(K).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        set_flag = True
                        Exit For
                    End If
                End If
            Next
            ' Columns with no usable entry fall back to MiddleLeft, so every column gets an
            ' explicit alignment.
            If set_flag = False Then
                Me.T_Dgv.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Me.T_Dgv.Columns.Item(K).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies ColName_format from the first matching entry. An empty format leaves the column's
    ''' existing format unchanged.
    ''' </summary>
    Public Sub OC_Set_DGV_CellFormat()
        Dim cur_colname As String = ""
        For K As Integer = 0 To Me.T_Dgv.ColumnCount - 1
            cur_colname = Me.T_Dgv.Columns(K).HeaderCell.Value.ToString().ToUpper()
            cur_colname = DgvColName_Proc(cur_colname)
            For J As Integer = 0 To ColName_num - 1
                If cur_colname = ColName(J).ToUpper Then
                    If ColName_format(J) <> "" Then
                        Me.T_Dgv.Columns(K).DefaultCellStyle.Format = ColName_format(J)
                    End If
                    Exit For
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Takes the width from the first matching ColName entry; unmatched columns keep the width set
    ''' by auto-sizing.
    ''' </summary>
    Public Sub OC_Set_DGV_Colwidth()
        Dim cur_colname As String = ""
        For K As Integer = 0 To Me.T_Dgv.ColumnCount - 1
            cur_colname = Me.T_Dgv.Columns(K).HeaderCell.Value.ToString.ToUpper
            cur_colname = DgvColName_Proc(cur_colname)
            For J As Integer = 0 To ColName_num - 1
                If cur_colname = ColName(J).ToUpper Then
                    Me.T_Dgv.Columns(K).Width = ColName_width(J)
                    Exit For
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Removes only the first row labelled "合计:" in the T_Sumcol_Text column and stops, so the loop
    ''' never reads past the shrunken collection.
    ''' </summary>
    Public Sub OC_DT_del_SumRow(ByRef DT As DataTable)
        For K As Integer = 0 To DT.Rows.Count - 1
            If DT.Rows(K).Item(Me.T_Sumcol_Text) = "合计:" Then
                DT.Rows.RemoveAt(K)
                Exit For
            End If
        Next
    End Sub
    '================================================
    '添加总计行子程序
    'colname -- 不需要进行总计的列名称
    'colval  -- 不需要进行总计的列指定内的值
    '================================================
    Public Sub OC_DT_Add_SumRow(Optional ByVal DoNotSum_Col_Name As String = "", Optional ByVal DoNotSum_Col_Val As String = "", _
                                Optional ByVal DecSum_Col_Name As String = "", Optional ByVal DecSum_Col_Val As String = "")
        ' The total row is built apart from the table and added only after the sums are complete,
        ' so the summing loop never meets it.
        Dim r As DataRow = Me.T_Dt.NewRow
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "实际录单顺序") Then r.Item("实际录单顺序") = 0  '数据顺序


        ' This label is what DT_Row_sum_TO_Dr, the colouring routines and OC_DT_del_SumRow look
        ' for to recognise a total row.
        r.Item(Me.T_Sumcol_Text) = "合计:"

        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "产品编号") Then r.Item("产品编号") = ""
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "退货") Then
            If Me.T_Dt.Columns("退货").DataType = GetType(Boolean) Then r.Item("退货") = False
        End If
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "停用") Then r.Item("停用") = False

        '将合计数量初值设为零
        For K As Integer = 0 To T_Sumcol_hjcols.GetUpperBound(0)
            r.Item(T_Sumcol_hjcols(K)) = 0
        Next

        For K As Integer = 0 To Me.T_Dt.Rows.Count - 1
            If Me.T_Dt.Rows(K).RowState = DataRowState.Deleted Then Continue For
            ' Each non-deleted row is folded into r. Rows labelled as totals or subtotals, and
            ' rows matching the exclude filter, are skipped inside DT_Row_sum_TO_Dr.
            Me.DT_Row_sum_TO_Dr(K, r, DoNotSum_Col_Name, DoNotSum_Col_Val, DecSum_Col_Name, DecSum_Col_Val)
        Next

        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "已审核") Then
            If Me.T_Dt.Columns("已审核").DataType = GetType(Boolean) Then r.Item("已审核") = False
        End If
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "作废") Then
            If Me.T_Dt.Columns("作废").DataType = GetType(Boolean) Then r.Item("作废") = False
        End If
        Me.T_Dt.Rows.Add(r)
        ' The sort column is added after the total row is appended, because it marks the last row
        ' as 1 and all other rows as 0.
        Me.OC_DT_ADD_SortCol()
    End Sub
    ''' <summary>
    ''' Treats the last row as the total row and subtracts from its Comput_Col_Name every earlier
    ''' row whose DecSum_Col_Name equals DecSum_Col_Val. Example: total 20 with one matching row of
    ''' 5 leaves 15. It exits when the label column is absent or the table has fewer than two rows.
    ''' </summary>
    Public Sub OC_DT_SumRow_DecColVal(ByVal DecSum_Col_Name As String, ByVal DecSum_Col_Val As String, ByVal Comput_Col_Name As String)
        If T_Sumcol_Text = "" Then Exit Sub

        '剔除“小计、总计行”中的“DecSum_Col_Name=DecSum_Col_Val”的数值
        If Not Check_Dt_ColName_Exist_Flag(Me.T_Dt, T_Sumcol_Text) Then Exit Sub

        With Me.T_Dt
            If .Rows.Count <= 1 Then Exit Sub
            For k As Integer = 0 To .Rows.Count - 2
                If .Rows(k).Item(DecSum_Col_Name) = DecSum_Col_Val Then
                    With .Rows(.Rows.Count - 1)
                        .Item(Comput_Col_Name) = .Item(Comput_Col_Name) - Me.T_Dt.Rows(k).Item(Comput_Col_Name)
                    End With
                End If
            Next
        End With
    End Sub
    ' =================================================================
    '  将一个日期字段的数值相等的行合计，形成 xj ==小计行
    '  等于合计 OC_DT_Add_SumRow 外加小计值的实现  小计
    ' ==================================================================
    Public Sub OC_DT_Add_xjRow(ByVal Disp_insertrow_name_FLag As Boolean, Optional ByVal DoNotSum_Col_Name As String = "", Optional ByVal DoNotSum_Col_Val As String = "", _
                             Optional ByVal DecSum_Col_Name As String = "", Optional ByVal DecSum_Col_Val As String = "")
        ' Walks the rows, which must already be grouped by the T_Sumcol_Text value, and inserts a
        ' subtotal row wherever that value changes. Example: labels A, A, B become A, A, subtotal
        ' A, B, subtotal B. k2 tracks the growing last index.
        Dim r As DataRow = Me.T_Dt.NewRow
        '将合计数量初值设为零
        Dim k0 As Integer = 0
        Dim k1 As Integer = Me.T_Dt.Rows.Count - 1
        Dim rq_val As String = ""

        Dim k2 As Integer = Me.T_Dt.Rows.Count - 1
        Dim k As Integer = 0

        While True

            If k > k2 Then
                Exit While
            ElseIf k = 0 Then

                ' At the first row the current group value is taken and the first accumulator row
                ' is started. When Disp_insertrow_name_FLag is True the group value becomes the
                ' label instead of "小计:".
                rq_val = OC_DbFiledVal_Ret_StrVal(Me.T_Dt.Rows(k).Item(T_Sumcol_Text))

                r = Me.T_Dt.NewRow
                For k0 = 0 To T_Sumcol_hjcols.GetUpperBound(0)
                    r.Item(T_Sumcol_hjcols(k0)) = 0
                Next
                r.Item(T_Sumcol_Text) = IIf(Disp_insertrow_name_FLag = False, "小计:", rq_val)
            End If

            If rq_val <> Me.T_Dt.Rows(k).Item(T_Sumcol_Text).ToString Then
                rq_val = Me.T_Dt.Rows(k).Item(T_Sumcol_Text).ToString
                ' Inserts the finished subtotal just before the first row of the new group. That
                ' row moves to k+1, so it is summed on the next pass rather than this one.
                Me.T_Dt.Rows.InsertAt(r, k)
                k2 += 1

                r = Me.T_Dt.NewRow
                For k0 = 0 To T_Sumcol_hjcols.GetUpperBound(0)
                    r.Item(T_Sumcol_hjcols(k0)) = 0
                Next
                r.Item(T_Sumcol_Text) = IIf(Disp_insertrow_name_FLag = False, "小计:", rq_val)
                '此处不用增加，减少的值
            Else
                Me.DT_Row_sum_TO_Dr(k, r, DoNotSum_Col_Name, DoNotSum_Col_Val, DecSum_Col_Name, DecSum_Col_Val)
            End If
            k += 1
        End While
        ' The last group's subtotal is appended at the end; an empty table (k2 = -1) gets none.
        If k2 >= 0 Then Me.T_Dt.Rows.InsertAt(r, Me.T_Dt.Rows.Count)
    End Sub

    ''' <summary>
    ''' Adds each T_Sumcol_hjcols value of row r into dr. DBNull values, rows labelled "小计:" or
    ''' "合计:", and rows whose DoNotSum column matches (case-insensitive) are skipped. Rows whose
    ''' DecSum column matches are subtracted instead. Example: 10 added and a matching 3 subtracted
    ''' gives 7.
    ''' </summary>
    Private Sub DT_Row_sum_TO_Dr(ByVal r As Integer, ByVal dr As DataRow, Optional ByVal DoNotSum_Col_Name As String = "", Optional ByVal DoNotSum_Col_Val As String = "", _
         Optional ByVal DecSum_Col_Name As String = "", Optional ByVal DecSum_Col_Val As String = "")
        For k0 As Integer = 0 To T_Sumcol_hjcols.GetUpperBound(0)
            If IsDBNull(Me.T_Dt.Rows(r).Item(T_Sumcol_hjcols(k0))) Then Continue For

            If Me.T_Dt.Rows(r).Item(Me.T_Sumcol_Text).ToString = "小计:" Then Continue For
            If Me.T_Dt.Rows(r).Item(Me.T_Sumcol_Text).ToString = "合计:" Then Continue For
            If DoNotSum_Col_Name <> "" Then
                If Me.T_Dt.Rows(r).Item(DoNotSum_Col_Name).ToString.ToUpper = DoNotSum_Col_Val.ToUpper Then Continue For
            End If
            If DecSum_Col_Name <> "" Then
                If Me.T_Dt.Rows(r).Item(DecSum_Col_Name).ToString.ToUpper = DecSum_Col_Val.ToUpper Then
                    dr.Item(Me.T_Sumcol_hjcols(k0)) -= Me.T_Dt.Rows(r).Item(Me.T_Sumcol_hjcols(k0))
                    Continue For
                End If
            End If
            dr.Item(Me.T_Sumcol_hjcols(k0)) += Me.T_Dt.Rows(r).Item(Me.T_Sumcol_hjcols(k0))

        Next
    End Sub
    ' ======================================================================
    '  加入一个排序列,当X字段发生变换时候,xj标志加1.缺省数值为零 ，总计为 1
    '  从而为 最终确定 排序 行 次序使用，小计 、总计 排在末尾
    ' ======================================================================
    Private Sub OC_DT_ADD_SortCol()
        ' Recreated on every call so no stale markers remain from an earlier total row.
        If Check_Dt_ColName_Exist_Flag(Me.T_Dt, "排序") Then Me.T_Dt.Columns.Remove("排序")
        Me.T_Dt.Columns.Add("排序", GetType(Integer))

        For k As Integer = 0 To Me.T_Dt.Rows.Count - 2
            If Me.T_Dt.Rows(k).RowState = DataRowState.Deleted Then Continue For

            Me.T_Dt.Rows(k).Item("排序") = 0
        Next
        ' Marks the last row, the total row appended by OC_DT_Add_SumRow, with 1 so it sorts after
        ' all 0 rows.
        Me.T_Dt.Rows(Me.T_Dt.Rows.Count - 1).Item("排序") = 1
    End Sub
    '响应列标题鼠标单击事件
    Public Sub DGVColumnHeaderMouseClick(ByVal T_ColIndex As Integer)
        If T_ColIndex = -1 Then GoTo gotoline1
        '将不排序的列设置为不排序
        For K As Integer = 0 To Me.No_Sort_ColName.GetUpperBound(0)
            If Me.T_Dgv.Columns(T_ColIndex).Name.ToString = No_Sort_ColName(K).ToUpper Then
                Me.T_Dgv.Columns(T_ColIndex).SortMode = DataGridViewColumnSortMode.NotSortable
                Exit Sub
            End If
        Next
        ' When "排序" is absent, the combined sort string fails, so the view is sorted by the
        ' clicked column alone.
        Try
            Me.T_Dt.DefaultView.Sort = " 排序 ASC, " & Me.T_Dgv.Columns(T_ColIndex).Name.ToString & " " & Me.m_order
        Catch ex As Exception
            Me.T_Dt.DefaultView.Sort = Me.T_Dgv.Columns(T_ColIndex).Name.ToString & " " & Me.m_order
        End Try

        If Me.m_order = " ASC " Then Me.m_order = " Desc " Else Me.m_order = " ASC "
        Me.OC_Set_DGV_SumRow_Backcolor()
gotoline1:
        Dim r As Integer
        ' When a label column is set, the last grid row is taken to be the total row and left
        ' unnumbered. Example: 5 rows get 1 to 4 in rows 0 to 3.
        If Me.T_Sumcol_Text = "" Then
            r = Me.T_Dgv.Rows.Count - 1
        Else
            r = Me.T_Dgv.Rows.Count - 2
        End If
        If Check_DGV_ColName_Exist_Flag(Me.T_Dgv, "序号") Then
            For k As Integer = 0 To r
                Me.T_Dgv.Rows(k).Cells("序号").Value = k + 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' -1 makes every column unsortable; any other index affects only that column, and an index out
    ''' of range changes nothing.
    ''' </summary>
    Public Sub OC_Close_DGV_Sort(Optional ByVal ColIndex As Integer = -1)

        If ColIndex = -1 Then
            For k As Integer = 0 To Me.T_Dgv.Columns.Count - 1
                Me.T_Dgv.Columns(k).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Else
            For k As Integer = 0 To Me.T_Dgv.Columns.Count - 1
                If k = ColIndex Then
                    Me.T_Dgv.Columns(k).SortMode = DataGridViewColumnSortMode.NotSortable
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Compares each cell's text to "TRUE" case-insensitively: a match in ZFcolname sets the row's
    ''' back colour, a match in THcolname its fore colour. An empty name skips that check. Errors
    ''' such as a missing column or a null value are shown in a message box.
    ''' </summary>
    Public Sub Set_Dgv_djzt_ZFDJ_THDJ_Color(ByVal ZFcolname As String, ByVal THcolname As String)   '2013 -02-27 

        Try
            If ZFcolname = "" And THcolname = "" Then Exit Sub

            For k As Integer = 0 To Me.T_Dgv.Rows.Count - 1
                If ZFcolname <> "" Then
                    If Me.T_Dgv.Rows(k).Cells(ZFcolname).Value.ToString.ToUpper = "True".ToUpper Then
                        Me.T_Dgv.Rows(k).DefaultCellStyle.BackColor = MyVal.Mdl_全局常量.Con_Color_Zfdj
                    End If
                End If
                If THcolname <> "" Then
                    If Me.T_Dgv.Rows(k).Cells(THcolname).Value.ToString.ToUpper = "True".ToUpper Then
                        Me.T_Dgv.Rows(k).DefaultCellStyle.ForeColor = MyVal.Mdl_全局常量.Row_Color_Fsl
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("设置作废单据的表格背景颜色失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    '以上都是与DateTable操作相关

    '设置DGV行颜色
    Public Sub DgvRow_Row_Set_Color(ByVal dr As DataGridViewRow, ByVal ColName As String)
        ' Non-numeric cell values count as 0 and take the non-negative colour; only values below
        ' zero take Row_Color_Fsl.
        If dr Is Nothing Then Exit Sub

        Dim Sl As Decimal
        If IsNumeric(dr.Cells.Item(ColName).Value) Then
            Sl = dr.Cells.Item(ColName).Value
        Else
            Sl = 0
        End If

        Dim dr_fontcolor As Color
        If Sl < 0 Then
            dr_fontcolor = MyVal.Mdl_全局常量.Row_Color_Fsl
        Else
            dr_fontcolor = MyVal.Mdl_全局常量.Row_Color_Zsl
        End If

        dr.DefaultCellStyle.ForeColor = dr_fontcolor

    End Sub
    ''删除指定行
    Public Function DT_del_colname_not_val_row(ByRef DT As DataTable, ByVal colname As String, ByVal check_val_arr() As String) As Boolean
        ''保留指定列 的 指定值 组成的 行

        Dim cstrval As String
        Dim del_flag As Boolean
        For K As Integer = DT.Rows.Count - 1 To 0 Step -1
            cstrval = DT.Rows(K).Item(colname).ToString
            del_flag = False
            For J As Integer = 0 To check_val_arr.GetUpperBound(0)
                If cstrval = check_val_arr(J) Then
                    del_flag = True
                End If
            Next
            If del_flag = False Then
                DT.Rows.RemoveAt(K)
            End If
        Next
        Return True
    End Function
    ''将相同 的列 的数值合并至一行，总计
    Public Function DT_colname_val_samp_add(ByRef DT As DataTable, ByVal check_colname_arr() As String) As Boolean
        ''将相同数值的行的 数值 相加，放于首行，删除其他行
        ''检查列名称

        If IsNothing(check_colname_arr) Then Return True

        Dim add_flag As Boolean
        ' Helper column: "" marks rows that stay, "y" marks rows merged into an earlier one.
        DT.Columns.Add("f", GetType(String))
        For k As Integer = 0 To DT.Rows.Count - 1
            DT.Rows(k).Item("f") = ""
        Next
        For k As Integer = 0 To DT.Columns.Count - 1
            ' Read-only columns are unlocked because merged values are written back into the first
            ' row.
            DT.Columns.Item(k).ReadOnly = False
        Next
        For k As Integer = 0 To DT.Rows.Count - 2
            If DT.Rows(k).Item("f") = "y" Then Continue For
            For j As Integer = k + 1 To DT.Rows.Count - 1
                If DT.Rows(j).Item("f") = "y" Then Continue For
                ''确定列值相 等
                add_flag = True
                For i As Integer = 0 To check_colname_arr.GetUpperBound(0)
                    If DT.Rows(k).Item(check_colname_arr(i)) <> DT.Rows(j).Item(check_colname_arr(i)) Then
                        add_flag = False
                        Exit For
                    End If
                Next
                ''不同的数值需要相加
                If add_flag Then
                    For i As Integer = 0 To DT.Columns.Count - 1
                        Dim is_key As Boolean = False
                        ' Key columns are found by reference to the DataColumn object, so they are
                        ' never summed even when their type is numeric.
                        For Each cn As String In check_colname_arr
                            If DT.Columns(cn) Is DT.Columns(i) Then is_key = True
                        Next
                        If is_key Then Continue For
                        Console.WriteLine(DT.Columns(i).DataType.ToString)
                        Select Case DT.Columns(i).DataType
                            Case GetType(Long)
                                DT.Rows(k).Item(i) = OC_DbFiledVal_Ret_LongVal(DT.Rows(k).Item(i)) + OC_DbFiledVal_Ret_LongVal(DT.Rows(j).Item(i))
                            Case GetType(Decimal)
                                DT.Rows(k).Item(i) = OC_DbFiledVal_Ret_DecimalVal(DT.Rows(k).Item(i)) + OC_DbFiledVal_Ret_DecimalVal(DT.Rows(j).Item(i))
                            Case GetType(Integer)
                                DT.Rows(k).Item(i) = OC_DbFiledVal_Ret_IntegetVal(DT.Rows(k).Item(i)) + OC_DbFiledVal_Ret_IntegetVal(DT.Rows(j).Item(i))
                        End Select
                    Next
                    ''确定有相同的值
                    DT.Rows(j).Item("f") = "y"
                End If
            Next
        Next

        ''删除相同的行
        Me.DT_del_colname_not_val_row(DT, "f", New String() {""})
        DT.Columns.Remove("f")
        Return True
    End Function
End Class
