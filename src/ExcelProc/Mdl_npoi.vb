' Builds Excel workbooks with NPOI, in both directions. ReadDataTableToExcel writes any DataTable
' to a new .xls file, with an optional picture column. The three template exports (quotation,
' outbound list, contract) each follow the same steps: open a template from the startup folder and
' fill its fixed header cells; copy a sample row once for each table row whose 产品编号 is not empty;
' then run a second pass with the same skip rule so each picture lands beside its own product.
' Insert_Pic and Insert_Pic_to_fn anchor pictures by product code or by file path.
' ReadExcelToDatatable reads the first sheet back into a DataTable. Each public method catches
' every exception, shows it in a message box and returns "" or Nothing.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.IO
Imports NPOI.XSSF.UserModel
Namespace ExcelProc
Module Mdl_npoi


    ''' <summary>
    ''' Returns the path written, or "" when the dialog is cancelled or any step fails. When
    ''' OutPic_Cpbh_ColName is not empty, that column's value is used as a product code to fetch a
    ''' picture for each row.
    ''' </summary>
    Public Function ReadDataTableToExcel(ByRef SourceTable As DataTable, ByVal OutPic_Cpbh_ColName As String, Optional ByVal FN As String = "") As String
        Try
            ' An empty FN opens a save dialog limited to .xls files; cancelling it returns ""
            ' before any workbook is built.
            If FN = "" Then
                Dim od1 As New System.Windows.Forms.SaveFileDialog
                od1.Filter = "xls文件|*.xls"

                If od1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return ""
                FN = od1.FileName
            End If
            ' The whole workbook is built in memory and serialised to a MemoryStream; the target
            ' file is touched only after that has succeeded.
            Dim workbook As NPOI.HSSF.UserModel.HSSFWorkbook = New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim file As New MemoryStream
            Dim sheet As HSSFSheet = workbook.CreateSheet()
            Dim headerRow As HSSFRow = sheet.CreateRow(0)
            '-----------------------------------------------
            If OutPic_Cpbh_ColName <> "" Then
                '导出图片
                headerRow.CreateCell(SourceTable.Columns.Count).SetCellValue("图片")
                ' Width is counted in 1/256 of a character, so 256 * 20 gives a picture column
                ' about 20 characters wide.
                sheet.SetColumnWidth(SourceTable.Columns.Count, 256 * 20)
            End If
            '设置列头
            For Each column As DataColumn In SourceTable.Columns
                ' Data cells use the column Ordinal, so the picture column at index Columns.Count
                ' never collides with them. For example, a 5-column table fills columns 0–4 and
                ' puts pictures in column 5.
                headerRow.CreateCell(column.Ordinal).SetCellValue(column.ColumnName)
            Next
            ' Row 0 holds the headers, so data starts at sheet row 1 and advances once per
            ' DataRow.
            Dim xrow As Integer = 1
            '设置文件内容
            For Each row As DataRow In SourceTable.Rows
                Dim reportRow As HSSFRow = sheet.CreateRow(xrow)
                If OutPic_Cpbh_ColName <> "" Then
                    ' Height is in twips (1/20 point), so 1500 makes a 75-point row tall enough
                    ' for a picture.
                    reportRow.Height = 1500
                    ' The picture is not resized, so it stretches over the single cell its anchor
                    ' spans, in this row's extra column.
                    Insert_Pic(row(OutPic_Cpbh_ColName).ToString, workbook, sheet, xrow, SourceTable.Columns.Count, False)
                End If
                For Each column As DataColumn In SourceTable.Columns
                    Dim newCell As ICell = reportRow.CreateCell(column.Ordinal)
                    Dim csz As String = column.ColumnName
                    ' A value becomes a numeric cell only when the column name contains one of
                    ' these substrings and the value passes IsNumeric. For example, 单价 with
                    ' "12.50" is stored as the number 12.5, while 单价 with "abc" is stored as text.
                    If ((csz.IndexOf("数") >= 0 Or csz.IndexOf("额") >= 0 Or csz.IndexOf("款") >= 0 Or csz.IndexOf("库存") >= 0 Or csz.IndexOf("需求") >= 0 Or csz.IndexOf("报损") >= 0 Or csz.IndexOf("价") >= 0 Or csz.IndexOf("率") >= 0 Or csz.IndexOf("折扣") >= 0 Or csz.IndexOf("重量") >= 0 Or csz.IndexOf("换算") >= 0 Or csz.IndexOf("计") >= 0 Or csz.IndexOf("序号") >= 0 Or csz.IndexOf("利润") >= 0 Or csz.IndexOf("积分") >= 0 Or csz.IndexOf("去零") >= 0 Or csz.IndexOf("洋") >= 0) AndAlso IsNumeric(row(column).ToString)) Then
                        '数、额、价---数值型
                        newCell.SetCellValue(Convert.ToDouble(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(row(column).ToString)))
                    Else
                        ' Every other value is stored as text, including numeric-looking values in
                        ' columns whose names match no keyword, such as "100" under 备注.
                        newCell.SetCellValue(row(column).ToString)
                    End If
                Next
                xrow += 1
            Next
            ' Position is reset before ToArray only as a matter of order; ToArray copies the whole
            ' buffer regardless of position.
            workbook.Write(file) : file.Flush()
            file.Position = 0
            sheet = Nothing : headerRow = Nothing : workbook = Nothing
            Dim buf() As Byte = file.ToArray
            '写入数据
            ' FileMode.Create overwrites an existing file with the same name.
            Dim fs As New FileStream(FN, FileMode.Create, FileAccess.Write)
            fs.Write(buf, 0, buf.Length)
            fs.Flush() : fs.Close()
            fs = Nothing
            ' The returned path lets callers open or report the file; an empty result means
            ' nothing was written.
            Return FN
        Catch ex As Exception
            ' Any failure, including a missing picture column name in SourceTable, ends here with
            ' a message box and an empty result.
            System.Windows.Forms.MessageBox.Show("导出生成xls文件失败！" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the quotation template and saves it under a timestamped name in the startup folder. It
    ''' returns that name, or "" if the template is missing or any step fails.
    ''' </summary>
    Public Function xsbjd_T0_Xls_Pic(ByVal Djbh As String, ByVal jsr As String, ByVal Hjje As Decimal, ByVal Khbh As String, ByRef SourceTable As DataTable) As String
        Try
            Dim mbfn As String = Application.StartupPath & "\图片模板销售报价.xls"
            Dim fs As FileStream
            Dim workbook As HSSFWorkbook
            Dim mx As MemoryStream
            Dim sheet As HSSFSheet
            Dim row As HSSFRow
            Dim cell As HSSFCell
            Dim RowNum As Integer
            Dim ColNum%
            Dim Row_H As Integer
            Dim fileName As String
            Dim sw As FileStream
            If Not File.Exists(mbfn) Then
                System.Windows.Forms.MessageBox.Show("模板文件不存在,操作失败!")
                Return ""
            End If
            ' The template is only read; the result is always written to a new file, so the
            ' template stays unchanged.
            fs = New FileStream(mbfn, FileMode.Open, FileAccess.Read)
            workbook = New HSSFWorkbook(fs)
            mx = New System.IO.MemoryStream
            sheet = workbook.GetSheetAt(0)
            Dim oKh As New Class_Kh
            ' Customer details come from the Class_Kh record for Khbh; Lxr(0) is its first contact
            ' entry.
            oKh.KH_Read(Khbh, "")
            ' Rows 3–6, column 1 of the template hold the customer block, each value prefixed with
            ' its label text.
            sheet.GetRow(3).Cells(1).SetCellValue("客户编号：" & oKh.Khxx.Khbh)
            sheet.GetRow(4).Cells(1).SetCellValue("联 系 人：" & oKh.Khxx.Lxr(0).Xm)
            sheet.GetRow(5).Cells(1).SetCellValue("电    话：" & oKh.Khxx.Dh)
            sheet.GetRow(6).Cells(1).SetCellValue("传    真：" & oKh.Khxx.Cz)

            ' Column 5 of the same rows holds the quotation number and the handler's contact
            ' details.
            sheet.GetRow(3).Cells(5).SetCellValue("报价编号：" & Djbh)
            sheet.GetRow(4).Cells(5).SetCellValue("联 系 人：" & jsr)
            ' The handler's phone is looked up by name through OC_Get_YgLxDh_From_Xm.
            sheet.GetRow(5).Cells(5).SetCellValue("电    话：" & MyYgxx.Mdl_相关函数_员工.OC_Get_YgLxDh_From_Xm(jsr))

            sheet.GetRow(6).Cells(5).SetCellValue("传    真：0571-12345678")
            ' The total is written as text formatted with OC_format_Num into row 10, column 5.
            sheet.GetRow(10).Cells(5).SetCellValue(Hjje.ToString(OC_format_Num))

            '复制明细行
            Row_H = 4550
            ' Detail rows start at sheet row 9. ColNum, despite its name, is the row index (8) of
            ' the template's sample line, whose cell styles are copied.
            RowNum = 9
            ColNum = 8
            Dim rsc As String
            ' Rows with an empty 产品编号 are skipped and do not advance RowNum, so written sheet rows
            ' stay contiguous.
            For i% = 0 To SourceTable.Rows.Count - 1
                rsc = SourceTable.Rows(i).Item("产品编号").ToString
                If rsc = "" Then Continue For
                row = sheet.CreateRow(RowNum)
                ' The sample row is copied into the new position; cells 1–7 are then recreated and
                ' given the sample row's styles one by one.
                sheet.CopyRow(ColNum, RowNum)
                row.Height = Row_H
                cell = row.CreateCell(1)
                cell.SetCellValue(SourceTable.Rows(i).Item("产品名称").ToString)
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(1).CellStyle

                cell = row.CreateCell(2)
                cell.SetCellValue(SourceTable.Rows(i).Item("规格型号").ToString)
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(2).CellStyle

                cell = row.CreateCell(3)
                cell.SetCellValue(SourceTable.Rows(i).Item("备注").ToString)
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(3).CellStyle

                cell = row.CreateCell(4)
                ' Quantity, price and amount pass through OC_DbFiledVal_Ret_DecimalVal and are
                ' then formatted, so these cells hold text rather than numbers.
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("数量")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(4).CellStyle
                cell = row.CreateCell(5)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税单价")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(5).CellStyle
                cell = row.CreateCell(6)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税金额")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(6).CellStyle
                cell = row.CreateCell(7)
                cell.SetCellValue("")
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(7).CellStyle

                RowNum += 1
            Next
            ' The second pass restarts at row 9 and skips the same rows, so the Nth written row
            ' gets the Nth picture.
            RowNum = 9
            For i% = 0 To SourceTable.Rows.Count - 1
                rsc = SourceTable.Rows(i).Item("产品编号").ToString
                If rsc = "" Then Continue For
                ' Pictures are fetched by product code and resized to their natural size from the
                ' top-left of column 7.
                Insert_Pic(rsc, workbook, sheet, RowNum, 7, True)
                RowNum += 1
            Next
            ' After, say, three products RowNum is 12, so rows 13–14 move up one to rows 12–13.
            sheet.ShiftRows(RowNum + 1, RowNum + 2, -1)
            ' Row RowNum + 2 gets a column-7 cell styled like the one in the row below it.
            sheet.GetRow(RowNum + 2).CreateCell(7).CellStyle = sheet.GetRow(RowNum + 3).GetCell(7).CellStyle
            '输出

            workbook.Write(mx)
            mx.Flush()
            mx.Position = 0
            sheet = Nothing
            workbook = Nothing

            Dim buf() As Byte = mx.ToArray
            ' The name combines the quotation number with a seconds-resolution timestamp.
            fileName = Application.StartupPath & "\销售报价-" & Djbh & "-" & Now.ToString("yyyyMMddHHmmss") & ".xls"

            ' CreateNew throws if the name already exists, for example on a repeat export of the
            ' same number within one second; the catch reports that as a failed export.
            sw = New FileStream(fileName, FileMode.CreateNew, FileAccess.Write)
            sw.Write(buf, 0, buf.Length)
            sw.Flush()
            sw.Close()
            fs = Nothing : sw = Nothing
            ' Open_File_Xls is called only when the user answers Yes; the path is returned either
            ' way.
            If System.Windows.Forms.MessageBox.Show("数据导出成功！" & vbCrLf & vbCrLf & "文件名:" & fileName & vbCrLf & vbCrLf & "您现在要打开查看吗？", "导出成功", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                MyProg.Mdl_公共子程序.Open_File_Xls(fileName)
            End If
            Return fileName
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("导出生成xls文件失败！" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the outbound-list template. It returns the saved file name, or "" on a missing
    ''' template or any failure.
    ''' </summary>
    Public Function xsckd_T0_Xls_Pic(ByVal Djbh As String, ByRef SourceTable As DataTable) As String
        Try
            Dim mbfn As String = Application.StartupPath & "\图片模板销售出库单明细.xls"
            Dim fs As FileStream
            Dim workbook As HSSFWorkbook
            Dim mx As MemoryStream
            Dim sheet As HSSFSheet
            Dim row As HSSFRow
            Dim cell As HSSFCell
            Dim RowNum As Integer
            Dim ColNum%
            Dim fileName As String
            Dim sw As FileStream
            If Not File.Exists(mbfn) Then
                System.Windows.Forms.MessageBox.Show("模板文件不存在,操作失败!")
                Return ""
            End If
            fs = New FileStream(mbfn, FileMode.Open, FileAccess.Read)
            workbook = New HSSFWorkbook(fs)
            mx = New System.IO.MemoryStream
            sheet = workbook.GetSheetAt(0)
            Dim rsc As String, r%, Row_M%
            ColNum = 0
            ' The sample line sits at row 100. Detail rows start at row 1. Height 1450 twips is
            ' 72.5 points.
            Row_M = 100
            r = 1450
            RowNum = 1
            '复制明细行
            For i% = 0 To SourceTable.Rows.Count - 1
                rsc = SourceTable.Rows(i).Item("产品编号").ToString
                If rsc = "" Then Continue For
                row = sheet.CreateRow(RowNum)
                ' Every written row copies row 100. Cells 0–7 are then rewritten without
                ' reassigning styles, so their formatting comes from the copy.
                sheet.CopyRow(Row_M, RowNum)
                row.Height = r
                cell = row.CreateCell(0)
                cell.SetCellValue("")
                ' 序号 is taken from the table as text, not renumbered, so gaps left by skipped rows
                ' remain visible.
                cell.SetCellValue(SourceTable.Rows(i).Item("序号").ToString)
                cell = row.CreateCell(1)
                cell.SetCellValue("")
                cell.SetCellValue(SourceTable.Rows(i).Item("产品编号").ToString)
                cell = row.CreateCell(2)
                cell.SetCellValue("")
                cell.SetCellValue(SourceTable.Rows(i).Item("产品名称").ToString)
                cell = row.CreateCell(3)
                cell.SetCellValue("")
                cell.SetCellValue(SourceTable.Rows(i).Item("规格型号").ToString)

                cell = row.CreateCell(4)
                cell.SetCellValue("")
                ' Numeric columns are written as formatted text, as in the quotation export.
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("数量")).ToString(OC_format_Num))

                cell = row.CreateCell(5)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税单价")).ToString(OC_format_Num))

                cell = row.CreateCell(6)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税金额")).ToString(OC_format_Num))

                cell = row.CreateCell(7)
                ' Column 7 is cleared to receive the picture from the second pass.
                cell.SetCellValue("")

                RowNum += 1
            Next
            RowNum = 1
            ' RowNum advances for every row the loop above wrote, including rows with no picture
            ' path. Rows with an empty 产品编号 are skipped in both loops, so each picture lands
            ' in column 7 beside its own product.
            For i% = 0 To SourceTable.Rows.Count - 1
                If SourceTable.Rows(i).Item("产品编号").ToString = "" Then Continue For
                rsc = SourceTable.Rows(i).Item("图片路径").ToString
                If rsc = "" Then
                    RowNum += 1
                    Continue For
                End If

                ' Pictures here come from the 图片路径 file path and are not resized, so each one
                ' fills cell 7 of its row.
                Insert_Pic_to_fn(rsc, workbook, sheet, RowNum, 7, False)

                RowNum += 1
            Next
            ' After, say, four products RowNum is 5, so rows 6–7 move up one to rows 5–6.
            sheet.ShiftRows(RowNum + 1, RowNum + 2, -1)
            '输出
            workbook.Write(mx)
            mx.Flush()
            mx.Position = 0
            sheet = Nothing
            workbook = Nothing

            Dim buf() As Byte = mx.ToArray
            fileName = Application.StartupPath & "\销售出库-" & Djbh & "-" & Now.ToString("yyyyMMddHHmmss") & ".xls"

            sw = New FileStream(fileName, FileMode.CreateNew, FileAccess.Write)
            sw.Write(buf, 0, buf.Length)
            sw.Flush()
            sw.Close()
            fs = Nothing : sw = Nothing
            If System.Windows.Forms.MessageBox.Show("数据导出成功！" & vbCrLf & vbCrLf & "文件名:" & fileName & vbCrLf & vbCrLf & "您现在要打开查看吗？", "导出成功", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                MyProg.Mdl_公共子程序.Open_File_Xls(fileName)
            End If
            Return fileName
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("导出生成xls文件失败！" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Fills the contract template. The document number goes in row 3, the customer name in row 5,
    ''' the total with two decimals in row 11, and customer details in rows 37–44. Detail rows are
    ''' inserted from row 11 on, copied from sample row 10, pushing the total and the rows below it
    ''' down; pictures from 图片路径 are resized in column 7.
    ''' </summary>
    Public Function Xshtd_T0_Xls_Pic(ByVal Djbh As String, ByVal jsr As String, ByVal Hjje As Decimal, ByVal Khbh As String, ByRef SourceTable As DataTable) As String
        Try
            Dim mbfn As String = Application.StartupPath & "\图片模板购销合同.xls"
            Dim fs As FileStream
            Dim workbook As HSSFWorkbook
            Dim mx As MemoryStream
            Dim sheet As HSSFSheet
            Dim row As HSSFRow
            Dim cell As HSSFCell
            Dim RowNum As Integer
            Dim ColNum%
            Dim Row_H As Integer
            Dim fileName As String
            Dim sw As FileStream
            If Not File.Exists(mbfn) Then
                System.Windows.Forms.MessageBox.Show("模板文件不存在,操作失败!")
                Return ""
            End If
            fs = New FileStream(mbfn, FileMode.Open, FileAccess.Read)
            workbook = New HSSFWorkbook(fs)
            mx = New System.IO.MemoryStream
            sheet = workbook.GetSheetAt(0)
            Dim oKh As New Class_Kh
            ' Khbh selects the customer whose name and contact fields fill the contract.
            oKh.KH_Read(Khbh, "")

            ' The contract number goes in column 6 of row 3, while the customer name goes in
            ' column 1 of row 5.
            sheet.GetRow(3).Cells(6).SetCellValue(Djbh)

            sheet.GetRow(5).Cells(1).SetCellValue(oKh.Khxx.Khmc)

            ' The total uses a fixed "0.00" format here, unlike the OC_format_Num used for the
            ' detail values.
            sheet.GetRow(11).Cells(0).SetCellValue("金额/total（人民币）:" & Hjje.ToString("0.00"))


            ' These fields are written before any detail rows are inserted, so they are addressed
            ' by their template row numbers.
            sheet.GetRow(37).Cells(0).SetCellValue("单  位：" & oKh.Khxx.Khmc)
            sheet.GetRow(38).Cells(0).SetCellValue("联系人：" & oKh.Khxx.Lxr(0).Xm)
            sheet.GetRow(39).Cells(1).SetCellValue("手  机：" & oKh.Khxx.Sj)
            sheet.GetRow(40).Cells(0).SetCellValue("电  话：" & oKh.Khxx.Dh)
            sheet.GetRow(41).Cells(0).SetCellValue("传  真：" & oKh.Khxx.Cz)
            sheet.GetRow(42).Cells(0).SetCellValue("地  址：" & oKh.Khxx.Dz)
            sheet.GetRow(43).Cells(1).SetCellValue("开户行：" & oKh.Khxx.Khh0)
            sheet.GetRow(44).Cells(1).SetCellValue("账  号：" & oKh.Khxx.Zh0)
            '复制明细行
            Row_H = 4550
            ' RowNum starts at 11, and ColNum is the row index (10) of the sample line; both are
            ' row numbers.
            RowNum = 11
            ColNum = 10
            Dim rsc As String
            For i% = 0 To SourceTable.Rows.Count - 1
                rsc = SourceTable.Rows(i).Item("产品编号").ToString
                If rsc = "" Then Continue For
                ' CopyRow inserts the sample line here and pushes the total and the rows below it down.
                row = sheet.CopyRow(ColNum, RowNum)
                ' 4550 twips is 227.5 points, leaving room for a resized picture.
                row.Height = Row_H
                cell = row.CreateCell(1)
                cell.SetCellValue(SourceTable.Rows(i).Item("产品名称").ToString)
                ' The sample row at index 10 lies above every insertion point, so it keeps that
                ' index while styles are read from it.
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(1).CellStyle

                cell = row.CreateCell(2)
                cell.SetCellValue(SourceTable.Rows(i).Item("规格型号").ToString)
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(2).CellStyle

                cell = row.CreateCell(3)
                cell.SetCellValue(SourceTable.Rows(i).Item("备注").ToString)
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(3).CellStyle

                cell = row.CreateCell(4)
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("数量")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(4).CellStyle
                cell = row.CreateCell(5)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税单价")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(5).CellStyle
                cell = row.CreateCell(6)
                cell.SetCellValue("")
                cell.SetCellValue(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(SourceTable.Rows(i).Item("含税金额")).ToString(OC_format_Num))
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(6).CellStyle
                cell = row.CreateCell(7)
                cell.SetCellValue("")
                cell.CellStyle = sheet.GetRow(ColNum).GetCell(7).CellStyle

                RowNum += 1
            Next
            ' The picture pass uses the same skip rule and starting row as the copy loop, so row N
            ' receives row N's picture.
            RowNum = 11
            For i% = 0 To SourceTable.Rows.Count - 1
                If SourceTable.Rows(i).Item("产品编号").ToString = "" Then Continue For
                Dim _tps As String = SourceTable.Rows(i).Item("图片路径").ToString
                ' A row with no picture path still advances RowNum, keeping later pictures
                ' aligned.
                If _tps = "" Then RowNum += 1 : Continue For
                ' Here the picture is resized, unlike in the outbound-list export.
                Insert_Pic_to_fn(_tps, workbook, sheet, RowNum, 7, True)
                RowNum += 1
            Next
            ' Row 11 moves up onto row 10, the sample line, so it takes the sample's place.
            sheet.ShiftRows(11, 11, -1)

            '输出
            workbook.Write(mx)
            mx.Flush()
            mx.Position = 0
            sheet = Nothing
            workbook = Nothing

            Dim buf() As Byte = mx.ToArray
            ' Named like the other exports: a prefix, the number and a seconds-resolution
            ' timestamp, saved with CreateNew.
            fileName = Application.StartupPath & "\购销合同-" & Djbh & "-" & Now.ToString("yyyyMMddHHmmss") & ".xls"

            sw = New FileStream(fileName, FileMode.CreateNew, FileAccess.Write)
            sw.Write(buf, 0, buf.Length)
            sw.Flush()
            sw.Close()
            fs = Nothing : sw = Nothing
            If System.Windows.Forms.MessageBox.Show("数据导出成功！" & vbCrLf & vbCrLf & "文件名:" & fileName & vbCrLf & vbCrLf & "您现在要打开查看吗？", "导出成功", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                MyProg.Mdl_公共子程序.Open_File_Xls(fileName)
            End If
            Return fileName
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("导出生成xls文件失败！" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Adds one picture for a product code at (RowNum, ColNum). Nothing is added when the code
    ''' yields no picture bytes.
    ''' </summary>
    Private Sub Insert_Pic(ByVal cpbh As String, ByRef workbook As HSSFWorkbook, ByRef sheet As HSSFSheet, ByVal RowNum As Integer, ByVal ColNum As Integer, ByVal Pic_ReSize_flag As Boolean)
        Dim _pp() As Byte
        Dim sp As New Class_SP
        ' A Nothing result from SP_Read_Pic_To_Byte exits before anything is added to the
        ' workbook.
        _pp = sp.SP_Read_Pic_To_Byte(cpbh)
        If _pp Is Nothing Then Exit Sub
        ' The bytes are always registered as PNG, whatever their actual format.
        Dim ix As Integer = workbook.AddPicture(_pp, PictureType.PNG)
        Dim patriarch As HSSFPatriarch = sheet.CreateDrawingPatriarch()

        ' The anchor runs from the top-left of (ColNum, RowNum) to the top-left of the next column
        ' and row. For example, ColNum 7 and RowNum 9 span exactly cell (9,7).
        Dim anchor As HSSFClientAnchor = New HSSFClientAnchor(0, 0, 0, 0, ColNum, RowNum, ColNum + 1, RowNum + 1)

        Dim pic As HSSFPicture = patriarch.CreatePicture(anchor, ix)
        If Pic_ReSize_flag Then
            ' Resize keeps the top-left corner and replaces the one-cell span with the image's
            ' natural size.
            pic.Resize()
        End If
        _pp = Nothing
    End Sub

    ''' <summary>
    ''' Works like Insert_Pic, except that the bytes come from an image file path rather than a
    ''' product code.
    ''' </summary>
    Private Sub Insert_Pic_to_fn(ByVal Pic_Path_FileName As String, ByRef workbook As HSSFWorkbook, ByRef sheet As HSSFSheet, ByVal RowNum As Integer, ByVal ColNum As Integer, ByVal Pic_ReSize_flag As Boolean)
        Dim sp As New Class_SP
        Dim _pp() As Byte = sp.SP_Read_Pic_To_Byte_from_picfilename(Pic_Path_FileName)
        If _pp Is Nothing Then Exit Sub
        Dim ix As Integer = workbook.AddPicture(_pp, PictureType.PNG)
        Dim patriarch As HSSFPatriarch = sheet.CreateDrawingPatriarch()
        Dim anchor As HSSFClientAnchor = New HSSFClientAnchor(0, 0, 0, 0, ColNum, RowNum, ColNum + 1, RowNum + 1)

        Dim pic As HSSFPicture = patriarch.CreatePicture(anchor, ix)
        If Pic_ReSize_flag Then
            pic.Resize()
        End If
        _pp = Nothing
    End Sub

    '////////////////////////////////////////////////////读取excel内容到datatable
    'xlsFN为excel文件名称，留空则 弹出文件选择窗口。
    Public Function ReadExcelToDatatable(Optional ByVal XlsFN As String = "") As DataTable
        ' Returns a DataTable built from the first sheet, with row 0 as headers, or Nothing on
        ' cancel, an unknown extension or any error.
        Try
            If XlsFN = "" Then
                Dim od1 As New System.Windows.Forms.OpenFileDialog
                od1.Filter = "Excel文件|*.xls;*.xlsx"

                ' Cancelling the dialog returns Nothing without any message.
                If od1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return Nothing
                XlsFN = od1.FileName
            End If

            ' Using closes the file stream on every exit, including the early Return Nothing and
            ' exceptions.
            Using fs1 As New System.IO.FileStream(XlsFN, FileMode.Open)
            Dim fileExt As String = System.IO.Path.GetExtension(XlsFN)
            Dim xrow, icol, idr As Integer
            Dim dr As IRow
            Dim row As IRow, LastCellNum As Integer
            Dim dc As DataColumn
            Dim newRow As DataRow
            Dim sheet As ISheet
            Dim dt As DataTable
            Dim xlworkbook As IWorkbook
            ' The comparison is upper-cased on both sides, so ".XLSX" and ".xlsx" both reach
            ' XSSFWorkbook. Any other extension returns Nothing without a message.
            Select Case fileExt.ToUpper
                Case ".xls".ToUpper
                    xlworkbook = New HSSFWorkbook(fs1)
                Case ".xlsx".ToUpper
                    xlworkbook = New XSSFWorkbook(fs1)
                Case Else
                    Return Nothing
            End Select
            sheet = xlworkbook.GetSheetAt(0)
            dt = New DataTable
            dr = sheet.GetRow(0)
            LastCellNum = dr.LastCellNum
            ' Each header cell's StringCellValue becomes a column name; a numeric header cell
            ' makes this throw, and the catch reports it.
            For icol = dr.FirstCellNum To LastCellNum - 1
                dc = New DataColumn(dr.GetCell(icol).StringCellValue)
                dt.Columns.Add(dc)
            Next
            xrow = sheet.LastRowNum
            ' Data rows run from FirstRowNum + 1 through LastRowNum; cells are stored as their
            ' ToString text, so every column holds strings.
            For idr = sheet.FirstRowNum + 1 To sheet.LastRowNum
                row = sheet.GetRow(idr)
                newRow = dt.NewRow
                If Not IsNothing(row) Then
                    For icol = dr.FirstCellNum To LastCellNum - 1
                        ' Columns are shifted by FirstCellNum. For example, headers in B–D give
                        ' FirstCellNum 1, so the value in sheet column C goes to table column 1.
                        If Not IsNothing(row.GetCell(icol)) Then newRow(icol - dr.FirstCellNum) = row.GetCell(icol).ToString()
                    Next
                End If

                ' An entirely missing sheet row is still added, as a DataRow with every field
                ' DBNull.
                dt.Rows.Add(newRow)
            Next
            xlworkbook = Nothing : sheet = Nothing
            Return dt
            End Using
        Catch ex As Exception
            ' Any read failure is shown to the user, and the caller receives Nothing.
            System.Windows.Forms.MessageBox.Show("读取xls文件失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function
End Module
End Namespace
