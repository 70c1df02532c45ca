' Stand-in for OLE DB / Jet over SQLite: OleDbCommand, OleDbParameter(Collection), OleDbType and
' OleDbDataAdapter. A command's text goes through JetSql.Translate; parameters bind by position, as
' OLE DB binds them ("?" or "@name" alike). Dates are kept as 'yyyy-MM-dd HH:mm:ss' text.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        [Decimal] = 14
        BigInt = 20
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBTimeStamp = 135
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

    Public Class OleDbParameter
        Public Property ParameterName As String = ""
        Public Property OleDbType As OleDbType = OleDbType.VarWChar
        Public Property Value As Object

        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub
        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal p As OleDbParameter) As OleDbParameter
            MyBase.Add(p)
            Return p
        End Function
        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function
        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' CommandType is never read: the text always runs as SQL, unlike the real command's
        ''' StoredProcedure and TableDirect modes.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub
        Public Sub New(ByVal cmdText As String, ByVal conn As OleDbConnection)
            CommandText = cmdText
            Connection = conn
        End Sub
        Public Sub New(ByVal cmdText As String, ByVal conn As OleDbConnection, ByVal tx As OleDbTransaction)
            Me.New(cmdText, conn)
            Transaction = tx
        End Sub

        ' The SQLite command for this text, or Nothing when SQLite has nothing to do.
        Private Function Prepare() As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim sql As String = JetSql.Translate(CommandText)
            If sql Is Nothing Then Return Nothing
            Dim c As SqliteCommand = Connection.Sqlite.CreateCommand()
            c.CommandText = sql
            c.CommandTimeout = CommandTimeout
            ' A command with no Transaction set still runs here, where the real OleDbCommand
            ' throws if its connection has a pending transaction that the command does not name.
            If Transaction IsNot Nothing Then c.Transaction = Transaction.Sqlite
            For Each p As OleDbParameter In Parameters
                ' Only the values bind, in list order. OleDbType is dropped, so SQLite keeps each
                ' value's own type instead of the conversion to the declared type that the real
                ' provider makes.
                c.Parameters.Add(New SqliteParameter With {.Value = ToSqlite(p.Value)})
            Next
            Return c
        End Function

        Private Shared Function ToSqlite(ByVal v As Object) As Object
            If v Is Nothing Then Return DBNull.Value
            If TypeOf v Is DateTime Then Return CDate(v).ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
            If TypeOf v Is Decimal Then Return CDbl(v)
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            Return v
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = Prepare()
                If c Is Nothing Then Return 0
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim c As SqliteCommand = Prepare()
            If c Is Nothing Then c = Connection.Sqlite.CreateCommand() : c.CommandText = "select 0 where 0"
            Using c
                Return New OleDbDataReader(c.ExecuteReader())
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using r As OleDbDataReader = ExecuteReader()
                If r.FieldCount = 0 OrElse Not r.Read() Then Return Nothing
                Return r.GetValue(0)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub
        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(ByVal selectCommandText As String, ByVal conn As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, conn)
        End Sub

        Public Function Fill(ByVal ds As DataSet) As Integer
            Dim dt As DataTable = If(ds.Tables.Contains("Table"), ds.Tables("Table"), ds.Tables.Add("Table"))
            Return Fill(dt)
        End Function

        Public Function Fill(ByVal dt As DataTable) As Integer
            Dim n As Integer = dt.Rows.Count
            ' The real Fill opens a closed connection and closes it again afterwards. This one
            ' throws through ExecuteReader when the connection is closed.
            Using r As OleDbDataReader = SelectCommand.ExecuteReader()
                dt.Load(r)
            End Using
            Return dt.Rows.Count - n
        End Function
    End Class

End Namespace
