''' <summary>
''' The SQL Server database types ("sqlserver", and "SQLExpress"/"mdf" with an attached file). MyDB.OpenDb
''' hands it a SQL Server connection string; the work, T-SQL included, runs as DBOleDB does it for the
''' non-Access types (dates between quotes, True/False as 1/0), over the same OleDbConnection.
''' </summary>
Public Class DBSqlServer
    Inherits DBOleDB
    Implements DBInterface

    Public Sub New(ByVal strConn As String, ByVal DbType As String)
        MyBase.New(strConn, DbType)
    End Sub
End Class
