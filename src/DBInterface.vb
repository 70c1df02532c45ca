Imports System.Data.OleDb

''' <summary>
''' What MyDB asks of a database engine: DBOleDB (Access and the OLE DB types) and DBSqlServer implement it.
''' </summary>
Public Interface DBInterface
    ''' <summary>
    ''' The four RunSql overloads share one SQL argument and differ only in what they hand back
    ''' through the ByRef parameter: a data reader, a DataSet, or a row count. The last overload
    ''' hands back nothing.
    ''' </summary>
    Sub RunSql(ByVal sql As String, ByRef Reader As IDataReader)
    Sub RunSql(ByVal sql As String, ByRef pds As DataSet)
    Sub RunSql(ByVal sql As String, ByRef RowNum As Integer)
    Sub RunSql(ByVal sql As String)
    Function GetOneData(ByVal sql As String) As Object
    Sub BeginTransaction()
    Sub Commit()
    Sub Rollback()
    Sub Close()
    Function DB_Table_Check_exist(ByVal Table_name As String) As Object
    ''' <summary>
    ''' Field_name and Field_type are passed side by side as two arrays for the new table's fields.
    ''' </summary>
    Function DB_Table_add(ByVal Table_name As String, ByVal Field_name() As String, ByVal Field_type() As String) As Object
    Function DB_Table_del(ByVal Table_name As String) As Object
    Function DB_Field_Check_exist(ByVal Table_name As String, ByVal Field_name As String) As Object
    Function DB_field_add(ByVal Table_name As String, ByVal Field_name As String, ByVal Field_type As String) As Object
    Function DB_field_del(ByVal Table_name As String, ByVal Field_name As String) As Object
    ''' <summary>
    ''' The connection comes back through the ByRef Cn, beside the Boolean result.
    ''' </summary>
    Function Get_Oledb(ByRef Cn As OleDbConnection) As Boolean
    ''' <summary>
    ''' The table names come back through the ByRef array, beside the Boolean result.
    ''' </summary>
    Function DB_Ret_ALL_TableName(ByRef TableName() As String) As Boolean
End Interface
