' Saves and restores how a DataGridView is laid out for one named table, using an Access file
' opened through Jet OLE DB whose path comes from Col_Order_Fn. The constructor binds the grid and
' the table name and builds the connection string once, and each method first returns silently
' when that file does not exist. Save_table_dispmode clears this table's old rows through
' Del_table_dispmode, then writes one font row into 表字体, one alternating-colour flag into 参数 and
' one row of comma-packed column values into 列顺序表. Read_table_dispmode reads the same three tables
' back and applies them to the grid. Every method swallows its exceptions, so callers never see a
' failure.
Imports System.Data.OleDb
Public Class Class_Col_Order
    Dim Table_name As String = ""   '--表名--
    Dim Dgv As DataGridView  '--Dgv
    Private SelectColIndex As Integer = -1       '--选中列索引--
    ''' <summary>
    ''' Built once in the constructor and reused by every method that opens its own OleDbConnection;
    ''' Del_All_table goes through MyDB instead.
    ''' </summary>
    Dim Cnstr As String = ""

    '--调用设置Dgv的名称--
    Public Sub New(ByVal _Dgv As DataGridView, ByVal _Table_name As String)
        ' Table_name is the key written to and matched against the 表名 column in all three settings
        ' tables, so two grids given the same name share one saved layout.
        Table_name = _Table_name
        Dgv = _Dgv
        '--数据库连接字符串--
        Cnstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        ' Path and password come from shared modules, so every instance points at the same
        ' settings file.
        Cnstr = Cnstr & MyVal.Mdl_全局常量.Col_Order_Fn & ";"
        Cnstr = Cnstr & "User ID=admin;Jet OLEDB:Database Password=" & MyRunTimes.Mdl_加密.Mdb_Pass & ";"

    End Sub
    '--按调用设置Dgv的名称删除当前表的所有设置--
    '注：调用设置Dgv的名称为当前表的名称
    Public Sub Cls_table_dispmode()
        Dim Con As New OleDbConnection
        Dim Cmd As OleDbCommand
        Dim Para As OleDbParameter
        Dim Sql As String

        Try
            ' A missing settings file means there is nothing to delete; no file is created here.
            If Not My.Computer.FileSystem.FileExists(MyVal.Mdl_全局常量.Col_Order_Fn) Then Exit Sub

            Con.ConnectionString = Cnstr
            Con.Open()

            Para = New OleDbParameter
            Cmd = New OleDbCommand

            ' Only the column-layout row is removed; the 表字体 and 参数 rows for this table stay,
            ' unlike in Del_table_dispmode.
            Sql = "delete * from [列顺序表] where [表名]=?"
            Cmd = New OleDbCommand(Sql, Con)
            ' OLE DB binds parameters by position, not by the "?" name, so the single parameter
            ' fills the single placeholder.
            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Table_name
            Cmd.Parameters.Add(Para)
            Cmd.ExecuteNonQuery()

        Catch ex As Exception

        End Try


        ' Closing sits in its own Try after the main block, so the connection is still closed when
        ' the delete threw and the error was dropped.
        Try
            If Con.State = ConnectionState.Open Then Con.Close()

        Catch ex As Exception
        End Try

    End Sub
    '--指定表名显示方式的设置--
    '参数：
    '     Tbname(选输):指定表名，当省略参数时，则按调用设置Dgv的名称删除当前表的所有设置
    '               当有指定表名时，则删除指定表名的显示方式的设置
    Public Sub Del_table_dispmode(Optional ByVal Del_Table_Name As String = "")
        Dim Con As New OleDbConnection
        Dim Cmd As OleDbCommand
        Dim Para As OleDbParameter
        Dim Sql As String

        Try
            ' An empty argument falls back to the constructor's table name, which is how the call
            ' from Save_table_dispmode clears this grid's own rows.
            If Del_Table_Name = "" Then Del_Table_Name = Table_name
            If Not My.Computer.FileSystem.FileExists(MyVal.Mdl_全局常量.Col_Order_Fn) Then Exit Sub

            Con.ConnectionString = Cnstr
            Con.Open()

            Para = New OleDbParameter
            Cmd = New OleDbCommand

            ' The three deletes run in sequence on one connection; if one throws, the later ones
            ' are skipped and their tables keep their rows.
            Sql = "delete * from 表字体 where 表名=?"
            Cmd = New OleDbCommand(Sql, Con)
            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Del_Table_Name
            Cmd.Parameters.Add(Para)
            Cmd.ExecuteNonQuery()

            Sql = "delete * from 列顺序表 where 表名=?"
            Cmd = New OleDbCommand(Sql, Con)
            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Del_Table_Name
            Cmd.Parameters.Add(Para)
            Cmd.ExecuteNonQuery()

            Sql = "delete * from 参数 where 表名=?"
            Cmd = New OleDbCommand(Sql, Con)
            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Del_Table_Name
            Cmd.Parameters.Add(Para)
            Cmd.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Con.State = ConnectionState.Open Then Con.Close()

        End Try


        
    End Sub
    '--删除所有表的所有设置--
    Public Sub Del_All_table()
        Dim OpenDb1 As New MyDB
        Try
            ' Clears the settings of every table, not just this grid's, by deleting all rows from
            ' the same three tables through MyDB with the same file and password.
            If Not My.Computer.FileSystem.FileExists(MyVal.Mdl_全局常量.Col_Order_Fn) Then Exit Sub

            OpenDb1.OpenDb("access", MyVal.Mdl_全局常量.Col_Order_Fn, "admin", MyRunTimes.Mdl_加密.Mdb_Pass, "")
            Dim Sql As String = "delete * from 表字体"
            OpenDb1.RunSql(Sql)

            Sql = "delete * from 列顺序表 "
            OpenDb1.RunSql(Sql)

            Sql = "delete * from 参数 "
            OpenDb1.RunSql(Sql)

        Catch ex As Exception

        Finally
            OpenDb1.Close()
        End Try

       
    End Sub
    '--将当前表的各个列顺序、宽度、名称、对齐方式等写入到数据表中--
    Public Sub Save_table_dispmode()
        ' Old rows for this table are removed first so a save replaces the stored layout instead
        ' of adding another row beside it.
        Del_table_dispmode()
        Dim Con As New OleDbConnection
        Dim j As Integer
        Dim Cmd As OleDbCommand
        Dim Para As OleDbParameter
        Dim ColIndex As String   '--列顺序--
        Dim ColWidth As String   '--列宽度
        Dim ColDisp As String    '--列显示
        Dim ColName As String    '--列表头
        Dim ColAlign As String   '--列对齐

        Dim FontName As String
        Dim FontSize As Single
        Dim FontStyle As String
        Dim Sql As String
        Dim myAlign As String


        Try
            If Not My.Computer.FileSystem.FileExists(MyVal.Mdl_全局常量.Col_Order_Fn) Then Exit Sub

            '''''''''''''''''''''取得当前各列显示状况''''''''''''''''''''''''''''''
            ColIndex = ""
            ColWidth = ""
            ColDisp = ""
            ColName = ""
            ColAlign = ""

            ' Each column adds one item to five parallel strings in Dgv.Columns order, not display
            ' order. Example: three columns with DisplayIndex 2,0,1, widths 80,60,100 and the
            ' middle one hidden give ColIndex "2,0,1", ColWidth "80,60,100" and ColDisp "1,0,1".
            For j = 0 To Dgv.Columns.Count - 1
                '--列顺序--
                ColIndex = ColIndex & (Dgv.Columns(j).DisplayIndex).ToString
                '--列宽度--
                ColWidth = ColWidth & (Dgv.Columns(j).Width).ToString
                '--列是否可见--
                ColDisp = ColDisp & IIf(Dgv.Columns(j).Visible, 1, 0)
                '--列名称--
                ColName = ColName & Dgv.Columns(j).HeaderText
                ' Alignment is compared as upper-case text; only the three Middle values are
                ' mapped, so any other alignment adds nothing and leaves an empty item between
                ' commas.
                myAlign = ("" & Dgv.Columns(j).DefaultCellStyle.Alignment.ToString).ToUpper
                If myAlign = "MiddleLeft".ToUpper Then
                    ColAlign = ColAlign & "左"
                ElseIf myAlign = "MiddleCenter".ToUpper Then
                    ColAlign = ColAlign & "中"
                ElseIf myAlign = "MiddleRight".ToUpper Then
                    ColAlign = ColAlign & "右"
                End If
                ' Commas go only between items, so n columns give n items when split; a header
                ' text that itself contains a comma gives one item too many and the reader's count
                ' check then stops the restore.
                If j < Dgv.Columns.Count - 1 Then
                    ColIndex = ColIndex & ","
                    ColWidth = ColWidth & ","
                    ColDisp = ColDisp & ","
                    ColName = ColName & ","
                    ColAlign = ColAlign & ","
                End If
            Next

            '''''''''''''''''''先写入表头字体设置'''''''''''''''''''''''''''''
            Con.ConnectionString = Cnstr
            Con.Open()
            '参数对象
            Para = New OleDbParameter
            Cmd = New OleDbCommand

            '--表头的字体名称--
            FontName = Dgv.DefaultCellStyle.Font.Name.ToString
            '--表头的字体大小--
            FontSize = Dgv.DefaultCellStyle.Font.Size
            '--表头的字体样式--
            FontStyle = Dgv.DefaultCellStyle.Font.Style.ToString

            Sql = "insert into [表字体] (表名,字体名,大小,样式) values (?,?,?,?)"

            Cmd = New OleDbCommand(Sql, Con)
            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Table_name
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = FontName
            Cmd.Parameters.Add(Para)

            ' Bound as Single so fractional point sizes such as 10.5 are kept.
            Para = New OleDbParameter("?", OleDbType.Single)
            Para.Value = FontSize
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = FontStyle
            Cmd.Parameters.Add(Para)

            Cmd.ExecuteNonQuery()

            '''''''''''''''''''''写入隔行背景色设置''''''''''''''''''''''''''''''
            Sql = "insert into [参数] (表名,项目,值) values (?,?,?)"
            Cmd = New OleDbCommand(Sql, Con)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Table_name
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = "隔行颜色"
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            ' Only whether an alternating back colour is set is stored ("是" when it is not
            ' Color.Empty, else "否"), not the colour itself; on read "是" maps to
            ' OC_DGV_Row13BackColor.
            If Me.Dgv.AlternatingRowsDefaultCellStyle.BackColor <> Color.Empty Then
                Para.Value = "是"
            Else
                Para.Value = "否"

            End If

            Cmd.Parameters.Add(Para)

            Cmd.ExecuteNonQuery()

            '''''''''''''''''''''写入列顺序设置''''''''''''''''''''''''''''''
            Sql = "insert into [列顺序表] (表名,列顺序,列宽度,列显示,列名称,列对齐) values (?,?,?,?,?,?)"

            ' Six placeholders are filled by six positional parameters added in the same order as
            ' the column list.
            Cmd = New OleDbCommand(Sql, Con)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = Table_name
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = ColIndex
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = ColWidth
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = ColDisp
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = ColName
            Cmd.Parameters.Add(Para)

            Para = New OleDbParameter("?", OleDbType.Char)
            Para.Value = ColAlign
            Cmd.Parameters.Add(Para)

            Cmd.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Con.State = ConnectionState.Open Then Con.Close()

        End Try


    End Sub
    '--读取保存的各列排列顺序等--
    Public Sub Read_table_dispmode()
        Dim Con As New OleDbConnection
        Dim ColIndex As String   '--列排列顺序--
        Dim ColWidth As String   '--列宽度--
        Dim ColDisp As String    '--列是否可见--
        Dim ColName As String    '--列名称--
        Dim ColAlign As String   '--列对齐--

        Dim myCon As New OleDbParameter
        Dim myCmd As New OleDbCommand
        Dim myDr As OleDbDataReader = Nothing

        Dim Sql As String
        Dim i As Integer
        Dim myindexList As List(Of Integer), mywidth As List(Of Integer), mydisp As List(Of Integer)
        Dim myName As List(Of String)
        Dim myFont As Font
        Dim FontName As String = "宋体"
        Dim FontSize As Single = 9
        Dim FontStyleText As String = ""
        Dim myBG As String = "否"
        Dim myindex As String, mywidthValue As String
        Dim mydispValue As String, mynameValue As String
        Dim myAlignValue As String
        Dim indexValue As Integer
        Dim widthValue As Integer
        Dim dispValue As Integer
        Dim nameValue As String
        Dim alignValue As String
        Dim myAlignList As List(Of String)


        Try
            If Not My.Computer.FileSystem.FileExists(MyVal.Mdl_全局常量.Col_Order_Fn) Then Exit Sub

            '''''''''''''''''''''''读取当前表的表头字体信息''''''''''''''''''''''''
            Con.ConnectionString = Cnstr
            Con.Open()
            '--表头的字体名称--
            FontName = "宋体"
            '--表头的字体大小--
            FontSize = 9
            '--表头的字体样式--
            FontStyleText = ""
            Sql = "select * from [表字体] where [表名]=?"

            myCmd = New OleDbCommand(Sql, Con)
            myCon = New OleDbParameter("?", OleDbType.Char)
            myCon.Value = Table_name
            myCmd.Parameters.Add(myCon)
            If Not IsNothing(myDr) Then myDr.Close()
            myDr = myCmd.ExecuteReader
            ' With no font row the method stops here, so the alternating colour and the column
            ' layout are not restored either, even when their rows exist.
            If myDr.HasRows = False Then
                Exit Sub
            End If

            myDr.Read()
            FontName = myDr.Item("字体名").ToString
            ' 大小 is converted to Single at run time; a null or non-numeric value throws and ends
            ' the restore without notice.
            FontSize = myDr.Item("大小")
            FontStyleText = myDr.Item("样式").ToString

            ' Styles are added one flag at a time by rebuilding the Font with the OR of the
            ' previous style; Regular is zero, so it adds nothing.
            myFont = New Font(FontName, FontSize)

            If FontStyleText.IndexOf("Bold") >= 0 Then
                myFont = New Font(myFont.Name, myFont.Size, myFont.Style Or FontStyle.Bold)
            End If
            If FontStyleText.IndexOf("Italic") >= 0 Then
                myFont = New Font(myFont.Name, myFont.Size, myFont.Style Or FontStyle.Italic)
            End If
            If FontStyleText.IndexOf("Regular") >= 0 Then
                myFont = New Font(myFont.Name, myFont.Size, myFont.Style Or FontStyle.Regular)
            End If
            If FontStyleText.IndexOf("Strikeout") >= 0 Then
                myFont = New Font(myFont.Name, myFont.Size, myFont.Style Or FontStyle.Strikeout)
            End If
            If FontStyleText.IndexOf("Underline") >= 0 Then
                myFont = New Font(myFont.Name, myFont.Size, myFont.Style Or FontStyle.Underline)
            End If

            ' The one font is applied to the default, header and row styles alike.
            Dgv.DefaultCellStyle.Font = myFont
            Dgv.ColumnHeadersDefaultCellStyle.Font = myFont
            Dgv.RowsDefaultCellStyle.Font = myFont
            '''''''''''''''''''''读取当前表的是否隔行背景色'''''''''''''''''''''''
            myBG = "否"
            Sql = "select * from [参数] where [表名]=? and 项目='隔行颜色'"

            myCmd = New OleDbCommand(Sql, Con)
            myCon = New OleDbParameter("?", OleDbType.Char)
            myCon.Value = Table_name
            myCmd.Parameters.Add(myCon)
            If Not IsNothing(myDr) Then myDr.Close()
            myDr = myCmd.ExecuteReader
            ' A missing flag row clears any alternating colour rather than leaving the current
            ' one.
            If myDr.HasRows = False Then
                Me.Dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.Empty
            Else
                myDr.Read()
                myBG = myDr.Item("值").ToString
                If myBG = "是" Then
                    Dgv.AlternatingRowsDefaultCellStyle.BackColor = MyVal.Mdl_全局常量.OC_DGV_Row13BackColor
                Else
                    Me.Dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.Empty
                End If

            End If
            '--读取各列信息--
            Sql = "select * from [列顺序表] where [表名]=?"
            myCmd = New OleDbCommand(Sql, Con)
            myCon = New OleDbParameter("?", OleDbType.Char)
            myCon.Value = Table_name
            myCmd.Parameters.Add(myCon)
            If Not IsNothing(myDr) Then myDr.Close()
            myDr = myCmd.ExecuteReader
            ' With no layout row the font and colour already applied stay, and the columns are
            ' left as they are.
            If myDr.HasRows = False Then
                Exit Sub
            End If
            myindex = ""
            mywidthValue = ""
            mydispValue = ""
            mynameValue = ""
            myAlignValue = ""


            ' When several rows match, only the values of the last row read are kept.
            While myDr.Read
                myindex = myDr.Item("列顺序").ToString
                mywidthValue = myDr.Item("列宽度").ToString
                mydispValue = myDr.Item("列显示").ToString
                mynameValue = myDr.Item("列名称").ToString
                myAlignValue = myDr.Item("列对齐").ToString
            End While

            myindexList = New List(Of Integer)

            ' "2,0,1" becomes [2,0,1]; a non-numeric item, including the single empty item
            ' produced by an empty string, makes Convert.ToInt32 throw and ends the restore.
            For Each kValue As String In myindex.Split(",")
                myindexList.Add(Convert.ToInt32(kValue))
            Next

            ' Each list must hold exactly one item per grid column, otherwise the saved row
            ' describes a different set of columns; all four of these checks run before any column
            ' is changed.
            If myindexList.Count <> Dgv.Columns.Count Then Exit Sub

            mywidth = New List(Of Integer)

            For Each wValue As String In mywidthValue.Split(",")
                mywidth.Add(Convert.ToInt32(wValue))
            Next

            If mywidth.Count <> Dgv.Columns.Count Then Exit Sub

            mydisp = New List(Of Integer)
            For Each kValue As String In mydispValue.Split(",")
                mydisp.Add(Convert.ToInt32(kValue))
            Next

            If mydisp.Count <> Dgv.Columns.Count Then Exit Sub

            myName = New List(Of String)
            For Each textValue As String In mynameValue.Split(",")
                myName.Add(textValue)
            Next

            If myName.Count <> Dgv.Columns.Count Then Exit Sub


            i = 0

            '---排列列的顺序--
            For Each indexValue In myindexList
                ' Items are applied by column position i, matching the Dgv.Columns order used when
                ' saving.
                Dgv.Columns(i).DisplayIndex = indexValue
                i = i + 1
            Next
            '--排列列的宽度--
            i = 0
            For Each widthValue In mywidth
                Dgv.Columns(i).Width = widthValue
                i = i + 1
            Next
            '--排列列的可见
            i = 0
            For Each dispValue In mydisp
                ' The integer converts to Boolean: 0 hides the column and any other value shows
                ' it.
                Dgv.Columns(i).Visible = (dispValue)
                i = i + 1

            Next
            '--列标题
            i = 0
            For Each nameValue In myName

                Dgv.Columns(i).HeaderText = nameValue
                i = i + 1

            Next

            myAlignList = New List(Of String)

            '--列对齐
            '读取记录中列对齐值
            For Each alignValue In myAlignValue.Split(",")
                myAlignList.Add(alignValue)

            Next
            '判断列对齐集合元素是不是得数量和当前gdv列的数量相同
            If myAlignList.Count <> Dgv.Columns.Count Then Exit Sub

            ' Alignment is checked only after order, width, visibility and headers have been
            ' applied, so a count mismatch here skips alignment alone and keeps those changes.
            i = 0
            '--列对齐
            For Each alignValue In myAlignList
                ' An empty or unknown item matches no Case and leaves that column's alignment
                ' unchanged; each match sets both the cell style and the header cell style.
                Select Case alignValue

                    Case "左"

                        Me.Dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Me.Dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case "中"
                        Me.Dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Me.Dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case "右"
                        Me.Dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Me.Dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                End Select
                i = i + 1


            Next

        Catch ex As Exception

        Finally
            ' Also runs after the early Exit Sub returns, so the reader is closed before its
            ' connection.
            If Not IsNothing(myDr) Then myDr.Close()
            If Con.State = ConnectionState.Open Then Con.Close()

        End Try


    End Sub
End Class
