' Stand-in for the FastReport report engine (not served by any registry): only the members the
' program calls. A Report keeps the layout file it loads and the data registered with it; Print,
' Show and Design write that data out as a readable text listing, and Export with Excel2007Export as
' an .xlsx workbook through NPOI, so what a print job produces is computed from the document.
' Printing writes the listing under the 打印输出 folder beside the exe; no printer is driven.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace Global.FastReport

    Public Class PrintSettings
        Public Property ShowDialog As Boolean = True
        Public Property Printer As String = ""
        Public Property Copies As Integer = 1
    End Class

    Public Class Base
        Public Property Name As String = ""
    End Class

    Public Class ReportPage
        Inherits Base
        Public Property PaperWidth As Single = 210
        Public Property PaperHeight As Single = 297
        Public Property Landscape As Boolean
        Public Property TopMargin As Single = 10
        Public Property BottomMargin As Single = 10
        Public Property LeftMargin As Single = 10
        Public Property RightMargin As Single = 10
    End Class

    Public Class PageCollection
        Inherits List(Of Base)
    End Class

    Public Class Report
        Implements IDisposable

        Public ReadOnly Property PrintSettings As New PrintSettings
        Public ReadOnly Property Pages As New PageCollection
        ''' <summary>The layout file last loaded.</summary>
        Public Property FileName As String = ""
        Public Property Title As String = ""
        ''' <summary>The listing made by the last Prepare.</summary>
        Public Property PreparedText As String = ""
        Private ReadOnly Tables As New List(Of DataTable)

        Public Sub New()
            Pages.Add(New ReportPage With {.Name = "Page1"})
        End Sub

        ''' <summary>The folder of the program (lanrinia.exe), where the layouts ship.</summary>
        Friend Shared ReadOnly Property ExeDir As String = Path.GetDirectoryName(GetType(Report).Assembly.Location)

        Friend Shared Function LocalPath(ByVal p As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
            Return p
        End Function

        ''' <summary>
        ''' Reads a layout (.frx, an XML document with a Report root); its ReportInfo.Name titles the
        ''' listing. A relative name, or one missing from the start folder, is looked for in the program folder.
        ''' </summary>
        Public Sub Load(ByVal fileName As String)
            fileName = LocalPath(fileName)
            If Not Path.IsPathRooted(fileName) OrElse Not File.Exists(fileName) Then fileName = Path.Combine(ExeDir, Path.GetFileName(fileName))
            If Not File.Exists(fileName) Then Throw New FileNotFoundException("找不到打印格式文件: " & fileName, fileName)
            Dim root = Xml.Linq.XDocument.Load(fileName).Root
            If root.Name.LocalName <> "Report" Then Throw New InvalidDataException("不是打印格式文件: " & fileName)
            Me.FileName = fileName
            Title = If(root.Attribute("ReportInfo.Name")?.Value, Path.GetFileNameWithoutExtension(fileName))
        End Sub

        Public Sub RegisterData(ByVal data As DataSet)
            For Each t As DataTable In data.Tables
                RegisterData(t, t.TableName)
            Next
        End Sub

        Public Sub RegisterData(ByVal data As DataTable, ByVal name As String)
            Tables.RemoveAll(Function(t) t.TableName = name)
            data.TableName = name
            Tables.Add(data)
        End Sub

        Public Function Prepare() As Boolean
            Dim sb As New StringBuilder
            Dim pg = TryCast(Pages(0), ReportPage)
            sb.AppendLine("【打印输出（FastReport 替代品生成的文本清单）】")
            sb.AppendLine(Title)
            sb.AppendLine("打印格式: " & Path.GetFileName(FileName))
            sb.AppendLine("打印机: " & PrintSettings.Printer & "    份数: " & PrintSettings.Copies)
            If pg IsNot Nothing Then sb.AppendLine("纸张: " & pg.PaperWidth & " x " & pg.PaperHeight & IIf(pg.Landscape, " 横向", " 纵向").ToString)
            For Each t In Tables
                sb.AppendLine()
                sb.AppendLine("== " & t.TableName & " ==")
                Dim cols = (From c As DataColumn In t.Columns Select c.ColumnName).ToArray
                If t.Rows.Count = 1 Then
                    For Each c In cols
                        sb.AppendLine(c & ": " & Convert.ToString(t.Rows(0)(c)))
                    Next
                Else
                    sb.AppendLine(String.Join(vbTab, cols))
                    For Each r As DataRow In t.Rows
                        sb.AppendLine(String.Join(vbTab, (From c In cols Select Convert.ToString(r(c))).ToArray))
                    Next
                End If
            Next
            PreparedText = sb.ToString
            Return True
        End Function

        Private Sub Write_Listing(ByVal fn As String)
            Prepare()
            Directory.CreateDirectory(Path.GetDirectoryName(fn))
            File.WriteAllText(fn, PreparedText, Encoding.UTF8)
        End Sub

        Private Function Print_File_Name() As String
            Dim nm = Path.GetFileNameWithoutExtension(FileName)
            If nm = "" Then nm = "打印"
            Return Path.Combine(ExeDir, "打印输出", nm & "_" & Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt")
        End Function

        Public Sub Print()
            Write_Listing(Print_File_Name())
        End Sub

        Public Sub Show()
            Show(True)
        End Sub

        ''' <summary>The preview: the listing is written and shown in a read-only window.</summary>
        Public Sub Show(ByVal modal As Boolean)
            Write_Listing(Print_File_Name())
            Dim frm As New Form With {.Text = "打印预览 - " & Path.GetFileName(FileName), .Width = 800, .Height = 600, .StartPosition = FormStartPosition.CenterScreen}
            frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Text = PreparedText})
            If modal Then
                frm.ShowDialog()
                frm.Dispose()
            Else
                frm.Show()
            End If
        End Sub

        ''' <summary>There is no report designer: the layout's data is shown as the preview shows it.</summary>
        Public Sub Design()
            Show(True)
        End Sub

        Public Sub Export(ByVal export As Global.FastReport.Export.ExportBase, ByVal fileName As String)
            Prepare()
            export.Write(Me, Tables, LocalPath(fileName))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tables.Clear()
        End Sub
    End Class
End Namespace

Namespace Global.FastReport.Export
    Public MustInherit Class ExportBase
        Friend MustOverride Sub Write(ByVal rpt As Report, ByVal tables As List(Of DataTable), ByVal fileName As String)
    End Class
End Namespace

Namespace Global.FastReport.Export.OoXML
    ''' <summary>Each registered table becomes one sheet of the workbook.</summary>
    Public Class Excel2007Export
        Inherits ExportBase
        Friend Overrides Sub Write(ByVal rpt As Report, ByVal tables As List(Of DataTable), ByVal fileName As String)
            Dim wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
            For Each t In tables
                Dim sh = wb.CreateSheet(t.TableName)
                Dim hr = sh.CreateRow(0)
                For c = 0 To t.Columns.Count - 1
                    hr.CreateCell(c).SetCellValue(t.Columns(c).ColumnName)
                Next
                For r = 0 To t.Rows.Count - 1
                    Dim xr = sh.CreateRow(r + 1)
                    For c = 0 To t.Columns.Count - 1
                        xr.CreateCell(c).SetCellValue(Convert.ToString(t.Rows(r)(c)))
                    Next
                Next
            Next
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub
    End Class
End Namespace

Namespace Global.FastReport.Utils
    Public Class Res
        ''' <summary>The stand-in has no user interface text to translate.</summary>
        Public Shared Sub LoadLocale(ByVal fileName As String)
        End Sub
    End Class
End Namespace
