' MyDB picks a backend from a type string, builds the matching connection string and forwards
' every query, transaction and schema call to that backend through DBInterface. DBOleDB is the
' OleDb backend: it keeps one open connection, one current command and an optional transaction.
' Each SQL text first goes through Proc_DateSqlStr, so callers can write ### as a date delimiter
' and True/False as literals on any engine. Callers must call OpenDb before any other member, and
' BeginTransaction before Commit or Rollback has any effect.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Public Class MyDB
    Private sDbType As String
    Private sConnString As String
    ''' <summary>
    ''' Backend chosen by OpenDb; stays Nothing until OpenDb succeeds, and only Close checks for
    ''' that.
    ''' </summary>
    Private odb As DBInterface

    Public ReadOnly Property DbType As String
        Get
            Return sDbType
        End Get
    End Property

    Public ReadOnly Property ConnString As String
        Get
            Return sConnString
        End Get
    End Property

    ''' <summary>
    ''' Returns False only when the Excel provider fails to open. An unknown type string matches no
    ''' Case, leaves odb unchanged and still returns True. Case matching is exact, so "Access" is
    ''' not "access".
    ''' </summary>
    Public Function OpenDb(ByVal DBType As String, ByVal DBName As String, ByVal DBUser As String, ByVal DBPwd As String, ByVal DBServer As String) As Boolean
        sDbType = DBType
        Select Case sDbType
            Case "access" 'access
                sConnString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}", DBName)
                ' The password is written followed by a trailing semicolon, so the string ends in
                ' "Database Password=<DBPwd>;". DBUser is ignored here and the user is always
                ' admin.
                sConnString &= String.Format(";User ID=admin;Jet OLEDB:Database Password={0}", DBPwd & ";")

                odb = New DBOleDB(sConnString, sDbType)

        Case "sqlserveroledb" 'sqlserveroledb
                sConnString = "Provider=SQLOLEDB;"
                sConnString &= "Data Source=" & DBServer & ";"
                sConnString &= "User ID=" & DBUser & ";"
                sConnString &= "Initial Catalog=" & DBName & ";"
                sConnString &= "connect Timeout=" & MyVal.Mdl_全局常量.TimeOut_Connect.ToString & ";"
                ' The password key is left out entirely when DBPwd is empty, so the provider sees
                ' no password rather than a blank one.
                If DBPwd <> "" Then sConnString &= "password=" & DBPwd
                odb = New DBOleDB(sConnString, sDbType)
        Case "sqlserver" 'sqlserver
            sConnString = String.Format("Provider=SQLOLEDB.1;Data Source={0};UID={1};PWD={2};Initial Catalog={3};connect Timeout=" & MyVal.Mdl_全局常量.TimeOut_Connect.ToString & ";", DBServer, DBUser, DBPwd, DBName)
            odb = New DBSqlServer(sConnString, sDbType)
        Case "SQLExpress", "mdf" 'SQLExpress
            ' Uses Windows authentication and attaches the file DBName from the application's
            ' |DataDirectory|, so DBUser and DBPwd are not used in this branch.
            sConnString = String.Format("Server={0};AttachDbFilename=|DataDirectory|\{1};Integrated Security=SSPI;connect Timeout=" & MyVal.Mdl_全局常量.TimeOut_Connect.ToString & ";", DBServer, DBName)
            odb = New DBSqlServer(sConnString, sDbType)
        Case "Excel" 'Excel
            ' Only this branch catches constructor failures, because the DBOleDB constructor opens
            ' the connection. Failures in the other branches propagate to the caller.
            Try
                sConnString = String.Format("Provider=Microsoft.Ace.OleDb.12.0;Data Source='{0}';Extended Properties=Excel 12.0;", DBName)
                odb = New DBOleDB(sConnString, sDbType)
            Catch ex As Exception
                odb = Nothing
                If MessageBox.Show("不能打开excel文件,可能是您没有正确安装office，您现在要安装吗？" & vbCrLf & vbCrLf & "请在安装后再重新操作！", "安装", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    MyProg.Mdl_公共子程序.Install_AccessDatabaseEngine()
                End If
                Return False
            End Try
    End Select

    Return True
    End Function

    ''' <summary>
    ''' Delegates directly to the backend, so OpenDb must have set odb first or this throws.
    ''' </summary>
    Public Sub BeginTransaction()
        odb.BeginTransaction()
    End Sub
    Public Sub Rollback()
        odb.Rollback()
    End Sub
    Public Sub Commit()
        odb.Commit()
    End Sub
