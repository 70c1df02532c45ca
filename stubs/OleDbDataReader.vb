' Stand-in for OLE DB / Jet over SQLite: the OleDbDataReader that the program reads its rows through.
' The rows of a query are read from SQLite at once, so that no statement stays open, and each value
' is typed as the Access column's declared type gives it (DateTime, Boolean, Decimal, Integer, String).
Imports System.Collections
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _tables As New List(Of DataTable)
        Private _index As Integer
        Private _rd As DataTableReader
        Private _affected As Integer = -1

        ' Declared Access / T-SQL column types (first word, lower case) and the .NET type read from them.
        Private Shared ReadOnly TypeTable As New Dictionary(Of String, Type) From {
            {"datetime", GetType(DateTime)}, {"date", GetType(DateTime)}, {"time", GetType(DateTime)},
            {"smalldatetime", GetType(DateTime)}, {"timestamp", GetType(DateTime)},
            {"yesno", GetType(Boolean)}, {"bit", GetType(Boolean)}, {"logical", GetType(Boolean)},
            {"bool", GetType(Boolean)}, {"boolean", GetType(Boolean)},
            {"currency", GetType(Decimal)}, {"money", GetType(Decimal)}, {"smallmoney", GetType(Decimal)},
            {"numeric", GetType(Decimal)}, {"decimal", GetType(Decimal)},
            {"double", GetType(Double)}, {"float", GetType(Double)}, {"real", GetType(Double)}, {"single", GetType(Single)},
            {"counter", GetType(Integer)}, {"autoincrement", GetType(Integer)}, {"identity", GetType(Integer)},
            {"long", GetType(Integer)}, {"int", GetType(Integer)}, {"integer", GetType(Integer)},
            {"short", GetType(Short)}, {"smallint", GetType(Short)}, {"byte", GetType(Byte)}, {"tinyint", GetType(Byte)},
            {"bigint", GetType(Long)},
            {"text", GetType(String)}, {"memo", GetType(String)}, {"ntext", GetType(String)}, {"char", GetType(String)},
            {"nchar", GetType(String)}, {"varchar", GetType(String)}, {"nvarchar", GetType(String)},
            {"string", GetType(String)}, {"longtext", GetType(String)}, {"note", GetType(String)},
            {"binary", GetType(Byte())}, {"varbinary", GetType(Byte())}, {"image", GetType(Byte())},
            {"oleobject", GetType(Byte())}, {"longbinary", GetType(Byte())}, {"blob", GetType(Byte())}}

        Friend Sub New(ByVal src As SqliteDataReader)
            Do
                If src.FieldCount > 0 Then _tables.Add(Load(src))
            Loop While src.NextResult()
            _affected = src.RecordsAffected
            src.Close()
            If _tables.Count = 0 Then _tables.Add(New DataTable)
            _rd = _tables(0).CreateDataReader()
        End Sub

        Private Shared Function DeclaredType(ByVal src As SqliteDataReader, ByVal i As Integer) As Type
            Dim decl As String = If(src.GetDataTypeName(i), "").Trim().ToLowerInvariant()
            Dim p As Integer = decl.IndexOfAny(New Char() {"("c, " "c})
            If p >= 0 Then decl = decl.Substring(0, p)
            Dim t As Type = Nothing
            If TypeTable.TryGetValue(decl, t) Then Return t
            Return Nothing
        End Function

        Private Shared Function Load(ByVal src As SqliteDataReader) As DataTable
            Dim n As Integer = src.FieldCount
            Dim types(n - 1) As Type
            Dim names(n - 1) As String
            For i As Integer = 0 To n - 1
                types(i) = DeclaredType(src, i)
                names(i) = src.GetName(i)
                If names(i) = "" Then names(i) = "Expr" & (1000 + i).ToString()
                For k As Integer = 0 To i - 1
                    ' The real reader returns repeated column names as they stand. Here they get
                    ' their ordinal appended, because a DataTable cannot hold two columns of one
                    ' name, compared case-insensitively. A second ID at ordinal 3 reads as ID_3,
                    ' so GetName and lookups by name differ.
                    If String.Equals(names(k), names(i), StringComparison.OrdinalIgnoreCase) Then names(i) &= "_" & i.ToString() : Exit For
                Next
            Next
            Dim rows As New List(Of Object())
            While src.Read()
                Dim vals(n - 1) As Object
                For i As Integer = 0 To n - 1
                    vals(i) = ReadValue(src, i, types(i))
                Next
                rows.Add(vals)
            End While
            Dim dt As New DataTable
            For i As Integer = 0 To n - 1
                ' A column with no declared type gets its type from its rows, not from the query
                ' as in the real provider. Long and Double values become Decimal. Mixed types, or
                ' a Decimal overflow, give Object. Text that is all in the stored date form
                ' becomes DateTime. A column of only Nulls becomes Object.
                If types(i) Is Nothing Then types(i) = ValueType(rows, i)
                dt.Columns.Add(names(i), types(i))
            Next
            dt.BeginLoadData()
            For Each r As Object() In rows
                dt.LoadDataRow(r, True)
            Next
            dt.EndLoadData()
            Return dt
        End Function

        ' A column without a declared type (an expression) takes the type its values share: numbers read
        ' as Decimal, as Jet gives sums over its currency and decimal columns.
        Private Shared Function ValueType(ByVal rows As List(Of Object()), ByVal i As Integer) As Type
            Dim t As Type = Nothing
            For Each r As Object() In rows
                If r(i) Is DBNull.Value Then Continue For
                Dim vt As Type = r(i).GetType()
                If vt Is GetType(Long) OrElse vt Is GetType(Double) Then vt = GetType(Decimal)
                If t Is Nothing OrElse t Is vt Then
                    t = vt
                Else
                    Return GetType(Object)
                End If
            Next
            If t Is GetType(Decimal) Then
                Try
                    For Each r As Object() In rows
                        If r(i) IsNot DBNull.Value Then r(i) = Convert.ToDecimal(r(i))
                    Next
                Catch ex As OverflowException
                    Return GetType(Object)
                End Try
            End If
            If t Is GetType(String) Then
                ' Text in the one form this engine keeps dates in (an expression over a date column) reads as dates.
                For Each r As Object() In rows
                    If r(i) IsNot DBNull.Value AndAlso Not StoredDate.IsMatch(CStr(r(i))) Then Return t
                Next
                For Each r As Object() In rows
                    If r(i) IsNot DBNull.Value Then r(i) = DateTime.ParseExact(CStr(r(i)), JetSql.DateFormat, CultureInfo.InvariantCulture)
                Next
                Return GetType(DateTime)
            End If
            Return If(t, GetType(Object))
        End Function
        Private Shared ReadOnly StoredDate As New Text.RegularExpressions.Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$")

        Private Shared Function ReadValue(ByVal src As SqliteDataReader, ByVal i As Integer, ByVal t As Type) As Object
            If src.IsDBNull(i) Then Return DBNull.Value
            If t Is GetType(DateTime) Then
                Dim d As DateTime
                If JetSql.ParseDate(src.GetString(i), d) Then Return d
                Return DBNull.Value
            End If
            Dim v As Object
            Try
                v = src.GetValue(i)
            Catch ex As Exception
                v = src.GetString(i)
            End Try
            If t Is Nothing OrElse v Is DBNull.Value OrElse t.IsInstanceOfType(v) Then Return v
            Try
                If t Is GetType(Boolean) AndAlso TypeOf v Is String Then
                    Dim s As String = CStr(v).Trim()
                    Return s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse (IsNumeric(s) AndAlso Val(s) <> 0)
                End If
                Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return If(t Is GetType(String), CObj(v.ToString()), DBNull.Value)
            End Try
        End Function

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _tables(_index).Rows.Count > 0
            End Get
        End Property
        Public Overrides Function Read() As Boolean
            Return _rd.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            If _index + 1 >= _tables.Count Then Return False
            _index += 1
            _rd = _tables(_index).CreateDataReader()
            Return True
        End Function
        Public Overrides Sub Close()
            _rd.Close()
        End Sub
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _rd.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _affected
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _rd.FieldCount
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return _rd(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return _rd(name)
            End Get
        End Property
        Public Overrides Function GetSchemaTable() As DataTable
            Return _rd.GetSchemaTable()
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _rd.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return _rd.GetOrdinal(name)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return _rd.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return _rd.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return _rd.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return _rd.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _rd.IsDBNull(ordinal)
        End Function
        ''' <summary>
        ''' These typed getters convert with Convert instead of requiring the column's own type. So
        ''' GetInt32 on a Decimal 3.6 returns 4, and GetString on a Null returns an empty string.
        ''' The real reader throws InvalidCastException in both cases.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(_rd(ordinal))
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(_rd(ordinal))
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _rd.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(_rd(ordinal))
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _rd.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(_rd(ordinal))
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(_rd(ordinal))
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(_rd(ordinal))
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(_rd(ordinal))
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _rd.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(_rd(ordinal))
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(_rd(ordinal))
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(_rd(ordinal))
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(_rd(ordinal))
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return CType(_rd, IEnumerable).GetEnumerator()
        End Function
    End Class

End Namespace
