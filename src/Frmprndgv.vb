' Turns a source DataGridView into a printed report or an exported file, letting the user choose
' rows, columns, titles and page layout. The constructor stores the grid and fills the
' column-choice grid from its visible columns. It also lists the installed printers and loads the
' saved page settings. Each action goes through Prn, which saves settings and column choices
' first, then builds DGVPRN. GetPrnRow fills PrnRow and PrnRowNum, which DGVPRN_GetVal_From_DGV
' then reads. Prn then writes tab-separated text, calls ReadDataTableToExcel, or hands a DataSet
' to a FastReport report for printing, preview, design or xlsx export.
Imports System.Drawing.Printing
Imports lanrinia.MyYgxx
Imports lanrinia.Fastreport_Prn
Imports lanrinia.ExcelProc
Imports lanrinia.MyProg
Public Class frmprndgv
    ''' <summary>
    ''' Source grid; its DataSource must be a DataTable, because the print table copies column types
    ''' from it.
    ''' </summary>
    Private SOUDGV As DataGridView
    ''' <summary>
    ''' Key under which column exclusions are stored in 表格不打印项; when empty, every column starts
    ''' ticked and nothing is saved.
    ''' </summary>
    Private Dgv_Name As String = ""
    ''' <summary>
    ''' One-based list of one-based grid row numbers to print; element 0 is never used.
    ''' </summary>
    Private PrnRow() As Integer
    ''' <summary>
    ''' Count of valid entries in PrnRow, starting at index 1.
    ''' </summary>
    Private PrnRowNum As Integer = -1
    ''' <summary>
    ''' Fills PrnRow either from the start/end spinners or from free text such as "1-3,7", and
    ''' returns False after a message on bad input (an empty text box returns False silently).
    ''' </summary>
    Private Function GetPrnRow() As Boolean    '-----选择要打印的行号
        ' Sized to Rows.Count so that range mode always fits, since the end spinner's Maximum is
        ' Rows.Count.
        ReDim PrnRow(SOUDGV.Rows.Count)
        If optrowfromto.Checked Then
            If nudrow_end.Value < nudrow_start.Value Then
                MessageBox.Show("行范围值输入错误！")
                Return False
            End If
            Dim i, j As Integer
            Dim A, B As Int32
            A = Convert.ToInt32(nudrow_start.Value)
            B = Convert.ToInt32(nudrow_end.Value)
            i = 0
            ' Example: start 3, end 5 gives PrnRow(1..3) = 3, 4, 5 and PrnRowNum = 3.
            For j = A To B
                i = i + 1
                PrnRow(i) = j
            Next
            PrnRowNum = CType(nudrow_end.Value - nudrow_start.Value + 1, Int32)
            Return True
        Else
            Dim Str_PrnRows, str_arr() As String
            Dim iStr_PrnRows() As String
            Dim i, j, k As Int64
            Str_PrnRows = txtrow.Text
            If Str_PrnRows = "" Then
                Return False
            End If
            ' A full-width comma is turned into an ASCII comma, so "1，3" parses like "1,3".
            Str_PrnRows = Str_PrnRows.Replace("，", ",").Trim()
            ' "1-3,7" splits into "1-3" and "7"; each piece is either a range or a single row.
            str_arr = Str_PrnRows.Split(",")
            PrnRowNum = 0
            For i = 0 To str_arr.GetUpperBound(0) '----扫描串代码
                iStr_PrnRows = str_arr(i).Split("-")
                ' Exactly one dash marks a range; "1-2-3" has three parts and falls to the
                ' single-number branch, where IsNumeric rejects it.
                If iStr_PrnRows.GetUpperBound(0) = 1 Then   '---中间有-的代码
                    If Not IsNumeric(iStr_PrnRows(0)) Or Not IsNumeric(iStr_PrnRows(1)) Then
                        MessageBox.Show("打印行范围录入有误:" & str_arr(i) & vbCr & " 要求是数字")
                        Return False
                    Else
                        j = CInt(iStr_PrnRows(0))
                        k = CInt(iStr_PrnRows(1))
                        ' Each row in the range must lie between 1 and the grid row count. A
                        ' reversed range such as "5-3" adds nothing and gives no message.
                        For j = j To k
                            If j <= 0 Then
                                MessageBox.Show("打印范围录入有误:" & str_arr(i) & vbCr & "不能小于等于0")
                                Return False
                            End If
                            If j > nudrow_end.Maximum Then
                                MessageBox.Show("打印范围录入有误:" & str_arr(i) & vbCr & "不能超过表格的总行数(" & nudrow_end.Maximum & ")")
                                Return False
                            End If
                            PrnRowNum = PrnRowNum + 1
                            ' The array grows on demand because repeated rows, as in "1-3,2", can
                            ' give more entries than the grid has rows; order and repeats are
                            ' kept.
                            If PrnRowNum > PrnRow.GetUpperBound(0) Then ReDim Preserve PrnRow(PrnRowNum)
                            PrnRow(PrnRowNum) = j
                        Next
                    End If
                Else
                    If Not IsNumeric(str_arr(i)) Then
                        MessageBox.Show("打印行范围录入有误:" & str_arr(i) & vbCr & " 要求是数字")
                        Return False
                    Else
                        If CType(str_arr(i), Int32) <= 0 Then
                            MessageBox.Show("打印行范围录入有误:" & str_arr(i) & vbCr & "不能小于等于0")
                            Return False
                        End If
                        If CType(str_arr(i), Int32) > nudrow_end.Maximum Then
                            MessageBox.Show("打印行范围录入有误:" & str_arr(i) & vbCr & "不能超过表格的总行数(" & nudrow_end.Maximum & ")")
                            Return False
                        End If
                        PrnRowNum = PrnRowNum + 1
                        If PrnRowNum > PrnRow.GetUpperBound(0) Then ReDim Preserve PrnRow(PrnRowNum)
                        ' The string is converted to Integer on assignment; it has already passed
                        ' the numeric and range checks.
                        PrnRow(PrnRowNum) = str_arr(i)
                    End If
                End If
            Next
            ' Writes the zero-based grid indexes to the console, one per selected row.
            For i = 1 To PrnRowNum
                Console.WriteLine("a:" & (PrnRow(i) - 1).ToString)
            Next
            Return True
        End If


    End Function

    ''' <summary>
    ''' Binds the dialog to a grid, sets the default row range to the whole grid, and loads column
    ''' choices, titles, printers and saved page settings.
    ''' </summary>
    Sub New(ByVal _DGV As DataGridView, ByVal _Dgv_Name As String, ByVal _MainTitle As String, ByVal _SecondTitle As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SOUDGV = _DGV
        optrowfromto.Checked = True
        nudrow_start.Value = 1
        nudrow_start.Maximum = SOUDGV.Rows.Count
        nudrow_end.Value = SOUDGV.Rows.Count
        nudrow_end.Maximum = SOUDGV.Rows.Count
        txtrow.Text = ""
        Dgv_Name = _Dgv_Name
        ' Must follow the Dgv_Name assignment, because the column exclusions are looked up by that
        ' name.
        Load_DGVPRNCOL()
        txtmaintitle.Text = _MainTitle
        txtsectitle.Text = _SecondTitle
        optfx_zx.Checked = True
        Load_PrinterList()    '----打印机选择
        ' Runs last, so the saved settings override the portrait default set just above.
        Prn_Para_Read_InIFile()   '----参数
    End Sub

    ''' <summary>
    ''' Re-checks the 打印、导出 permission every time the form gains focus; printing also needs at least
    ''' one installed printer.
    ''' </summary>
    Private Sub frmprndgv_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        btnprn.Enabled = OC_Check_Ygqx("打印、导出", False, "") And PrinterSettings.InstalledPrinters.Count > 0
        ' btnoutxls can only be switched off here, never switched back on.
        If btnoutxls.Enabled Then
            btnoutxls.Enabled = OC_Check_Ygqx("打印、导出", False, "")
        End If
        btnpre.Enabled = OC_Check_Ygqx("打印、导出", False, "")
    End Sub
    ''' <summary>
    ''' Reports whether the source grid has a column named 退货; if an exception is thrown, the
    ''' function falls through and returns False.
    ''' </summary>
    Private Function check_have_th_colname_flag() As Boolean
        Try

            For I = 0 To SOUDGV.Columns.Count - 1
                If SOUDGV.Columns.Item(I).Name = "退货" Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Builds a new DataTable from the ticked columns (in DGVPRNCOL order) and the chosen rows,
    ''' binds it to DGVPRN, and copies the display style of each source column.
    ''' </summary>
    Private Function DGVPRN_GetVal_From_DGV() As Boolean
        Dim i As Integer = 0

        '------------复制到DGVPRN中
        Dim flag_havecol As Boolean = False
        ' At least one column must be ticked; otherwise the rows are never parsed.
        For i = 0 To DGVPRNCOL.Rows.Count - 1
            If DGVPRNCOL.Rows(i).Cells("打印").Value = True Then
                flag_havecol = True
            End If
        Next
        If Not flag_havecol Then
            MessageBox.Show("您没有选择打印列，请先选择需要打印的列！")
            Return False
        End If
        Dim have_th_colname_flag As Boolean = check_have_th_colname_flag()   '检查是否有"退货"列

        ' Row selection is parsed only after the column check has passed; a failure stops the
        ' build with DGVPRN left as it was.
        If Not GetPrnRow() Then   '-----选择要打印的行号
            Return False
        End If
        Dim str_DgvPrnCol As String = ""   'dgv的列名称
        Dim str_DgvCol As String = ""
        Dim S_DT As DataTable = New DataTable
        ' The empty table created above is replaced by the grid's own DataTable, which is used
        ' only to read column types.
        S_DT = CType(SOUDGV.DataSource, DataTable)
        Dim B_DT As DataTable = New DataTable
        Dim N As Integer = -1
        ' Both arrays are packed from index 0 by N, so entry i matches column i of B_DT.
        ' DGVPRN_Col holds the header text and S_Col the internal name.
        Dim DGVPRN_Col() As String = New String(DGVPRNCOL.Rows.Count) {}
        Dim S_Col() As String = New String(DGVPRNCOL.Rows.Count) {}


        For I = 0 To DGVPRNCOL.Rows.Count - 1
            If DGVPRNCOL.Rows(I).Cells("打印").Value = True Then
                N = N + 1
                ' The print column is named after the header text, which the user may edit. Two
                ' ticked columns with the same header text cannot both be added, because DataTable
                ' column names must be unique.
                DGVPRN_Col(N) = DGVPRNCOL.Rows(I).Cells("列名称").Value
                S_Col(N) = DGVPRNCOL.Rows(I).Cells("列name").Value
                If chkdatetime_deltime.Checked Then
                    ' With the date option on, date columns become strings so that each value can
                    ' carry the OC_format_Date text.
                    If S_DT.Columns(S_Col(N)).DataType = GetType(Date) Then
                        B_DT.Columns.Add(DGVPRN_Col(N), GetType(String))
                    Else
                        B_DT.Columns.Add(DGVPRN_Col(N), S_DT.Columns(S_Col(N)).DataType)
                    End If
                Else
                    B_DT.Columns.Add(DGVPRN_Col(N), S_DT.Columns(S_Col(N)).DataType)
                End If

            End If
        Next
        Dim B_DT_R As DataRow

        ' PrnRow holds one-based numbers, so 1 is subtracted to index the grid.
        For j As Integer = 1 To PrnRowNum
            B_DT_R = B_DT.NewRow
            For I = 0 To B_DT.Columns.Count - 1
                If chkdatetime_deltime.Checked Then
                    ' A value that is not a date, or that fails the DateTime conversion, is copied
                    ' unchanged.
                    If IsDate(SOUDGV.Rows(PrnRow(j) - 1).Cells(S_Col(I)).Value) Then
                        Try
                            Dim DATA_VAL As DateTime = CType(SOUDGV.Rows(PrnRow(j) - 1).Cells(S_Col(I)).Value, DateTime)
                            B_DT_R(DGVPRN_Col(I)) = DATA_VAL.ToString(OC_format_Date)
                        Catch ex As Exception
                            B_DT_R(DGVPRN_Col(I)) = SOUDGV.Rows(PrnRow(j) - 1).Cells(S_Col(I)).Value
                        End Try

                    Else
                        B_DT_R(DGVPRN_Col(I)) = SOUDGV.Rows(PrnRow(j) - 1).Cells(S_Col(I)).Value
                    End If
                Else
                    B_DT_R(DGVPRN_Col(I)) = SOUDGV.Rows(PrnRow(j) - 1).Cells(S_Col(I)).Value
                    ' Return rows are negated only when all of these hold: the date option is off,
                    ' chkth_fz is ticked, the grid has a Boolean 退货 column, and the row is
                    ' flagged. The source column name must also contain 金额, 数量 or 重量, and the
                    ' built column must be Decimal or Int64. Example: 数量 5 becomes -5. Any error
                    ' leaves the copied value in place.
                    Try
                        If chkth_fz.Checked Then
                            If have_th_colname_flag Then
                                If S_DT.Columns("退货").DataType = GetType(Boolean) Then
                                    If SOUDGV.Rows(PrnRow(j) - 1).Cells("退货").Value = True Then '退货
                                        If S_Col(I).IndexOf("金额") >= 0 Or S_Col(I).IndexOf("数量") >= 0 Or S_Col(I).IndexOf("重量") >= 0 Then
                                            If B_DT.Columns(DGVPRN_Col(I)).DataType = GetType(Decimal) Or B_DT.Columns(DGVPRN_Col(I)).DataType = GetType(Int64) Then
                                                If IsNumeric(B_DT_R(DGVPRN_Col(I))) Then
                                                    B_DT_R(DGVPRN_Col(I)) = B_DT_R(DGVPRN_Col(I)) * -1
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Catch ex As Exception

                    End Try
                End If
            Next
            B_DT.Rows.Add(B_DT_R)
        Next
        ' Clearing the binding first makes the grid regenerate its columns from the new table.
        DGVPRN.DataSource = Nothing
        DGVPRN.DataSource = B_DT
        ' Columns are matched by position to DGVPRN_Col and S_Col, and the source column is found
        ' by its internal name. As a result, the printed alignment, format, font and width follow
        ' the on-screen grid.
        For I = 0 To DGVPRN.Columns.Count - 1
            str_DgvPrnCol = DGVPRN_Col(i)
            str_DgvCol = S_Col(i)

            DGVPRN.Columns(I).DefaultCellStyle = SOUDGV.Columns.Item(str_DgvCol).DefaultCellStyle

            DGVPRN.Columns.Item(I).DefaultCellStyle.Alignment = SOUDGV.Columns.Item(str_DgvCol).DefaultCellStyle.Alignment
            DGVPRN.Columns.Item(I).DefaultCellStyle.Format = SOUDGV.Columns.Item(str_DgvCol).DefaultCellStyle.Format
            DGVPRN.Columns.Item(I).DefaultCellStyle.Font = SOUDGV.Columns.Item(str_DgvCol).DefaultCellStyle.Font
            DGVPRN.Columns.Item(I).Width = SOUDGV.Columns.Item(str_DgvCol).Width
        Next
        DGVPRN.ReadOnly = True
        DGVPRN.AllowUserToAddRows = False
        DGVPRN.Refresh()
        Return True
    End Function
    ''' <summary>
    ''' Adds one row per visible source column, in display order. It scans each display position and
    ''' finds the column holding it; GoTo leaves the inner loop once that column is found.
    ''' </summary>
    Private Sub Load_DGVPRNCOL()
        DGVPRNCOL.DataSource = Nothing
        Dim dt As DataTable = New DataTable
        Dim Dr As DataRow
        dt.Columns.Add("打印", GetType(Boolean))
        dt.Columns.Add("列名称", GetType(String))
        dt.Columns.Add("列name", GetType(String))
        Dim strcol As String = ""   '-----dgv的列名称
        Dim RDR As OleDb.OleDbDataReader = Nothing
        Try
            For I As Integer = 0 To SOUDGV.ColumnCount - 1
                For J As Integer = 0 To SOUDGV.ColumnCount - 1
                    If SOUDGV.Columns.Item(J).DisplayIndex = I Then
                        ' A hidden column occupying this display position gets no row, so it
                        ' cannot be printed.
                        If SOUDGV.Columns.Item(J).Visible = False Then
                            Continue For
                        End If
                        strcol = SOUDGV.Columns.Item(J).Name
                        Dr = dt.NewRow
                        If Dgv_Name <> "" Then
                            ' The reader from the previous column is closed before the next query
                            ' reuses the variable.
                            If Not IsNothing(RDR) Then
                                RDR.Close()
                            End If
                            ' Single quotes are doubled in both values so that names containing
                            ' quotes do not break the SQL text.
                            CNsys.RunSql("select * from 表格不打印项 where 表格名称='" & Replace(Dgv_Name, "'", "''") & "' and 不打印列名称='" & Replace(strcol, "'", "''") & "'", RDR)
                            ' A column is unticked when a matching exclusion row exists for this
                            ' grid name.
                            Dr.Item("打印") = Not RDR.HasRows
                        Else
                            Dr.Item("打印") = True
                        End If

                        Dr.Item("列名称") = SOUDGV.Columns.Item(J).HeaderText
                        Dr.Item("列name") = SOUDGV.Columns.Item(J).Name
                        dt.Rows.Add(Dr)
                        GoTo NEXT_I
                    End If
                Next
NEXT_I:
            Next
            ' The user can tick columns and rename header text; the internal name stays hidden and
            ' read-only, because printing looks up source columns by it.
            DGVPRNCOL.DataSource = dt
            DGVPRNCOL.ReadOnly = False
            DGVPRNCOL.Columns.Item("列名称").ReadOnly = False
            DGVPRNCOL.Columns.Item("打印").Width = 80
            DGVPRNCOL.Columns.Item("列名称").Width = 200
            DGVPRNCOL.Columns.Item("列name").ReadOnly = True
            DGVPRNCOL.Columns.Item("列name").Visible = False
        Catch ex As Exception
        Finally
            If Not IsNothing(RDR) Then RDR.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all stored exclusions for this grid with the columns that are currently unticked;
    ''' it does nothing without a grid name or rows.
    ''' </summary>
    Private Sub Save_DGVPRNCOL()
        If Dgv_Name = "" Then Exit Sub
        If DGVPRNCOL.Rows.Count <= 0 Then Exit Sub
        Dim strcol As String = ""
        CNsys.RunSql("delete * from 表格不打印项 where 表格名称='" & Replace(Dgv_Name, "'", "''") & "'")
        For I As Integer = 0 To DGVPRNCOL.Rows.Count - 1
            strcol = DGVPRNCOL.Rows(I).Cells("列name").Value
            If DGVPRNCOL.Rows(I).Cells("打印").Value = False Then
                CNsys.RunSql("insert into 表格不打印项  (表格名称,不打印列名称) values ('" & Replace(Dgv_Name, "'", "''") & "','" & Replace(strcol, "'", "''") & "')")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the printer list and preselects the system default printer. When no printer is
    ''' installed, a placeholder item is shown and printing is disabled.
    ''' </summary>
    Private Sub Load_PrinterList()   '----读打印列表
        CmbPrinter.Items.Clear()
        If PrinterSettings.InstalledPrinters.Count <= 0 Then
            CmbPrinter.Items.Add("没找到打印机 ")
            btnprn.Enabled = False
        Else
            Dim a As String = ""
            Dim PS As New Drawing.Printing.PrinterSettings
            For Each pname As String In PrinterSettings.InstalledPrinters    'PrinterSettings.InstalledPrinters() 返回计算机上安装的所有打印机的名称
                PS.PrinterName = pname    'PrinterSettings.PrinterName 获取或设置将其内容发送到打印机的打印机的名称。
                ' PrinterSettings is reused for every name; setting PrinterName is what makes
                ' IsDefaultPrinter answer for that printer.
                If PS.IsDefaultPrinter Then a = pname
                CmbPrinter.Items.Add(pname)
            Next
            CmbPrinter.Text = a
        End If

    End Sub

    '''' <summary>
    '''' 打印
    '''' </summary>
    '''' <param name="Proc_mode">"打印","预览","修改","导出xls"</param>
    '''' <remarks></remarks>
    Sub Prn(ByVal Proc_mode As String, ByVal OutPic_Cpbh_ColName As String)    '------打印
        Try
            ' Settings and column choices are saved before the print table is built, so they
            ' persist even if a later step fails or is cancelled.
            Prn_Para_Save_InIFile()    '---保存参数
            Save_DGVPRNCOL()      '---保存打印DGV列
            If Not DGVPRN_GetVal_From_DGV() Then Exit Sub  '----得到打印结果
            ' Text export works straight from DGVPRN and skips the DataSet.
            If Proc_mode.ToUpper = "导出txt".ToUpper Then
                ExportTxt(DGVPRN)
                Exit Sub
            End If
            Dim PRNDS As DataSet = New DataSet
            Dim PRNTABLE As DataTable = New DataTable
            PRNTABLE.TableName = "表格"
            PRNDS.Tables.Add(PRNTABLE)
            ' The report data table is named 表格, and the report file expects that name when the
            ' DataSet is registered.
            Prn_Fill_Dgv_To_DataTable(PRNTABLE, DGVPRN, False, "")
            If Proc_mode.ToUpper = "导出npoi".ToUpper Then
                ' A non-empty return is treated as the path of the written file, which can then be
                ' opened.
                Dim xxx As String = ReadDataTableToExcel(PRNTABLE, OutPic_Cpbh_ColName, "")
                If xxx <> "" Then
                    If MessageBox.Show("数据导出成功！" & vbCrLf & vbCrLf & "您现在要打开查看吗？", "导出成功", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        Open_File_Xls(xxx)
                    End If
                End If
                Exit Sub
            End If
            Dim PRNTABLEWIDTH As DataTable = New DataTable
            PRNTABLEWIDTH.TableName = "列宽"
            PRNDS.Tables.Add(PRNTABLEWIDTH)
            Dim PRNTABLEALIGN As DataTable = New DataTable
            PRNTABLEALIGN.TableName = "对齐"
            PRNDS.Tables.Add(PRNTABLEALIGN)
            Dim str As String = ""

            ' Each column adds its width formatted as "0.00" (width 120 gives "120.00") and an
            ' alignment code: -1 left, 0 centre, 1 right. Any other alignment reuses str from the
            ' previous column, or "" for the first column.
            For I As Integer = 0 To DGVPRN.Columns.Count - 1
                Dt_Add_ColAndVal_Str(PRNTABLEWIDTH, DGVPRN.Columns(I).Name, DGVPRN.Columns(I).Width.ToString("0.00"))
                Select Case DGVPRN.Columns(I).DefaultCellStyle.Alignment
                    Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.TopLeft
                        str = "-1"
                    Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                        str = "0"
                    Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                        str = "1"
                End Select
                Dt_Add_ColAndVal_Str(PRNTABLEALIGN, DGVPRN.Columns(I).Name, str)
            Next
            Dim PRNTABLEPARA As DataTable = New DataTable
            PRNTABLEPARA.TableName = "参数"
            PRNDS.Tables.Add(PRNTABLEPARA)
            ' The parameter table carries the company fields and then the titles, print time,
            ' width options and row-height multiplier, all as strings; booleans are written as 是
            ' or 否.
            Prn_Fill_Gsxx(PRNTABLEPARA)
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "主标题", txtmaintitle.Text)
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "副标题", txtsectitle.Text)
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "打印时间", Now.ToString(OC_format_DateTime))
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "自适应纸张宽度", IIf(chkAutoWidth.Checked, "是", "否"))
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "自动列宽", IIf(optcolwidth_auto.Checked, "是", "否"))
            Dt_Add_ColAndVal_Str(PRNTABLEPARA, "行高倍数", NudRowHeighBs.Value.ToString())


            ' Using disposes the report on every exit path, including the early exit when the save
            ' dialog is cancelled.
            Using report As New FastReport.Report()
            report.Load(LOC_Str_PrnFile_Report)
            report.RegisterData(PRNDS)
            report.PrintSettings.Printer = CmbPrinter.Text
            Dim mainPage As New FastReport.ReportPage
            mainPage = CType(report.Pages.Item(0), FastReport.ReportPage)
            ' For xlsx export the page is made 2000 wide and 300000 high, so the output comes out
            ' as one long page. All other modes use the size, orientation and margins from the
            ' form.
            Select Case Proc_mode
                Case "导出xls"
                    mainPage.PaperWidth = 2000
                    mainPage.PaperHeight = 300000
                Case Else
                    mainPage.PaperWidth = NUDpaper_Width.Value
                    mainPage.PaperHeight = NUDpaper_Heigh.Value
                    mainPage.Landscape = IIf(optfx_hx.Checked = True, True, False)
                    mainPage.TopMargin = NUDbj_top.Value
                    mainPage.BottomMargin = NUDbj_bottom.Value
                    mainPage.LeftMargin = NUDbj_left.Value
                    mainPage.RightMargin = NUDbj_right.Value
            End Select

            Select Case Proc_mode
                Case "打印"
                    ' Sends the job straight to the printer chosen in CmbPrinter, with no print
                    ' dialog.
                    report.PrintSettings.ShowDialog = False
                    report.Print()
                Case "预览"
                    report.Show()
                Case "修改"
                    ' Opens the FastReport designer on the loaded template with the current data
                    ' registered.
                    report.Design()
                Case "导出xls"
                    Try
                        Dim ss As New SaveFileDialog
                        ss.Filter = "xlsx文件|*.xlsx"
                        Dim sv As String = ""
                        If ss.ShowDialog <> Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                        ' Prepare renders the pages, which the Excel2007Export writer needs before
                        ' it can write the file.
                        report.Prepare()
                        Dim export As New FastReport.Export.OoXML.Excel2007Export
                        report.Export(export, ss.FileName)
                    Catch ex As Exception
                        MessageBox.Show("导出文件失败！" & vbCrLf & ex.Message)
                    End Try
            End Select
            End Using

        Catch ex As Exception
            ' Any failure in saving, building or reporting ends here with the exception text.
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub btnprn_Click(sender As Object, e As EventArgs) Handles btnprn.Click
        Prn("打印", "")
    End Sub

    ''' <summary>
    ''' Shows the Excel menu at the mouse position. The picture option is offered only when the 产品编号
    ''' column is ticked for printing.
    ''' </summary>
    Private Sub btnoutxls_Click(sender As Object, e As EventArgs) Handles btnoutxls.Click

        '判断是否有产品编号 （如果没有产品编号，没必要选择）
        Excel快速导出包含产品图片ToolStripMenuItem.Visible = False
        For Each DR As DataGridViewRow In DGVPRNCOL.Rows
            If DR.Cells("打印").Value = True And DR.Cells("列name").Value = "产品编号" Then
                Excel快速导出包含产品图片ToolStripMenuItem.Visible = True
                Exit For
            End If
        Next
        ContextMenuStrip_Excel.Show(MousePosition.X, MousePosition.Y)

    End Sub

    Private Sub btnpre_Click(sender As Object, e As EventArgs) Handles btnpre.Click
        Prn("预览", "")
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the grid as tab-separated text to a file chosen with an .xls filter. The first line
    ''' holds the path and the current time, the second the column names, and then one line per row
    ''' of formatted cell values.
    ''' </summary>
    Public Function ExportTxt(ByVal datagrid As DataGridView) As Boolean
        Dim mySaveFileDialog As New SaveFileDialog   '使用SaveFileDialog的方法保存
        mySaveFileDialog.Filter = "xls文件|*.xls"     '设置文件类型
        Dim path As String = ""
        If Not mySaveFileDialog.ShowDialog() = DialogResult.OK Then
            Return False
        End If
        path = mySaveFileDialog.FileName
        Try

            If datagrid Is Nothing Then
                MessageBox.Show("没有记录不能导出数据", "Brightmoor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            If datagrid.Rows.Count > 0 Then
                ' The last four characters of the path are taken here; they are empty only for an
                ' empty path.
                Dim dataformat As String = Strings.Right(path, 4)
                If dataformat = "" Then
                    Return False
                End If
                Dim myFileStream As New IO.FileStream(path, IO.FileMode.Create)   '创建保存文件流
                Dim mySW As New IO.StreamWriter(myFileStream, System.Text.Encoding.Default)    '创建数据写入流
                mySW.WriteLine(ControlChars.Tab & path & ControlChars.Tab & Date.Now)

                Dim s As String = ""
                For i As Integer = 0 To datagrid.Columns.Count - 1    '列表头 写入csv文件  
                    s = datagrid.Columns(i).Name
                    mySW.Write(s + ControlChars.Tab)
                Next

                mySW.Write(ControlChars.CrLf)
                Dim strVal As String
                For j As Integer = 0 To datagrid.Rows.Count - 1   '数据写入文件
                    For i As Integer = 0 To datagrid.Columns.Count - 1

                        strVal = IIf(datagrid.Rows(j).Cells(i) Is DBNull.Value, "", datagrid.Rows(j).Cells(i).FormattedValue.ToString)
                        ' In string columns, numeric text that starts with 0 or is longer than six
                        ' characters gets an apostrophe prefix so that a spreadsheet keeps it as
                        ' text. Example: "0021" becomes "'0021" and "1234567" becomes "'1234567".
                        If datagrid.Columns(i).ValueType Is GetType(String) Then    '当数字为0的时候加上符号'   例如 0021 当不加符号时 会转换为 21
                            If IsNumeric(strVal) Then
                                If strVal.Substring(0, 1) = "0" Or strVal.Length > 6 Then
                                    strVal = "'" + strVal
                                End If
                            End If
                        End If

                        mySW.Write(strVal + ControlChars.Tab)
                    Next
                    ' Data rows end with a bare line feed, while the header line ends with CR LF.
                    mySW.Write(ControlChars.Lf)
                Next
                mySW.Close()
                myFileStream.Close()
                If MessageBox.Show("数据导出成功！" & vbCrLf & vbCrLf & "您现在要打开查看吗？", "导出成功", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Open_File_Xls(path)
                End If
                Return True
            Else
                MessageBox.Show("没有记录不能导出数据", "导出失败", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If


        Catch ex As Exception
            MessageBox.Show("导出失败" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores one global set of page settings, shared by every grid: all rows are deleted, then one
    ''' row per item is inserted.
    ''' </summary>
    Private Sub Prn_Para_Save_InIFile()   '----保存
        Try
            CNsys.RunSql("delete * from 表格打印参数")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('纸张打印方向','" & IIf(optfx_hx.Checked, "横向", "纵向") & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('纸张宽','" & NUDpaper_Width.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('纸张高','" & NUDpaper_Heigh.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('自适应纸张宽度','" & IIf(chkAutoWidth.Checked, "1", "0") & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('左边距','" & NUDbj_left.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('右边距','" & NUDbj_right.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('上边距','" & NUDbj_top.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('下边距','" & NUDbj_bottom.Value.ToString & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('列宽','" & IIf(optcolwidth_display.Checked, "显示效果", "自动计算") & "')")
            CNsys.RunSql("insert into 表格打印参数 (项目,值) values ('行高倍数','" & NudRowHeighBs.Value.ToString & "')")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Puts defaults in place first, so items missing from 表格打印参数 keep them, then applies each
    ''' stored row.
    ''' </summary>
    Private Sub Prn_Para_Read_InIFile()   '----读取
        Dim RDR As OleDb.OleDbDataReader = Nothing
        Dim Val_deci As Decimal
        Dim Sql_Item_Str, Item_Str As String
        Try
            optfx_zx.Checked = True
            NUDpaper_Width.Value = 210
            NUDpaper_Heigh.Value = 297
            chkAutoWidth.Checked = False
            NUDbj_left.Value = 10
            NUDbj_right.Value = 10
            NUDbj_top.Value = 10
            NUDbj_bottom.Value = 10
            NudRowHeighBs.Value = 1.3
            optcolwidth_display.Checked = True

            Val_deci = 0
            CNsys.RunSql("select * from 表格打印参数", RDR)
            Do While RDR.Read
                Sql_Item_Str = OC_DbFiledVal_Ret_StrVal(RDR("项目"))
                If Sql_Item_Str = "纸张打印方向" Then
                    Item_Str = OC_DbFiledVal_Ret_StrVal(RDR("值"))
                    If Item_Str = "纵向" Then
                        optfx_zx.Checked = True
                    ElseIf Item_Str = "横向" Then
                        optfx_hx.Checked = True
                    End If
                ElseIf Sql_Item_Str = "列宽" Then
                    Item_Str = OC_DbFiledVal_Ret_StrVal(RDR("值"))
                    If Item_Str = "显示效果" Then
                        optcolwidth_display.Checked = True
                    ElseIf Item_Str = "自动计算" Then
                        optcolwidth_auto.Checked = True
                    End If
                ElseIf Sql_Item_Str = "左边距" Then
                    Val_deci = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                    ' A margin below 0 or above the paper size at that moment becomes 0. Because
                    ' rows are read in table order, a margin read before 纸张宽 is checked against
                    ' the default width of 210.
                    NUDbj_left.Value = IIf(Val_deci < 0 Or Val_deci > NUDpaper_Width.Value, 0, Val_deci)
                ElseIf Sql_Item_Str = "右边距" Then
                    Val_deci = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                    NUDbj_right.Value = IIf(Val_deci < 0 Or Val_deci > NUDpaper_Width.Value, 0, Val_deci)
                ElseIf Sql_Item_Str = "上边距" Then
                    Val_deci = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                    NUDbj_top.Value = IIf(Val_deci < 0 Or Val_deci > NUDpaper_Heigh.Value, 0, Val_deci)
                ElseIf Sql_Item_Str = "下边距" Then
                    Val_deci = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                    NUDbj_bottom.Value = IIf(Val_deci < 0 Or Val_deci > NUDpaper_Heigh.Value, 0, Val_deci)
                ElseIf Sql_Item_Str = "行高倍数" Then
                    Val_deci = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                    ' A stored multiplier outside 0.5 to 5 falls back to 1.3.
                    NudRowHeighBs.Value = IIf(Val_deci < 0.5 Or Val_deci > 5, 1.3, Val_deci)
                ElseIf Sql_Item_Str = "纸张宽" Then
                    NUDpaper_Width.Value = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                ElseIf Sql_Item_Str = "纸张高" Then
                    NUDpaper_Heigh.Value = OC_DbFiledVal_Ret_DecimalVal(RDR("值"))
                ElseIf Sql_Item_Str = "自适应纸张宽度" Then
                    ' Any stored value other than "0" turns auto width on.
                    chkAutoWidth.Checked = IIf(OC_DbFiledVal_Ret_StrVal(RDR("值")) = "0", False, True)
                End If
            Loop
        Catch ex As Exception
        Finally
            If Not IsNothing(RDR) Then RDR.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected column-choice row up one place by copying its three values into a new
    ''' row, removing the old row and inserting the copy one index earlier, then selecting it. This
    ''' order sets the print column order.
    ''' </summary>
    Private Sub btnmoveup_Click(sender As Object, e As EventArgs) Handles btnmoveup.Click
        If DGVPRNCOL.SelectedRows.Count <= 0 Then
            MessageBox.Show("请先选择表格中要上移的行!")
            Exit Sub
        End If
        Dim DT As DataTable = New DataTable
        DT = DGVPRNCOL.DataSource
        Dim CurIndex As Integer = DT.Rows.IndexOf(CType(DGVPRNCOL.SelectedRows(0).DataBoundItem, DataRowView).Row)
        ' The sort is cleared so that the view order matches the table's row order used by
        ' RemoveAt and InsertAt.
        DT.DefaultView.Sort = ""
        If CurIndex = 0 Then
            MessageBox.Show("已经到最顶行！")
            Exit Sub
        End If
        Dim Dr As DataRow
        Dim col_0 As Boolean = DT.Rows(CurIndex).Item(0)
        Dim col_1 As String = DT.Rows(CurIndex).Item(1)
        Dim col_2 As String = DT.Rows(CurIndex).Item(2)
        Dr = DT.NewRow
        Dr.Item(0) = col_0
        Dr.Item(1) = col_1
        Dr.Item(2) = col_2
        DT.Rows.RemoveAt(CurIndex)
        DT.Rows.InsertAt(Dr, CurIndex - 1)
        DGVPRNCOL.DataSource = DT
        DGVPRNCOL.ClearSelection()
        DGVPRNCOL.Rows(CurIndex - 1).Selected = True

    End Sub

    ''' <summary>
    ''' Mirror of the move-up handler; it moves the selected row one place down and refuses when the
    ''' row is already last.
    ''' </summary>
    Private Sub btnmovedown_Click(sender As Object, e As EventArgs) Handles btnmovedown.Click
        If DGVPRNCOL.SelectedRows.Count <= 0 Then
            MessageBox.Show("请先选择表格中要下移的行!")
            Exit Sub
        End If
        Dim DT As DataTable = New DataTable
        DT = DGVPRNCOL.DataSource
        Dim CurIndex As Integer = DT.Rows.IndexOf(CType(DGVPRNCOL.SelectedRows(0).DataBoundItem, DataRowView).Row)
        DT.DefaultView.Sort = ""
        If CurIndex = DT.Rows.Count - 1 Then
            MessageBox.Show("已经到最末尾行！")
            Exit Sub
        End If
        Dim Dr As DataRow
        Dim col_0 As Boolean = DT.Rows(CurIndex).Item(0)
        Dim col_1 As String = DT.Rows(CurIndex).Item(1)
        Dim col_2 As String = DT.Rows(CurIndex).Item(2)
        Dr = DT.NewRow
        Dr.Item(0) = col_0
        Dr.Item(1) = col_1
        Dr.Item(2) = col_2
        DT.Rows.RemoveAt(CurIndex)
        DT.Rows.InsertAt(Dr, CurIndex + 1)
        DGVPRNCOL.DataSource = DT
        DGVPRNCOL.ClearSelection()
        DGVPRNCOL.Rows(CurIndex + 1).Selected = True
    End Sub

    ''' <summary>
    ''' Focusing either range spinner switches to range mode, which GetPrnRow then uses.
    ''' </summary>
    Private Sub nudrow_start_GotFocus(sender As Object, e As EventArgs) Handles nudrow_start.GotFocus, nudrow_end.GotFocus
        optrowfromto.Checked = True
    End Sub

    ''' <summary>
    ''' Focusing the row text switches to manual-list mode.
    ''' </summary>
    Private Sub txtrow_GotFocus(sender As Object, e As EventArgs) Handles txtrow.GotFocus
        optrowman.Checked = True
    End Sub

    ''' <summary>
    ''' Runs the tab-separated text export through Prn.
    ''' </summary>
    Private Sub ToolStripMenuItem_2003excel_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_2003excel.Click
        Prn("导出txt", "")
    End Sub

    ''' <summary>
    ''' Runs the ReadDataTableToExcel export without a picture column.
    ''' </summary>
    Private Sub Excel快速导出_Click(sender As Object, e As EventArgs) Handles Excel快速导出.Click
        Prn("导出npoi", "")
    End Sub

    ''' <summary>
    ''' Same export, passing 产品编号 as the column name argument to ReadDataTableToExcel.
    ''' </summary>
    Private Sub Excel快速导出包含产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Excel快速导出包含产品图片ToolStripMenuItem.Click
        Prn("导出npoi", "产品编号")
    End Sub
End Class
