' Stand-in for OLE DB / Jet over SQLite: OleDbConnection and OleDbTransaction.
' "Data Source=x.mdb" (Jet) opens the SQLite file of that name (backslashes turned into '/', relative
' to the current directory). A SQL Server string (Provider=SQLOLEDB..., Initial Catalog=X, or
' AttachDbFilename=X for SQLExpress) is served by
' the SQLite file X (X.mdf when X has no extension) in the program's folder; as a server set up for the
' program, it holds a missing catalog as a copy of the program's empty database (kcdb_emp.mdb beside it).
' The password is not used.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private Shared ReadOnly Pool As New Dictionary(Of String, KeyValuePair(Of SqliteConnection, Integer))
        Private Shared ReadOnly Active As New Dictionary(Of String, OleDbTransaction)
        Private _connStr As String = ""
        Private _key As String
        Private _tx As OleDbTransaction
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub
        Public Sub New(ByVal connectionString As String)
            _connStr = connectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return _connStr
            End Get
            Set(ByVal value As String)
                _connStr = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite IsNot Nothing AndAlso Sqlite.State = ConnectionState.Open Then Return ConnectionState.Open
                Return ConnectionState.Closed
            End Get
        End Property

        ''' <summary>The SQLite file that a connection string names.</summary>
        Public Shared Function FileOf(ByVal connectionString As String) As String
            Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each part As String In connectionString.Split(";"c)
                Dim p As Integer = part.IndexOf("="c)
                If p > 0 Then keys(part.Substring(0, p).Trim()) = part.Substring(p + 1).Trim().Trim("'"c, """"c)
            Next
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim file As String = Nothing
            If keys.TryGetValue("Initial Catalog", file) OrElse keys.TryGetValue("AttachDbFilename", file) Then
                file = file.Replace("|DataDirectory|", baseDir)
                If Path.GetExtension(file) = "" Then file &= ".mdf"
                file = Path.Combine(baseDir, file.Replace("\"c, "/"c))
            ElseIf keys.TryGetValue("Data Source", file) Then
                file = file.Replace("|DataDirectory|", baseDir)
            Else
                Throw New ArgumentException("No Data Source in the connection string.")
            End If
            Return file.Replace("\"c, "/"c)
        End Function

        Public Sub Open()
            If State = ConnectionState.Open Then Return
            Dim file As String = FileOf(_connStr)
            Dim empty As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "kcdb_emp.mdb")
            If Not IO.File.Exists(file) AndAlso (_connStr.IndexOf("Initial Catalog", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _connStr.IndexOf("AttachDbFilename", StringComparison.OrdinalIgnoreCase) >= 0) AndAlso IO.File.Exists(empty) Then
                IO.File.Copy(empty, file)
            End If
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            JetSql.RegisterFunctions()
            _key = Path.GetFullPath(file)
            SyncLock Pool
                ' Connections to one file share one SQLite connection, so that a write through a second
                ' connection goes on while the first holds a transaction, as Jet's record locks let it.
                If Not Pool.ContainsKey(_key) Then
                    Dim c As New SqliteConnection("Data Source=" & file & ";Version=3")
                    c.Open()
                    Using cmd As SqliteCommand = c.CreateCommand()
                        cmd.CommandText = "PRAGMA busy_timeout=5000"
                        cmd.ExecuteNonQuery()
                    End Using
                    Pool(_key) = New KeyValuePair(Of SqliteConnection, Integer)(c, 0)
                End If
                Sqlite = Pool(_key).Key
                Pool(_key) = New KeyValuePair(Of SqliteConnection, Integer)(Sqlite, Pool(_key).Value + 1)
            End SyncLock
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Return
            If _tx IsNot Nothing AndAlso Not _tx.Done Then _tx.Rollback()
            _tx = Nothing
            SyncLock Pool
                Dim n As Integer = Pool(_key).Value - 1
                If n = 0 Then
                    Pool.Remove(_key)
                    Active.Remove(_key)
                    Sqlite.Close()
                    Sqlite.Dispose()
                Else
                    Pool(_key) = New KeyValuePair(Of SqliteConnection, Integer)(Sqlite, n)
                End If
            End SyncLock
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            SyncLock Pool
                ' One transaction at a time on a file, as SQLite's own write lock allows.
                Dim cur As OleDbTransaction = Nothing
                If Active.TryGetValue(_key, cur) AndAlso Not cur.Done Then Throw New InvalidOperationException("The database is locked by another transaction.")
                _tx = New OleDbTransaction(Me, Sqlite.BeginTransaction())
                Active(_key) = _tx
            End SyncLock
            Return _tx
        End Function

        ''' <summary>GetSchema("tables"): one row a user table, with TABLE_NAME and TABLE_TYPE.</summary>
        Public Function GetSchema(ByVal collectionName As String, ByVal restrictionValues() As String) As DataTable
            Dim dt As New DataTable(collectionName)
            dt.Columns.Add("TABLE_NAME", GetType(String))
            dt.Columns.Add("TABLE_TYPE", GetType(String))
            Using c As SqliteCommand = Sqlite.CreateCommand()
                c.CommandText = "select name from sqlite_master where type='table' and name not like 'sqlite\_%' escape '\' order by name"
                Using r As SqliteDataReader = c.ExecuteReader()
                    While r.Read()
                        dt.Rows.Add(r.GetString(0), "TABLE")
                    End While
                End Using
            End Using
            Return dt
        End Function
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Private ReadOnly _conn As OleDbConnection
        Friend Sqlite As SqliteTransaction
        Friend Done As Boolean

        Friend Sub New(ByVal conn As OleDbConnection, ByVal tx As SqliteTransaction)
            _conn = conn
            Sqlite = tx
        End Sub

        Public ReadOnly Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
        End Property

        Public Sub Commit()
            Sqlite.Commit()
            Done = True
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
            Done = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

End Namespace