#Region "Run Sql"
    ''' <summary>
    ''' The reader comes back open on the backend's connection, and the caller is responsible for
    ''' closing it.
    ''' </summary>
    Public Sub RunSql(ByVal sql As String, ByRef Reader As IDataReader)
        odb.RunSql(sql, Reader)
    End Sub
    Public Sub RunSql(ByVal sql As String, ByRef pds As DataSet)
        odb.RunSql(sql, pds)
    End Sub
    Public Sub RunSql(ByVal sql As String, ByRef RowNum As Integer)
        odb.RunSql(sql, RowNum)
    End Sub
    Public Sub RunSql(ByVal sql As String)
        odb.RunSql(sql)
    End Sub
    Public Function GetOneData(ByVal sql As String) As Object
        Return odb.GetOneData(sql)
    End Function
#End Region

    ''' <summary>
    ''' Safe to call before OpenDb or twice, because odb is checked and the backend clears its own
    ''' connection.
    ''' </summary>
    Public Sub Close()
        If IsNothing(odb) = False Then
            odb.Close()
        End If
    End Sub

    '确定表是否存在
    Public Function DB_Table_Check_exist(ByVal TabName As String) As Boolean
        Return odb.DB_Table_Check_exist(TabName)
    End Function
    '增加表
    Public Function DB_Table_add(ByVal TabName As String, ByVal Field_name() As String, ByVal Field_type() As String) As Boolean
        Return odb.DB_Table_add(TabName, Field_name, Field_type)
    End Function
    '删除表
    Public Function DB_Table_del(ByVal TabName As String) As Boolean
        Return odb.DB_Table_del(TabName)
    End Function
    '确定字段是否存在
    Public Function DB_Field_Check_exist(ByVal TabName As String, ByVal Field_name As String)
        Return odb.DB_Field_Check_exist(TabName, Field_name)
    End Function
    '增加字段
    Public Function DB_field_add(ByVal TabName As String, ByVal Field_name As String, ByVal Field_type As String)
        Return odb.DB_field_add(TabName, Field_name, Field_type)
    End Function
    '删除字段
    Public Function DB_field_del(ByVal TabName As String, ByVal Field_name As String)
        Return odb.DB_field_del(TabName, Field_name)
    End Function
    ''' <summary>
    ''' Hands out the backend's live connection, not a copy, so closing it also affects this
    ''' wrapper.
    ''' </summary>
    Public Function Get_Oledb(ByRef Cn As OleDbConnection) As Boolean
        Return odb.Get_Oledb(Cn)
    End Function

    Public Function DB_Ret_ALL_TableName(ByRef TAbleName() As String) As Boolean
        Return odb.DB_Ret_ALL_TableName(TAbleName)
    End Function


    ''' <summary>
    ''' Exercises the schema helpers against a fixed Access file. A missing table is created, and an
    ''' existing one has a field dropped and re-added.
    ''' </summary>
    Private Sub Button5_Click()
        Dim mdb As New MyDB
        mdb.OpenDb("access", "D:\soft_code\大洋超市收银系统\大洋超市收银系统\bin\Debug\kcsys.mdb", "admin", MyRunTimes.Mdl_加密.Mdb_Pass, "")
        Dim TabName As String = "testtable2"
        Dim sFieldName() As String
        Dim sFieldType() As String
        If mdb.DB_Table_Check_exist(TabName) = False Then
            MessageBox.Show(" no table")

            ' Arrays are filled from index 1 upward. Index 0 later holds the field count as text,
            ' which is the convention DB_Table_add reads. After ten fields, i is 10 and
            ' sFieldName(0) is "10".
            Dim i As Integer = 0
            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "文本_default"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "nvarchar(255) NULL default sss"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "文本"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "nvarchar(255) NULL"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "小数点_default"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "numeric(20,6) default 44"


            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "小数点"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "numeric(20,6) "

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "备注_default"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "ntext NULL default sss"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "备注"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "ntext null"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "日期时间_default"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "datetime  default '2012-11-19'"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "日期时间"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "datetime "

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "整数_default"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "int default 0"

            i += 1
            ReDim Preserve sFieldName(i)
            sFieldName(i) = "整数"
            ReDim Preserve sFieldType(i)
            sFieldType(i) = "int "


            '第0个元素记录有效元素数
            sFieldName(0) = i.ToString

            mdb.DB_Table_add(TabName, sFieldName, sFieldType)
            MessageBox.Show(" table creat ok !")
        Else
            MessageBox.Show(" have table")

            Dim FieldName As String = "备注_default"

            If mdb.DB_Field_Check_exist(TabName, FieldName) = False Then
                MessageBox.Show(FieldName & " no exist !")
            Else
                'test del field
                mdb.DB_field_del(TabName, FieldName)
                MessageBox.Show(FieldName & " del ok!")
                mdb.DB_field_add(TabName, FieldName, "text null default deftext")
                MessageBox.Show(FieldName & " add ok!")
            End If
        End If
    End Sub
