' Stand-in for OLE DB / Jet over SQLite: turns the Jet (Access) and T-SQL text that the program sends
' into SQLite's dialect, and registers the functions that this SQL calls and SQLite lacks.
' Only the constructs the program's own SQL uses are translated.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class JetSql
        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant
        Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

        ' Rules over the SQL text outside literals and [names] (literals stand as \u0001n\u0002 meanwhile).
        Private Shared ReadOnly Rules As String(,) = {
            {"^\s*delete\s+(?:\w+\.)?\*\s*from\b", "delete from"},
            {"\bisnull\s*\(", "jet_isnull("},
            {"\bunion(\s+all)?\s*\(\s*select\b", "union$1 select * from (select"},
            {"/", "*1.0/"},
            {"@\w+", "?"}}
        Private Shared ReadOnly AutoNumber As New Regex("((?:\u0001\d+\u0002|\w+)\s+)(?:int\s+)?\b(?:identity|autoincrement|counter)\b(?:\s*\(\s*\d+\s*,\s*\d+\s*\))?(?:\s+not\s+null|\s+null)?(?:\s+primary\s+key)?", Opt)
        Private Shared ReadOnly TopN As New Regex("\bselect(\s+distinct)?\s+top\s+(\d+)\s", Opt)
        Private Shared ReadOnly QuotedDate As New Regex("^\d{4}[-/]\d{1,2}[-/]\d{1,2}(\s+\d{1,2}:\d{1,2}(:\d{1,2}(\.\d+)?)?)?$")
        Private Shared Registered As Boolean

        ''' <summary>SQLite text for one Jet / T-SQL statement, or Nothing when SQLite has nothing to do (ALTER COLUMN: SQLite columns take any value).</summary>
        Public Shared Function Translate(ByVal sql As String) As String
            Dim lits As New List(Of String)
            Dim code As String = Extract(sql.Trim().TrimEnd(";"c), lits)
            If Regex.IsMatch(code, "^\s*alter\s+table\b.*\balter\s+column\b", Opt) Then Return Nothing
            For i As Integer = 0 To Rules.GetUpperBound(0)
                code = Regex.Replace(code, Rules(i, 0), Rules(i, 1), Opt)
            Next
            If Regex.IsMatch(code, "^\s*(create|alter)\s+table\b", Opt) Then
                code = AutoNumber.Replace(code, "$1integer primary key autoincrement")
            End If
            code = MoveTop(code)
            Return Regex.Replace(code, "\u0001(\d+)\u0002", Function(m) lits(CInt(m.Groups(1).Value)))
        End Function

        ' "select top n ..." becomes "select ... limit n" at the end of that select (its closing bracket or the end).
        Private Shared Function MoveTop(ByVal code As String) As String
            Dim m As Match = TopN.Match(code)
            While m.Success
                Dim depth As Integer = 0, e As Integer = m.Index + m.Length
                While e < code.Length
                    If code(e) = "("c Then depth += 1
                    If code(e) = ")"c Then
                        If depth = 0 Then Exit While
                        depth -= 1
                    End If
                    e += 1
                End While
                code = code.Substring(0, e) & " limit " & m.Groups(2).Value & " " & code.Substring(e)
                code = code.Substring(0, m.Index) & "select" & m.Groups(1).Value & " " & code.Substring(m.Index + m.Length)
                m = TopN.Match(code)
            End While
            Return code
        End Function

        ' Lifts out 'strings', "strings", [names] and #dates# so that the rules see only SQL words.
        Private Shared Function Extract(ByVal sql As String, ByVal lits As List(Of String)) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim lit As String = Nothing, j As Integer = -1
                If c = "'"c OrElse c = """"c Then
                    j = i + 1
                    While j < sql.Length
                        If sql(j) = c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = c Then j += 1 Else Exit While
                        End If
                        j += 1
                    End While
                    j = Math.Min(j, sql.Length - 1)
                    lit = sql.Substring(i, j - i + 1)
                    If c = "'"c AndAlso QuotedDate.IsMatch(lit.Trim("'"c)) Then lit = DateLiteral(lit.Trim("'"c), lit)
                ElseIf c = "["c Then
                    j = sql.IndexOf("]"c, i)
                    If j > 0 Then lit = sql.Substring(i, j - i + 1)
                ElseIf c = "#"c Then
                    j = sql.IndexOf("#"c, i + 1)
                    If j > 0 Then lit = DateLiteral(sql.Substring(i + 1, j - i - 1), Nothing)
                End If
                If lit Is Nothing Then
                    sb.Append(c)
                    i += 1
                Else
                    sb.Append(ChrW(1)).Append(lits.Count).Append(ChrW(2))
                    lits.Add(lit)
                    i = j + 1
                End If
            End While
            Return sb.ToString()
        End Function

        ' '2024-01-05 10:00:00': the one text form in which this engine keeps dates, so they compare in order.
        Private Shared Function DateLiteral(ByVal text As String, ByVal fallback As String) As String
            Dim d As DateTime
            If Not ParseDate(text, d) Then Return fallback
            Return "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
        End Function

        Private Shared ReadOnly Formats As String() = {"yyyy-M-d H:m:s", "yyyy-M-d H:m", "yyyy-M-d", "yyyy/M/d H:m:s", "yyyy/M/d H:m", "yyyy/M/d",
            "yyyy-M-d H:m:s.FFFFFFF", "yyyy-M-dTH:m:s", "M/d/yyyy H:m:s", "M/d/yyyy h:m:s tt", "M/d/yyyy"}

        Public Shared Function ParseDate(ByVal text As String, ByRef d As DateTime) As Boolean
            text = text.Trim()
            If DateTime.TryParseExact(text, Formats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Return DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) OrElse
                DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function

        ''' <summary>Registers the functions once, before the first connection opens.</summary>
        Public Shared Sub RegisterFunctions()
            If Registered Then Return
            Registered = True
            SqliteFunction.RegisterFunction(GetType(JetIsNull))
        End Sub
    End Class

    ' IsNull(x) of Jet (True when x is Null) and ISNULL(x, y) of T-SQL (y when x is Null).
    <SqliteFunction(Name:="jet_isnull", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class JetIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim isNull As Boolean = args.Length = 0 OrElse args(0) Is Nothing OrElse TypeOf args(0) Is DBNull
            If args.Length < 2 Then Return If(isNull, 1, 0)
            Return If(isNull, args(1), args(0))
        End Function
    End Class

End Namespace
