' Holds shared helpers for the data side of the program. One group opens the info and category
' dialogs and copies the search panel's state between two panels. Another group ends the
' opening-balance phase, wipes business data and checks the closing date before a document is
' saved. A third group lists or creates folders, tests Access and SQL Server connections, and
' copies table rows between the main database (CNmain) and an Access file. The two copy functions
' first build column lists with Get_MdbFN_ALL_Fields_Name and Get_CNmain_ALL_Fields_Name and check
' them with Compare_Arr_Samp, then build one INSERT per row.
Imports System.Data.OleDb
Imports Scripting
Imports System.ComponentModel.TypeDescriptor
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.IO
Imports System.Math
Imports Microsoft.Office.Interop

Imports System.IO.Path
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Management
Imports lanrinia.MyRunTimes

Namespace MyProg
Partial Friend Module Mdl_公共子程序


    '打开窗体上的查询界面
    Public Sub Copy_UC_find_windows_sp(ByRef Sou_UC As UC_find_windows_sp, _
                                  ByRef Dsg_UC As UC_find_windows_sp)

        ' Copies every search criterion from Sou_UC to Dsg_UC: the text fields, fuzzy-match
        ' checkboxes, combo selections, both date ranges with their enable checkboxes, the nested
        ' supplier combo, Disp_State_Flag and the panel height. Afterwards the destination panel
        ' shows the same filter as the source.
        Dsg_UC.Txtcpbh.Text = Sou_UC.Txtcpbh.Text
        Dsg_UC.chkFind_SPbh_mhcz.Checked = Sou_UC.chkFind_SPbh_mhcz.Checked
        Dsg_UC.Txtfzbh.Text = Sou_UC.Txtfzbh.Text
        Dsg_UC.chkFind_Fzbh_mhcz.Checked = Sou_UC.chkFind_Fzbh_mhcz.Checked
        Dsg_UC.TxtCpmc.Text = Sou_UC.TxtCpmc.Text
        Dsg_UC.TxtGgxh.Text = Sou_UC.TxtGgxh.Text
        Dsg_UC.CmbLb.Text = Sou_UC.CmbLb.Text
        Dsg_UC.Chkinsublb.Checked = Sou_UC.Chkinsublb.Checked
        Dsg_UC.Cmbhjh.Text = Sou_UC.Cmbhjh.Text
        Dsg_UC.cmbcd.Text = Sou_UC.cmbcd.Text
        Dsg_UC.cmbpp.Text = Sou_UC.cmbpp.Text
        Dsg_UC.cmbstate_stop.Text = Sou_UC.cmbstate_stop.Text
        Dsg_UC.cmbqtsx.Text = Sou_UC.cmbqtsx.Text
        Dsg_UC.cmbstate_kc.Text = Sou_UC.cmbstate_kc.Text
        Dsg_UC.cmbstate_zzsp.Text = Sou_UC.cmbstate_zzsp.Text
        Dsg_UC.ChkCreatSj.Checked = Sou_UC.ChkCreatSj.Checked
        Dsg_UC.DTPCreat_rq1.Value = Sou_UC.DTPCreat_rq1.Value
        Dsg_UC.DTPCreat_rq2.Value = Sou_UC.DTPCreat_rq2.Value
        Dsg_UC.ChkChgSj.Checked = Sou_UC.ChkChgSj.Checked
        Dsg_UC.DTPChg_rq1.Value = Sou_UC.DTPChg_rq1.Value
        Dsg_UC.DTPChg_rq2.Value = Sou_UC.DTPChg_rq2.Value
        Dsg_UC.Uc_Gys1.cmbgys.Text = Sou_UC.Uc_Gys1.cmbgys.Text
        Dsg_UC.Disp_State_Flag = Sou_UC.Disp_State_Flag
        Dsg_UC.Height = Sou_UC.Height
    End Sub
    '设置产品信息,客户信息,员工信息,供应商信息
    Public Sub Set_info(ByVal InfoType As String)
        Dim Frm As Frminfo
        Frm = New Frminfo
        ' If the form cannot be used, the method returns quietly without showing anything.
        If Frm Is Nothing OrElse Frm.IsDisposed Then Exit Sub
        Frm.Set_Item_Type = InfoType
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Public Function Select_info(ByVal InfoType As String) As String
        Dim Frm As Frminfo
        Frm = New Frminfo
        If Frm Is Nothing OrElse Frm.IsDisposed Then Return ""
        Frm.Set_Item_Type = InfoType
        Frm.Set_Select_Mode()
        If Frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The selected value is read before Dispose. Cancelling or closing the dialog any
            ' other way returns an empty string, so callers cannot tell a cancel apart from an
            ' empty selection.
            Select_info = Frm.get_select_val
        Else
            Select_info = ""
        End If
        Frm.Dispose()


    End Function

    '设置类别
    Public Sub Set_Lb(ByVal LbType As String)
        Dim frm As frmlb
        frm = New frmlb(True)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.Set_Item_Type = LbType
        frm.Allow_Edit = True
        frm.ShowDialog()
        ' SysVal_read runs only after the modal dialog has returned, so it runs after any category
        ' edits made with Allow_Edit on.
        SysVal_read("")
        frm.Dispose()
    End Sub

    '结束期初操作
    Public Function END_QCJZ(Optional ByVal Prompt_Already_NoQcstate_Flag As Boolean = False) As Boolean
        ' A stored value of 0 means the opening-balance phase has already ended. Any other value
        ' means it is still open.
        LOA_Int_qcjz_flag = OC_DbFiledVal_Ret_IntegetVal(Read_sysinfo_simp_para("期初建帐"))
        If LOA_Int_qcjz_flag = 0 Then
            ' In this branch the phase is already closed, so the function returns True. The
            ' message appears only when the caller asks for it.
            If Prompt_Already_NoQcstate_Flag Then
                MessageBox.Show("系统已经结束期初了，不用再次操作此功能！")
            End If
            END_QCJZ = True
            Exit Function
        End If
        ' The prompt defaults to No (vbDefaultButton2). Answering No leaves the flag unchanged and
        ' returns False.
        If MsgBox("系统将结束期初建帐状态，你现在要继续吗？" & _
                  vbCr & vbCr & _
                  "注:结束期初后不能再录入期初的金额与数量" & vbCr & vbCr & _
                  "        可以使用【工具】菜单下的【系统重建】功能恢复为期初状态", _
                  vbYesNo + vbDefaultButton2, "提示") = vbNo Then
            END_QCJZ = False
            Exit Function
        End If
        Try
            ' The in-memory flag is cleared before the write. If write_sysinfo_simp_para throws,
            ' the Catch returns False, but LOA_Int_qcjz_flag has already been set to 0.
            LOA_Int_qcjz_flag = 0
            write_sysinfo_simp_para("期初建帐", LOA_Int_qcjz_flag.ToString)
            If Prompt_Already_NoQcstate_Flag Then
                MessageBox.Show("结束期初操作完成，您可以开始录入业务单据！")
            End If
            END_QCJZ = True
        Catch ex As Exception
            MsgBox("结束期初状态失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            END_QCJZ = False
            Exit Function
        End Try
    End Function


    Public Function Get_ALL_Fn(ByVal Find_Directory As String, _
                               ByVal File_Find_str As String) As IO.FileInfo()
        Dim dirinfo As IO.DirectoryInfo
        ' A missing folder is created first, so the call returns an empty array rather than
        ' throwing DirectoryNotFoundException. File_Find_str is a GetFiles wildcard pattern such
        ' as "*.xls".
        If Not IO.Directory.Exists(Find_Directory) Then
            IO.Directory.CreateDirectory(Find_Directory)
        End If
        dirinfo = New IO.DirectoryInfo(Find_Directory)
        Return dirinfo.GetFiles(File_Find_str)
    End Function

    Public Function Get_ALL_Directory(ByVal Find_Directory As String, _
                                      ByVal File_Find_str As String) As IO.DirectoryInfo()
        Dim dirinfo As IO.DirectoryInfo
        ' Works the same way as Get_ALL_Fn, but matches subfolder names against the pattern.
        If Not IO.Directory.Exists(Find_Directory) Then
            IO.Directory.CreateDirectory(Find_Directory)
        End If
        dirinfo = New IO.DirectoryInfo(Find_Directory)
        Return dirinfo.GetDirectories(File_Find_str)
    End Function

    Public Function Test_Link_Mdb(ByVal MdbPathFile As String) As Boolean
        Dim blReturn As Boolean
        Dim TestConnect As New Class_ConnectTest

        blReturn = False
        Try
            ' Tests the Access file with an empty user name and the shared Mdb_Pass password.
            ' Failures that ConnectTest reports come back as False; exceptions show a message and
            ' also return False.
            blReturn = TestConnect.ConnectTest("access", MdbPathFile, _
                                               "", Mdb_Pass, "", 2)

            Return blReturn
        Catch ex As Exception
            MessageBox.Show("检测连接服务器失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            TestConnect = Nothing
        End Try
    End Function


    Public Function Test_Link_SQL(ByVal ServerName As String, ByVal SqlDBname As String, _
                                  ByVal SqlUsername As String, ByVal SqlPassword As String) As Boolean
        Dim blReturn As Boolean
        Dim TestConnect As New Class_ConnectTest



        blReturn = False
        Try
            ' The required fields are checked in order: server, then database, then user name.
            ' Only the first empty one is reported. An empty password is allowed.
            If ServerName = "" Then
                MessageBox.Show("服务器地址没有填写！", "失败", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Test_Link_SQL = False
                Exit Function
            End If
            If SqlDBname = "" Then
                MessageBox.Show("数据库名称没有填写！", "失败", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Test_Link_SQL = False
                Exit Function
            End If


            If SqlUsername = "" Then
                MessageBox.Show("登录用户名没有填写！", "失败", _
                               MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Test_Link_SQL = False
                Exit Function
            End If

            Test_Link_SQL = TestConnect.ConnectTest("sqlserveroledb", SqlDBname, _
                                                    SqlUsername, SqlPassword, ServerName, _
                                                    2)

        Catch ex As Exception
            MessageBox.Show("检测连接服务器失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            TestConnect = Nothing


        End Try

    End Function

    Public Function Get_Output_Path() As String
        ' Checks that the default folder can be written to by creating and deleting a "test_write"
        ' subfolder. If either step throws, the method falls back to Application.StartupPath.
        If IO.Directory.Exists(LOC_Str_default_File_Path) Then
            Try
                IO.Directory.CreateDirectory(LOC_Str_default_File_Path & "\test_write")
                IO.Directory.Delete(LOC_Str_default_File_Path & "\test_write")
                Return LOC_Str_default_File_Path
            Catch ex As Exception
                Return Application.StartupPath
            End Try
        Else
            Try
                ' A missing folder is created. If creation fails, the startup folder is returned,
                ' so the caller always gets some path.
                IO.Directory.CreateDirectory(LOC_Str_default_File_Path)
                Return LOC_Str_default_File_Path
            Catch ex As Exception
                Return Application.StartupPath
            End Try
        End If
    End Function

    Public Sub Open_File_Xls(ByVal FN As String)
        Try
            ' Process.Start with a file path opens the file in the program associated with its
            ' extension. Errors are shown to the user, not rethrown.
            System.Diagnostics.Process.Start(FN)
        Catch ex As Exception
            MessageBox.Show("打开文件:" & FN & " 失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the rows returned by Strsql on CNmain into table TableName of the Access file FN.
    ''' Returns False after showing a message if the schemas differ or any step throws.
    ''' </summary>
    Public Function Table_Copy_To_MdbFN(ByVal CurDB As MyDB, _
                                        ByVal FN As String, _
                                        ByVal Strsql As String, _
                                        ByVal TableName As String) As Boolean
        Dim MdbCN As MyDB
        Dim Str_Table_Field_Name() As String
        Dim Sou_Table_Field_Name() As String
        Dim sr As System.Data.OleDb.OleDbDataReader = Nothing
        MdbCN = New MyDB
        Str_Table_Field_Name = Nothing
        Sou_Table_Field_Name = Nothing
        Try

            MdbCN.OpenDb("access", FN, "admin", Mdb_Pass, "")
            Str_Table_Field_Name = Get_MdbFN_ALL_Fields_Name(MdbCN, TableName)
            Sou_Table_Field_Name = Get_CNmain_ALL_Fields_Name(TableName)
            ' Passes only if every non-id column of the file's table also exists in the main
            ' table; extra main-table columns are ignored. The INSERT below lists only the file's
            ' columns, so those extra columns are not copied.
            If Not Compare_Arr_Samp(Str_Table_Field_Name, Sou_Table_Field_Name) Then
                MessageBox.Show("表:" & TableName & " 不相同，请检查数据库是否是相同版本的软件生成的！")
                Return False
            End If

            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
            ' Strsql is first used as the caller's SELECT on CNmain. Inside the loop the same
            ' variable is reused to hold each INSERT statement.
            CNmain.RunSql(Strsql, sr)

            While sr.Read
                Dim TableColType As Type

                Strsql = "insert into " & TableName & "("
                ' Builds the column list from the target file's field names in their table order.
                ' The id column was already dropped, so the target generates its own ids.
                For I As Integer = 0 To Str_Table_Field_Name.GetUpperBound(0)
                    Strsql &= Str_Table_Field_Name(I) & ","
                Next
                Strsql = Strsql.TrimEnd(",")
                Strsql &= ") values ("
                For I As Integer = 0 To Str_Table_Field_Name.GetUpperBound(0)
                    TableColType = sr.GetFieldType(sr.GetOrdinal(Str_Table_Field_Name(I)))
                    Dim t As Type = TableColType
                    ' Numbers are written unquoted and DBNull becomes Null. Text is quoted with
                    ' single quotes, and embedded quotes are doubled. For example, a product name
                    ' O'Neil becomes 'O''Neil'. A DBNull in the text branch turns into '' because
                    ' DBNull.ToString is empty.
                    If t Is GetType(Int32) OrElse t Is GetType(Decimal) Then
                        Strsql &= " " & If(sr.IsDBNull(sr.GetOrdinal(Str_Table_Field_Name(I))), "Null", sr.Item(Str_Table_Field_Name(I)).ToString) & " ,"
                    ElseIf t Is GetType(Boolean) Then
                        Strsql &= " " & If(sr.IsDBNull(sr.GetOrdinal(Str_Table_Field_Name(I))), "Null", sr.Item(Str_Table_Field_Name(I)).ToString) & " ,"
                    ElseIf t Is GetType(DateTime) Then
                        ' Dates are wrapped in # delimiters, as Access SQL requires, using the
                        ' OC_format_DateTime pattern.
                        Strsql &= "#" & Format(sr.Item(Str_Table_Field_Name(I)), OC_format_DateTime) & "#,"
                    Else
                        Strsql &= "'" & Replace(sr.Item(Str_Table_Field_Name(I)).ToString, "'", "''") & "',"
                    End If

                Next
                Strsql = Strsql.TrimEnd(",")
                Strsql &= " ) "

                ' Each row is inserted with its own statement. If one insert throws, the loop
                ' stops, but rows already written stay in the file.
                MdbCN.RunSql(Strsql)
            End While

            Return True
        Catch ex As Exception
            MessageBox.Show(" 【" & TableName & "】 复制数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            ' The Finally block closes the reader and the Access connection on every path,
            ' including the early schema-mismatch return.
            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
            MdbCN.Close()

        End Try

    End Function

    ''' <summary>
    ''' Imports every row of TableName from the Access file FN into the same table on CNmain,
    ''' optionally clearing the main table first. Its checks and statement building follow the same
    ''' pattern as Table_Copy_To_MdbFN, with the two databases swapped.
    ''' </summary>
    Private Function Table_Copy_From_MdbFN(ByVal FN As String, _
                                        ByVal TableName As String, _
                                        ByVal Del_Owner_ALL_Rec_Flag As Boolean) As Boolean
        Dim MdbCN As MyDB
        Dim Str_Table_Field_Name() As String
        Dim Sou_Table_Field_Name() As String
        Dim Strsql As String = ""
        Dim sr As System.Data.OleDb.OleDbDataReader = Nothing
        MdbCN = New MyDB
        Str_Table_Field_Name = Nothing
        Sou_Table_Field_Name = Nothing
        Try
            MdbCN.OpenDb("access", FN, "admin", Mdb_Pass, "")
            Str_Table_Field_Name = Get_MdbFN_ALL_Fields_Name(MdbCN, TableName)
            Sou_Table_Field_Name = Get_CNmain_ALL_Fields_Name(TableName)
            ' The check runs in the opposite direction from the export: every main-table column
            ' must exist in the file.
            If Not Compare_Arr_Samp(Sou_Table_Field_Name, Str_Table_Field_Name) Then
                MessageBox.Show("表:" & TableName & " 不相同，请检查数据库是否是相同版本的软件生成的！")
                Return False
            End If
            If Del_Owner_ALL_Rec_Flag Then
                ' The main table is emptied before the file rows are read. If the copy then fails
                ' partway, the table holds only the rows inserted so far.
                CNmain.RunSql(" delete * from " & TableName)
            End If

            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
            MdbCN.RunSql("select * from " & TableName, sr)

            While sr.Read
                Dim TableColType As Type

                Strsql = "insert into " & TableName & "("
                For I As Integer = 0 To Sou_Table_Field_Name.GetUpperBound(0)
                    Strsql &= Sou_Table_Field_Name(I) & ","
                Next
                Strsql = Strsql.TrimEnd(",")
                Strsql &= ") values ("
                For I As Integer = 0 To Sou_Table_Field_Name.GetUpperBound(0)
                    TableColType = sr.GetFieldType(sr.GetOrdinal(Sou_Table_Field_Name(I)))
                    Dim t As Type = TableColType
                    If t Is GetType(Int32) OrElse t Is GetType(Decimal) Then
                        Strsql &= " " & If(sr.IsDBNull(sr.GetOrdinal(Sou_Table_Field_Name(I))), "Null", sr.Item(Sou_Table_Field_Name(I)).ToString) & " ,"
                    ElseIf t Is GetType(Boolean) Then
                        Strsql &= " " & If(sr.IsDBNull(sr.GetOrdinal(Sou_Table_Field_Name(I))), "Null", sr.Item(Sou_Table_Field_Name(I)).ToString) & " ,"
                    ElseIf t Is GetType(DateTime) Then
                        Strsql &= "###" & Format(sr.Item(Sou_Table_Field_Name(I)), OC_format_DateTime) & "###,"
                    Else
                        Strsql &= "'" & Replace(sr.Item(Sou_Table_Field_Name(I)).ToString, "'", "''") & "',"
                    End If

                Next
                Strsql = Strsql.TrimEnd(",")
                Strsql &= " ) "

                CNmain.RunSql(Strsql)
            End While

            Return True
        Catch ex As Exception
            MessageBox.Show(" 【" & TableName & "】 复制数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
            MdbCN.Close()

        End Try

    End Function

    Private Function Get_MdbFN_ALL_Fields_Name(ByVal Sou_MDb_CN As MyDB, _
                                               ByVal TableName As String) As String()
        Dim FN_Field() As String = Nothing
        Dim sr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim dt As System.Data.DataTable = New DataTable()
        Try
            ' "top 1" is enough because DataTable.Load takes the column schema from the reader
            ' even when the table has no rows.
            Sou_MDb_CN.RunSql("select top 1 * from " & TableName, sr)
            dt.Load(sr)
            Dim strs As String = ""
            Dim I As Integer = -1
            For K As Integer = 0 To dt.Columns.Count - 1
                Dim Col_Name As String = dt.Columns(K).ColumnName.ToUpper
                ' A column named id, in any letter case, is left out.
                If Col_Name = "id".ToUpper Then Continue For
                I += 1
                ' The array grows by one slot for each kept column. If no columns are kept, the
                ' result stays Nothing. Any error also returns Nothing, so callers cannot tell a
                ' bad table name from a table that has only an id column.
                ReDim Preserve FN_Field(I)
                FN_Field(I) = dt.Columns(K).ColumnName
            Next
            Return FN_Field
        Catch ex As Exception
            Return Nothing
        Finally
            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
        End Try

    End Function

    Private Function Get_CNmain_ALL_Fields_Name(ByVal TableName As String) As String()
        Dim FN_Field() As String = Nothing
        Dim sr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim dt As System.Data.DataTable = New DataTable()
        Try
            ' Same as Get_MdbFN_ALL_Fields_Name, but reads the main connection from
            ' Mdl_数据库相关.CNmain.
            Mdl_数据库相关.CNmain.RunSql("select top 1 * from " & TableName, sr)
            dt.Load(sr)
            Dim strs As String = ""
            Dim I As Integer = -1
            For K As Integer = 0 To dt.Columns.Count - 1
                Dim Col_Name As String = dt.Columns(K).ColumnName.ToUpper
                If Col_Name = "id".ToUpper Then Continue For
                I += 1
                ReDim Preserve FN_Field(I)
                FN_Field(I) = dt.Columns(K).ColumnName
            Next
            Return FN_Field
        Catch ex As Exception
            Return Nothing
        Finally
            If (Not IsNothing(sr)) Then
                sr.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when every element of Sou_Arr appears somewhere in Dsg_Arr, in any order and
    ''' even if Dsg_Arr has extras. For example, {A,B} against {B,A,C} gives True, while {A,D}
    ''' against the same array gives False. A Nothing argument throws, which the callers' Try blocks
    ''' turn into a failure message.
    ''' </summary>
    Private Function Compare_Arr_Samp(ByVal Sou_Arr() As String, _
                                      ByVal Dsg_Arr() As String) As Boolean
        For I As Integer = 0 To Sou_Arr.GetUpperBound(0)
            Dim blRET As Boolean = False
            For J As Integer = 0 To Dsg_Arr.GetUpperBound(0)
                If Sou_Arr(I) = Dsg_Arr(J) Then
                    blRET = True
                    Exit For
                End If
            Next
            If blRET = False Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Function Cls_ALL_data() As Boolean
        Dim frm As frmenter
        ' The "系统设置" entry dialog must end with OK before the second Yes/No confirmation is shown.
        frm = New frmenter("系统设置")

        If Not (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Cls_ALL_data = False
            Exit Function
        End If

        If MessageBox.Show("您确认要清空所有数据吗？" & vbCrLf & _
                           "注:清空后，数据将不可恢复，建议先做好备份再操作", _
                           "提示", MessageBoxButtons.YesNo) = DialogResult.No Then
            Return False
        End If

        Dim sr As OleDbDataReader = Nothing
        Dim Str_Table_Name() As String = Nothing
        Try
            If Not CNmain.DB_Ret_ALL_TableName(Str_Table_Name) Then
                Cls_ALL_data = False
                Exit Function
            End If

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            For I As Integer = 0 To Str_Table_Name.GetUpperBound(0)
                ' Table names containing "~" are skipped entirely.
                If Str_Table_Name(I).IndexOf("~") >= 0 Then Continue For
                Select Case Str_Table_Name(I)
                    ' These four tables keep their rows, so employees, their groups, settings and
                    ' templates survive the wipe.
                    Case Is = "员工信息", "员工新用户组", _
                              "新系统设置", "协议范本"
                        Continue For
                    Case Is = "类别"

                        ' Only the category rows for the listed items are removed; category rows
                        ' for any other item are kept.
                        Mdl_数据库相关.CNmain.RunSql("delete * from " & _
                                             Str_Table_Name(I) & _
                                             " where 项目 in ('产品','生产工序','客户','供应商','收入','费用','其它属性')")
                    Case Is = "单据编号定义"
                        ' Document numbering restarts at serial 1, and settlement methods keep
                        ' their rows but have their amounts reset to 0. Every other table is
                        ' emptied completely.
                        Call CNmain.RunSql("update " & Str_Table_Name(I) & " set 当前流水号=1")
                    Case Is = "结算方式"
                        Call CNmain.RunSql("update " & Str_Table_Name(I) & " set 金额=0")
                    Case Else
                        Call CNmain.RunSql("delete * from " & Str_Table_Name(I))
                End Select
                System.Console.WriteLine(Str_Table_Name(I))
            Next


            If (Not IsNothing(sr)) Then
                sr.Close()
            End If

            ' After the wipe, each remaining employee is given default permission rows of '所有' in
            ' the warehouse, supplier and customer tables. This assumes those tables were emptied
            ' by the Case Else branch above.
            CNmain.RunSql("select 工号 from 员工信息", sr)

            While sr.Read
                Call CNmain.RunSql("insert into 员工仓库 (工号,仓库) values ('" & _
                                    Replace(sr("工号").ToString, "'", "''") & "','所有')")
                Call CNmain.RunSql("insert into 员工供应商 (工号,类别) values ('" & _
                                    Replace(sr("工号").ToString, "'", "''") & "','所有')")
                Call CNmain.RunSql("insert into 员工客户 (工号,国别,省份,地区) values ('" & _
                                    Replace(sr("工号").ToString, "'", "''") & "','所有','所有','所有')")

            End While
            If (Not IsNothing(sr)) Then
                sr.Close()
            End If


            ' Setting the flag to 1 returns the system to the opening-balance state, the state
            ' END_QCJZ later closes. The change is saved and the wipe is logged under the current
            ' user.
            LOA_Int_qcjz_flag = 1
            Write_sysinfo()
            Sysrec_Add(Now, OC_Curr_Gh, "清空所有数据")
            Prompt_Proc_Close()
            MessageBox.Show("操作成功，软件将自动退出，请重新进入软件！")
            Close_Window_Prompt_Flag = False
            ' Both connections are closed before End terminates the process, so a successful wipe
            ' never returns control to the caller.
            CNmain.Close()
            CNsys.Close()
            End
            Return True
        Catch ex As Exception
            Prompt_Proc_Close()
            MessageBox.Show("操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Install_AccessDatabaseEngine()
        Dim My_From As FrmDown_Excel
        My_From = New FrmDown_Excel
        ' Shows FrmDown_Excel as a modal dialog.
        My_From.ShowDialog()
    End Sub

    Public Function Check_JZ_Date(ByVal Ywdj_Date As Date) As Boolean
        Dim JZ_Date As Date
        JZ_Date = Get_Up_Jz_Date()
        ' Date.MinValue means no closing date exists, so every date is allowed.
        If JZ_Date = Date.MinValue Then Return True
        ' Dates on or before the closing date are rejected, including the closing day itself. For
        ' example, with a closing date on the 31st, a document dated the 31st fails and one dated
        ' the 1st of the next month passes.
        If Ywdj_Date <= JZ_Date Then
            MessageBox.Show("当前时间已经结帐，不可以再操作！")
            Return False
        End If
        Return True
    End Function


End Module
End Namespace