End Class

''' <summary>
''' Implements DBInterface over an OleDbConnection that is opened in the constructor and reopened on
''' demand by Open.
''' </summary>
Public Class DBOleDB
    Implements DBInterface

    Private _DBConn As OleDbConnection
    ''' <summary>
    ''' _Adapter and _DBCmd are replaced on every call, so only the most recent command is held.
    ''' </summary>
    Private _Adapter As OleDbDataAdapter
    Private _DBCmd As OleDbCommand
    ''' <summary>
    ''' When not Nothing, every command built by the RunSql overloads and GetOneData is enlisted in
    ''' this transaction.
    ''' </summary>
    Private _DBTrans As OleDbTransaction
    ''' <summary>
    ''' Copy of the type string that OpenDb passed in. Proc_DateSqlStr uses it to choose the Access
    ''' or non-Access rewriting.
    ''' </summary>
    Private sDbType As String

    Public Sub New(ByVal strConn As String, ByVal DbType As String)
        Try
            sDbType = DbType
            _DBConn = New OleDbConnection(strConn)

            ' The connection is opened immediately, so a bad connection string fails here and the
            ' exception is rethrown to OpenDb.
            _DBConn.Open()

            _DBTrans = Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reopens a connection that was closed but not released. After Close sets _DBConn to Nothing,
    ''' this does nothing.
    ''' </summary>
    Private Sub Open()
        If _DBConn IsNot Nothing Then
            If _DBConn.State <> ConnectionState.Open Then
                _DBConn.Open()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting _DBConn to Nothing makes the instance unusable afterwards, since Open cannot
    ''' recreate it.
    ''' </summary>
    Public Sub Close() Implements DBInterface.Close
        If _DBConn IsNot Nothing Then
            If _DBConn.State = ConnectionState.Open Then
                _DBConn.Close()
            End If
            _DBConn = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Rewrites SQL before every execution. For Access, "where d=###X###" becomes "where d=#X#"; on
    ''' other engines it becomes "where d='X'". If "0.###" appears anywhere in the text, no ### is
    ''' replaced at all, which keeps number format patterns intact.
    ''' </summary>
    Private Function Proc_DateSqlStr(ByVal SqlStr As String) As String
        Dim RetStr As String

        If sDbType = "access" Then
            If SqlStr.IndexOf("0.###") >= 0 Then
                RetStr = SqlStr
            Else
                RetStr = SqlStr.Replace("###", "#")
            End If

        Else
            ' True, true, False and false become 1 and 0 only as whole words outside quoted text
            ' and bracketed or double-quoted names.
            If SqlStr.IndexOf("0.###") >= 0 Then
                RetStr = SqlStr
            Else
                RetStr = SqlStr.Replace("###", "'")
            End If
            ' Runs only on non-Access engines, after the ### replacement, so literals produced by
            ' that step are also protected.
            RetStr = Replace_BoolWords(RetStr)
        End If
        ' Applied for every engine, so "delete * from t" becomes "delete from t".
        RetStr = RetStr.Replace("delete * ", "delete ")

        Return RetStr
    End Function

    Private Shared Function Replace_BoolWords(ByVal SqlStr As String) As String
        ' The regex scans left to right, so a whole quoted literal, double-quoted name or
        ' bracketed name is consumed as one match and returned unchanged. Only bare words reach
        ' the 1/0 branch. "a=True and b='True'" becomes "a=1 and b='True'". Only these four
        ' spellings match, so TRUE stays as written.
        Return Regex.Replace(SqlStr, "'(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|\b(?:True|true|False|false)\b",
            Function(m As Match) If(m.Value.StartsWith("'") OrElse m.Value.StartsWith("""") OrElse m.Value.StartsWith("["),
                m.Value, If(m.Value.StartsWith("T") OrElse m.Value.StartsWith("t"), "1", "0")))
    End Function

#Region "Run Sql"

    ''' <summary>
    ''' Each RunSql overload follows the same pattern: rewrite the SQL, ensure the connection is
    ''' open, build a fresh command with the shared timeout, and attach the current transaction.
    ''' </summary>
    Public Sub RunSql(ByVal sql As String, ByRef Reader As System.Data.IDataReader) Implements DBInterface.RunSql

        Try
            sql = Proc_DateSqlStr(sql)

            Open()
            _DBCmd = New OleDbCommand
            _DBCmd.CommandText = sql
            _DBCmd.Connection = _DBConn
            _DBCmd.CommandTimeout = MyVal.Mdl_全局常量.TimeOut_CommandTimeout
            If _DBTrans IsNot Nothing Then
                _DBCmd.Transaction = _DBTrans
            End If
            Console.WriteLine("开始 " & Now.ToString(Mdl_全局变量.OC_format_DateTime) & vbCr & sql)

            ' The reader stays tied to _DBConn, so other commands on this connection may fail
            ' until the caller closes it.
            Reader = _DBCmd.ExecuteReader()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub RunSql(ByVal sql As String, ByRef pds As DataSet) Implements DBInterface.RunSql
        Try
            sql = Proc_DateSqlStr(sql)

            Open()
            pds = New DataSet
            _Adapter = New OleDbDataAdapter
            _DBCmd = New OleDbCommand
            _DBCmd.CommandText = sql
            _DBCmd.Connection = _DBConn
            _DBCmd.CommandTimeout = lanrinia.MyVal.Mdl_全局常量.TimeOut_CommandTimeout
            If _DBTrans IsNot Nothing Then
                _DBCmd.Transaction = _DBTrans
            End If
            _Adapter.SelectCommand = _DBCmd

            ' Fill creates one table per result set in the new DataSet. The caller's reference is
            ' replaced even when the query returns no rows.
            _Adapter.Fill(pds)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub RunSql(ByVal sql As String, ByRef RowNum As Integer) Implements DBInterface.RunSql
        Try
            sql = Proc_DateSqlStr(sql)

            ' Reset before execution, so a failure rethrown from this method leaves RowNum at 0.
            RowNum = 0

            Open()
            _DBCmd = New OleDbCommand
            _DBCmd.CommandText = sql
            _DBCmd.Connection = _DBConn
            _DBCmd.CommandTimeout = lanrinia.MyVal.Mdl_全局常量.TimeOut_CommandTimeout
            If _DBTrans IsNot Nothing Then
                _DBCmd.Transaction = _DBTrans
            End If
            Console.WriteLine(sql)
            RowNum = _DBCmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub RunSql(ByVal sql As String) Implements DBInterface.RunSql
        Try
            sql = Proc_DateSqlStr(sql)

            Open()
            _DBCmd = New OleDbCommand
            _DBCmd.CommandText = sql
            _DBCmd.Connection = _DBConn
            _DBCmd.CommandTimeout = lanrinia.MyVal.Mdl_全局常量.TimeOut_CommandTimeout
            If _DBTrans IsNot Nothing Then
                _DBCmd.Transaction = _DBTrans
            End If
            Console.WriteLine(sql)
            _DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the RunSql overloads, this sets no CommandTimeout, so the command keeps the
    ''' OleDbCommand default. It returns the first column of the first row, and Nothing when there
    ''' are no rows.
    ''' </summary>
    Public Function GetOneData(ByVal sql As String) As Object Implements DBInterface.GetOneData
        Try
            sql = Proc_DateSqlStr(sql)
            Open()

            _DBCmd = New OleDbCommand
            _DBCmd.CommandText = sql
            _DBCmd.Connection = _DBConn
            If _DBTrans IsNot Nothing Then
                _DBCmd.Transaction = _DBTrans
            End If
            Return _DBCmd.ExecuteScalar()

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
    '开始一组事务操作
    Public Sub BeginTransaction() Implements DBInterface.BeginTransaction

        ' An open connection is closed and reopened, so BeginTransaction always starts on a
        ' freshly opened connection.
        If _DBConn.State = ConnectionState.Open Then
            _DBConn.Close()
        End If
        If _DBConn.State <> ConnectionState.Open Then
            _DBConn.Open()
        End If

        ' Stored in _DBTrans so later commands enlist. Commit or Rollback then clears it.
        _DBTrans = _DBConn.BeginTransaction()
        Console.WriteLine("事务开始")
    End Sub
    '中断一组事务操作
    Public Sub Rollback() Implements DBInterface.Rollback
        ' Does nothing if no transaction is active, so calling it twice or without
        ' BeginTransaction is harmless.
        If _DBTrans IsNot Nothing Then
            _DBTrans.Rollback()
            _DBTrans = Nothing
            Console.WriteLine("事务终止")
        End If
    End Sub
    '完成一组事务操作
    Public Sub Commit() Implements DBInterface.Commit
        If _DBTrans IsNot Nothing Then
            _DBTrans.Commit()
            _DBTrans = Nothing
            Console.WriteLine("事务完成")
        End If
    End Sub

    '确定表是否存在
    Public Function DB_Table_Check_exist(ByVal Table_name As String) As Object Implements DBInterface.DB_Table_Check_exist
        ' A table counts as present if selecting from it does not throw. Any exception, including
        ' a closed connection, makes this return False.
        Try
            Dim sql As String

            sql = "select  * from [" & Table_name & "]"
            GetOneData(sql)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '增加表
    Public Function DB_Table_add(ByVal Table_name As String, ByVal Field_name() As String, ByVal Field_type() As String) As Object Implements DBInterface.DB_Table_add
        ' Field_name(0) holds the count n as text, and entries 1..n are used. Fields "a" with type
        ' "int" and "b" with type "text", with count "2", give "create table [T] (a long,b text)"
        ' on Access.
        Try
            Dim sql As String
            sql = "create table [" & Table_name & "] ("

            Dim i As Integer
            For i = 1 To Field_name(0)
                ' Checks the global database type rather than sDbType. Only a type exactly equal
                ' to "int" is changed, so "int default 0" passes through.
                If Mdl_全局变量.LOC_Str_DbType = "access" Then
                    If Field_type(i) = "int" Then Field_type(i) = "long"
                End If

                sql &= Field_name(i) & " " & Field_type(i)
                ' Val converts the count text so the last field closes the parenthesis instead of
                ' adding a comma.
                If i < Val(Field_name(0)) Then
                    sql &= ","
                Else
                    sql &= ")"
                End If
            Next
            RunSql(sql)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "增加表出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '删除表
    Public Function DB_Table_del(ByVal Table_name As String) As Object Implements DBInterface.DB_Table_del
        Try
            Dim sql As String
            sql = "drop table [" & Table_name & "] "
            RunSql(sql)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '确定字段是否存在
    Public Function DB_Field_Check_exist(ByVal Table_name As String, ByVal Field_name As String) As Object Implements DBInterface.DB_Field_Check_exist
        Try
            Dim sql As String
            ' Existence is tested by selecting the column, so any error, including a missing
            ' table, yields False.
            sql = "select [" & Field_name & "] from [" & Table_name & "]"
            GetOneData(sql)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '增加字段
    Public Function DB_field_add(ByVal Table_name As String, ByVal Field_name As String, ByVal Field_type As String) As Object Implements DBInterface.DB_field_add
        Try
            ' The int to long mapping here applies on every engine, unlike DB_Table_add, which
            ' maps only for Access.
            If Field_type = "int" Then Field_type = "long"
            Dim sql As String
            ' Only the table name is bracketed; the field name and type are inserted as given.
            sql = "ALTER TABLE [" & Table_name & "] add " & Field_name & " " & Field_type
            RunSql(sql)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "增加字段出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '删除字段
    Public Function DB_field_del(ByVal Table_name As String, ByVal Field_name As String) As Object Implements DBInterface.DB_field_del
        Try
            Dim sql As String
            sql = "ALTER TABLE [" & Table_name & "] DROP COLUMN " & Field_name
            RunSql(sql)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "删除字段出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the shared connection itself and always reports True, even after Close has set it to
    ''' Nothing.
    ''' </summary>
    Public Function Get_Oledb(ByRef Cn As OleDbConnection) As Boolean Implements DBInterface.Get_Oledb
        Cn = _DBConn
        Return True
    End Function

    Public Function DB_Ret_ALL_TableName(ByRef TableName() As String) As Boolean Implements DBInterface.DB_Ret_ALL_TableName
        Try
            Dim dt As DataTable

            ' The fourth restriction filters on the schema's table-type column, so only entries of
            ' that type are returned.
            dt = _DBConn.GetSchema("tables", New String() {Nothing, Nothing, Nothing, "table"})

            ' With zero rows this becomes ReDim TableName(-1), which yields an empty array rather
            ' than an error.
            ReDim TableName(dt.Rows.Count - 1)
            For i As Integer = 0 To dt.Rows.Count - 1 ' Loop through all tables.
                TableName(i) = dt.Rows(i)("table_name").ToString
            Next i

            Return True
        Catch ex As Exception
            MessageBox.Show("获取所有表名失败！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

End Class
