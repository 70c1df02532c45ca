' Builds the status data for one or more business types: a pending list and a received history,
' each merged from the 业务单据 and 推送消息 tables, plus several document counts used as badges. It also
' opens a matching find window with a filter, shows a single document, and marks selected
' documents as received. Every entry point first passes the type through proc_ywlx, so callers may
' give either one bare type or a ready-made quoted IN list. Each query method opens mySQLreader
' through CNmain.RunSql and closes it again before the next query and in Finally. Failures are
' reported with a MessageBox and turned into False or 0 rather than thrown.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ

Namespace MyState
Module Mdl_state
    '初始达到页面上的信息相关子程序==========================================================================
    '接收历史
    Private Sub dgvhistory_init(ByRef dgv As DataGridView)
        ' Lays out the history grid's 11 columns and binds an empty DataTable with those columns
        ' to dgv. dgvhistory_load depends on this call having left a DataTable in dgv.DataSource,
        ' which it reads back and fills.
        Dim myDataGridView1 As New Class_SQLRD_DT_DGV '对datagridview型的表操作
        Dim mydgvcol() As String
        Dim mydgvwritecol() As Type
        Dim mydgvvisablecol() As Boolean
        Dim mydgvfmstr() As String
        Dim ij As Integer

        ReDim mydgvcol(0 To 100)
        ReDim mydgvwritecol(0 To 100)
        ReDim mydgvvisablecol(0 To 100)
        ReDim mydgvfmstr(0 To 100)

        Dim mydt As New DataTable
        ij = 0
        ' Each column name here is also the key the loader writes to with mydr("..."). Renaming
        ' one column means renaming it in dgvhistory_load as well, or the row assignment throws.
        mydgvcol(ij) = "序号" : mydgvwritecol(ij) = GetType(Integer) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "接收人" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "接收日期" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "业务类型" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "单据编号" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "制单日期" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "审核日期" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "审核人" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "名称" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "推送备注" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "合计数量" : mydgvwritecol(ij) = GetType(Decimal) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ' ij ends at 10 after the last column, so the three arrays shrink to 11 entries. The same
        ' index then matches across name, type and visibility.
        ReDim Preserve mydgvcol(0 To ij) : ReDim Preserve mydgvwritecol(0 To ij) : ReDim Preserve mydgvvisablecol(0 To ij)
        mydt = New DataTable
        ' Columns are added in array order with their declared types, so 序号 holds Integer values
        ' and 合计数量 holds Decimal values.
        For ij = 0 To mydgvcol.GetUpperBound(0)
            mydt.Columns.Add(mydgvcol(ij), mydgvwritecol(ij))
        Next
        ' The old binding is dropped before the helper class receives the new table and grid.
        dgv.DataSource = Nothing
        myDataGridView1.T_Add_NO = True
        myDataGridView1.T_Dgv = dgv
        myDataGridView1.T_Dt = mydt
        myDataGridView1.T_RowHeadersVisible = True
        myDataGridView1.T_SQLreader = Nothing
        myDataGridView1.T_Sumcol_hjcols = New String() {}
        myDataGridView1.T_Sumcol_Text = ""
        myDataGridView1.T_table_Name = ""

        myDataGridView1.T_DGVCOL_name = mydgvcol
        myDataGridView1.T_DGVCOL_DispFlag = mydgvvisablecol

        ' The helper takes the grid, the table, the column names and the display flags set above,
        ' and does the binding from that state. All of these properties must be set before this
        ' call.
        myDataGridView1.OC_Dt_To_Dgv()
        dgv.ReadOnly = True
    End Sub
    '接收历史
    Public Function dgvhistory_load(ywlx As String) As Boolean
        ' Opens a new report form, shows it, and fills its grid with documents that have already
        ' been received. There are two sources: approved 业务单据 rows with a non-empty 推送接收日期, then
        ' 推送消息 rows with a non-empty 推送接收人. The return value is True on success and False after an
        ' error message.
        Dim outform As New frmFrom_Report
        outform.pandisp_text.Visible = False
        outform.Text = "接收历史"
        outform.LBmain.Text = outform.Text
        outform.Show()
        outform.btnlookdj.Visible = True

        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Try


            ' Quotes a bare type so it can go straight into the IN (...) clause below.
            ywlx = proc_ywlx(ywlx)
            dgvhistory_init(outform.DGV) '初始化datagridview
            Dim mydt As DataTable
            Dim mydr As DataRow
            Dim myKH As New Class_Kh
            Dim myGYS As New Class_GYS
            mydt = New DataTable
            ' This reuses the DataTable that dgvhistory_init bound. If init has not run,
            ' DataSource holds no table and Rows.Clear throws into the Catch.
            mydt = outform.DGV.DataSource
            mydt.Rows.Clear()
            ' Only approved documents that carry a receive date are listed, newest receive date
            ' first.
            mystr = "select 推送接收人,推送接收日期,业务类型,单据编号,日期,审核日期,单位编号,单位类型,合计数量,推送备注,审核人 from 业务单据 where 推送给业务 in (" & ywlx & ")  and 推送接收日期<>'' and 已审核=true  order by 推送接收日期 desc "

            ' The reader is still Nothing at this point, so this guard does nothing on the first
            ' query. It only matters if the code is reordered.
            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            ' RunSql is given the reader by reference, and the loop below reads from the reader it
            ' leaves behind.
            CNmain.RunSql(mystr, mySQLreader)

            Do While mySQLreader.Read

                mydr = mydt.NewRow
                ' The row number is taken before the row is added, which gives 1-based numbering.
                ' Example: with 4 rows already in the table, the new row gets 5.
                mydr("序号") = mydt.Rows.Count + 1
                mydr("接收人") = mySQLreader("推送接收人")
                mydr("接收日期") = mySQLreader("推送接收日期")
                mydr("业务类型") = mySQLreader("业务类型")
                mydr("单据编号") = mySQLreader("单据编号")
                mydr("制单日期") = mySQLreader("日期")
                mydr("审核日期") = mySQLreader("审核日期")

                mydr("审核人") = mySQLreader("审核人")
                ' The unit code is stored first as a fallback. For 客户 and 供应商 it is replaced by
                ' the looked-up name; any other 单位类型 keeps the raw code.
                mydr("名称") = mySQLreader("单位编号")
                Select Case mySQLreader("单位类型")
                    Case "客户"
                        mydr("名称") = myKH.Get_kh_Mc(mySQLreader("单位编号"))
                    Case "供应商"
                        mydr("名称") = myGYS.Get_Gys_Mc(mySQLreader("单位编号"))

                End Select
                ' The helper converts the field before it goes into the Decimal column.
                mydr("合计数量") = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(mySQLreader("合计数量"))
                mydr("推送备注") = mySQLreader("推送备注")
                mydt.Rows.Add(mydr)
            Loop
            ' The second source is push messages that already have a receiver. Their rows are
            ' appended after all document rows, so the two groups are each sorted on their own
            ' rather than merged by date.
            mystr = "select 推送接收人,推送接收日期,业务类型,单据编号,日期,推送部门,推送给业务,制单人,推送备注,推送接收人  from 推送消息 where 推送给业务 in (" & ywlx & ") and 推送接收人<>'' order by 推送接收日期 desc"

            ' The first reader must be closed before RunSql opens another on the same connection,
            ' because an OleDb connection allows only one open data reader.
            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)

            Do While mySQLreader.Read

                mydr = mydt.NewRow
                ' Numbering continues from the first query. Example: after 6 document rows, the
                ' first message row is numbered 7.
                mydr("序号") = mydt.Rows.Count + 1
                mydr("接收人") = mySQLreader("推送接收人")
                mydr("接收日期") = mySQLreader("推送接收日期")
                mydr("业务类型") = mySQLreader("业务类型")
                mydr("单据编号") = mySQLreader("单据编号")
                mydr("制单日期") = mySQLreader("日期")
                ' A message has no approval step, so its 日期 fills both date columns and 制单人 fills
                ' 审核人.
                mydr("审核日期") = mySQLreader("日期")
                mydr("审核人") = mySQLreader("制单人")
                ' Messages have no trading unit, so 推送部门 is shown in the 名称 column instead.
                mydr("名称") = mySQLreader("推送部门")
                ' A message has no quantity, so 0 keeps the Decimal column non-null.
                mydr("合计数量") = 0
                mydr("推送备注") = mySQLreader("推送备注")
                mydt.Rows.Add(mydr)
            Loop
            ' The table is assigned back to DataSource after both loops have run.
            outform.DGV.DataSource = mydt
            Return True
        Catch ex As Exception

            ' Any failure, such as a missing column or a null cell value, ends here. The form
            ' stays open with whatever rows were added before the error.
            MessageBox.Show("显示待接收信息失败!" & vbCrLf & ex.Message)
            Return False
        Finally

            ' This runs on the success path as well, after Return True, so the last reader is
            ' always closed.
            If Not IsNothing(mySQLreader) Then mySQLreader.Close()


        End Try
    End Function
    '接收历史
    '待接收单据列表
    Private Sub dgvupyw_init(ByRef DGV As DataGridView)
        ' This is the pending-list version of dgvhistory_init. It has 9 columns, without 接收人 and
        ' 接收日期. dgvupyw_load writes to these names and reads the bound DataTable back from
        ' DGV.DataSource.
        Dim myDataGridView1 As New Class_SQLRD_DT_DGV '对datagridview型的表操作
        Dim mydgvcol() As String
        Dim mydgvwritecol() As Type
        Dim mydgvvisablecol() As Boolean
        Dim mydgvfmstr() As String
        Dim ij As Integer

        ReDim mydgvcol(0 To 100)
        ReDim mydgvwritecol(0 To 100)
        ReDim mydgvvisablecol(0 To 100)
        ReDim mydgvfmstr(0 To 100)

        Dim mydt As New DataTable
        ij = 0
        mydgvcol(ij) = "序号" : mydgvwritecol(ij) = GetType(Integer) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "业务类型" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "单据编号" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "制单日期" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "审核日期" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "审核人" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "名称" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "推送备注" : mydgvwritecol(ij) = GetType(String) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ij = ij + 1 : mydgvcol(ij) = "合计数量" : mydgvwritecol(ij) = GetType(Decimal) : mydgvvisablecol(ij) = True : mydgvfmstr(ij) = ""
        ' ij ends at 8, so the name, type and visibility arrays each keep 9 entries.
        ReDim Preserve mydgvcol(0 To ij) : ReDim Preserve mydgvwritecol(0 To ij) : ReDim Preserve mydgvvisablecol(0 To ij)
        mydt = New DataTable
        For ij = 0 To mydgvcol.GetUpperBound(0)
            mydt.Columns.Add(mydgvcol(ij), mydgvwritecol(ij))
        Next
        DGV.DataSource = Nothing
        myDataGridView1.T_Add_NO = True
        myDataGridView1.T_Dgv = DGV
        myDataGridView1.T_Dt = mydt
        myDataGridView1.T_RowHeadersVisible = True
        myDataGridView1.T_SQLreader = Nothing
        myDataGridView1.T_Sumcol_hjcols = New String() {}
        myDataGridView1.T_Sumcol_Text = ""
        myDataGridView1.T_table_Name = ""

        myDataGridView1.T_DGVCOL_name = mydgvcol
        myDataGridView1.T_DGVCOL_DispFlag = mydgvvisablecol

        myDataGridView1.OC_Dt_To_Dgv()
        DGV.ReadOnly = True
    End Sub
    '待接收单据列表
    Public Function dgvupyw_load(ByRef dgv As DataGridView, ywlx As String) As Boolean
        ' Fills a caller-supplied grid with documents not yet received: approved 业务单据 rows whose
        ' 推送接收日期 is empty, then 推送消息 rows with both receiver and receive date empty. The return
        ' value is True on success and False after an error message.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Try

            ywlx = proc_ywlx(ywlx)
            dgvupyw_init(dgv) '初始化datagridview
            Dim mydt As DataTable
            Dim mydr As DataRow
            Dim myKH As New Class_Kh
            Dim myGYS As New Class_GYS
            mydt = New DataTable
            ' This depends on dgvupyw_init, called just above, having bound the 9-column
            ' DataTable.
            mydt = dgv.DataSource
            mydt.Rows.Clear()
            ' Pending means approved with an empty receive date. This list always reads 业务单据 and
            ' does not filter on 单据状态, while Get_Djnum_sendmessage switches table and excludes
            ' 已完成, so the badge count and this list can differ.
            mystr = "select 业务类型,单据编号,日期,审核日期,单位编号,单位类型,合计数量,推送备注,审核人 from 业务单据 where 推送给业务 in (" & ywlx & ")  and 推送接收日期='' and 已审核=true  order by id desc"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)

            Do While mySQLreader.Read

                mydr = mydt.NewRow
                mydr("序号") = mydt.Rows.Count + 1
                mydr("业务类型") = mySQLreader("业务类型")
                mydr("单据编号") = mySQLreader("单据编号")
                mydr("制单日期") = mySQLreader("日期")
                mydr("审核日期") = mySQLreader("审核日期")
                mydr("审核人") = mySQLreader("审核人")
                mydr("名称") = mySQLreader("单位编号")
                Select Case mySQLreader("单位类型")
                    Case "客户"
                        mydr("名称") = myKH.Get_kh_Mc(mySQLreader("单位编号"))
                    Case "供应商"
                        mydr("名称") = myGYS.Get_Gys_Mc(mySQLreader("单位编号"))

                End Select
                mydr("合计数量") = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(mySQLreader("合计数量"))
                mydr("推送备注") = mySQLreader("推送备注")
                mydt.Rows.Add(mydr)
            Loop
            ' Unreceived messages are appended after the document rows, newest 日期 first.
            mystr = "select 业务类型,单据编号,日期,推送部门,推送给业务,制单人,推送备注,推送接收人,推送接收日期 from 推送消息 where 推送给业务 in (" & ywlx & ") and 推送接收人=''  and 推送接收日期='' order by 日期 desc"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)

            Do While mySQLreader.Read

                mydr = mydt.NewRow
                ' Numbering continues across both queries, as in the history loader.
                mydr("序号") = mydt.Rows.Count + 1

                mydr("业务类型") = mySQLreader("业务类型")
                mydr("单据编号") = mySQLreader("单据编号")
                mydr("制单日期") = mySQLreader("日期")
                mydr("审核日期") = mySQLreader("日期")
                mydr("审核人") = mySQLreader("制单人")
                mydr("名称") = mySQLreader("推送部门")
                mydr("合计数量") = 0
                mydr("推送备注") = mySQLreader("推送备注")
                mydt.Rows.Add(mydr)
            Loop
            ' The grid is rebound to the filled table.
            dgv.DataSource = mydt
            Return True
        Catch ex As Exception

            MessageBox.Show("显示待接收信息失败!" & vbCrLf & ex.Message)
            Return False
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()


        End Try
    End Function
    '待接收单据列表
    '针对业务的单据数量信息======================================================================================
    '返回接收的消息数据
    Public Function Get_Djnum_sendmessage(ywlx As String) As Integer
        ' Counts pending items for the badge as the sum of two counts: unreceived approved
        ' documents that are not 已完成, and unreceived push messages. It returns 0 after showing an
        ' error.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Dim mydjnum As Integer = 0
        Try
            mydjnum = 0
            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            ' Surrounding quotes are stripped only so the value can be compared with the names
            ' here. Example: "'费用支出'" becomes 费用支出 and selects 收入费用. A list such as
            ' "'费用支出','销售订单'" trims to 费用支出','销售订单, matches neither name, and stays on 业务单据.
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select
            ' This uses the table chosen above. The message count below always uses 推送消息.
            mystr = "select count(*) as djnum from " & mytablename & " where 推送给业务 in (" & ywlx & ")  and 推送接收日期='' and 已审核=true and 单据状态 <> '已完成'"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)

            ' count(*) returns exactly one row, so in practice this branch is always taken.
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                ' The count field is converted implicitly when it is added to the Integer total.
                mydjnum = mydjnum + mySQLreader("djnum")
            End If


            mystr = "select count(*) as djnum from 推送消息 where 推送给业务 in (" & ywlx & ") and 推送接收人=''  and 推送接收日期=''"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)

            If mySQLreader.HasRows Then
                mySQLreader.Read()
                mydjnum = mydjnum + mySQLreader("djnum")
            End If
            ' Finally still runs after this Return and closes the second reader.
            Return mydjnum
        Catch ex As Exception

            MessageBox.Show("获取待接收信息失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()


        End Try
    End Function
    ''' <summary>
    ''' Wraps the value in single quotes only when it contains none. Example: 销售订单 becomes '销售订单'.
    ''' "'a','b'" passes through unchanged, so callers may supply a full IN list. A bare value that
    ''' contains a quote is not wrapped.
    ''' </summary>
    Private Function proc_ywlx(ByVal ywlx As String) As String
        If ywlx.IndexOf("'") = -1 Then ywlx = "'" & ywlx & "'"
        Return ywlx
    End Function
    '返回未完成的单据数
    Public Function Get_Djnum_NO_WC(ByVal ywlx As String) As Integer
        ' Counts approved, non-void documents of the given types whose 单据状态 is not 已完成. The same
        ' conditions appear in Get_find_hz_Strsql under llbwwcdj, so the badge and the opened list
        ' agree.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        ' The result is held in the function name. Exit Function below returns it, while the Catch
        ' path returns 0 explicitly.
        Get_Djnum_NO_WC = 0
        Try

            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            ' This uses the same table switch as Get_Djnum_sendmessage: only a single quoted 费用支出
            ' or 其它收入 goes to 收入费用.
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select

            mystr = "select count(*) as djnum from " & mytablename & " where 业务类型 in (" & ywlx & ") and 已审核 =true and 作废=false  "
            mystr = mystr & " and 单据状态<>'已完成'"


            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                ' The conversion helper turns the count field into the returned Integer.
                Get_Djnum_NO_WC = Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(mySQLreader("djnum"))
            Else

            End If
            ' Finally still closes the reader after this exit.
            Exit Function
        Catch ex As Exception

            MessageBox.Show("返回未完成的单据数失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

        End Try

    End Function
    '返回待审核的单据数
    Public Function Get_Djnum_DSH(ByVal ywlx As String) As Integer
        ' Counts non-void documents that are not yet approved. It matches the llbdshdj filter in
        ' Get_find_hz_Strsql.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Get_Djnum_DSH = 0
        Try

            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select


            ' Void rows are excluded here, so a rejected-as-void draft is not counted as awaiting
            ' approval.
            mystr = "select count(*) as djnum from " & mytablename & " where 业务类型 in (" & ywlx & ") and 已审核 =false and 作废=false  "


            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                Get_Djnum_DSH = Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(mySQLreader("djnum"))
            Else

            End If
            Exit Function
        Catch ex As Exception

            MessageBox.Show("返回待审核的单据数失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

        End Try

    End Function
    '返回指定时间里新增的单据数
    Public Function Get_Djnum_Time_NewAdd(ByVal ywlx As String, ByVal sd1 As Date, ByVal ed2 As Date) As Integer
        ' Counts non-void documents whose 日期 lies between sd1 and ed2. It matches the llb1new,
        ' llb3new and llb7new filters, which pass today-based bounds.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Get_Djnum_Time_NewAdd = 0
        Try

            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select


            mystr = "select count(*) as djnum from " & mytablename & " where 业务类型 in (" & ywlx & ")  and 作废 = false"

            ' between includes both ends, so a record stamped exactly at sd1 or ed2 is counted.
            ' Both dates are formatted with the shared OC_format_DateTime, so any time of day in
            ' sd1 and ed2 is kept.
            mystr = mystr & " and [日期] between ###" & sd1.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & ed2.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                Get_Djnum_Time_NewAdd = Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(mySQLreader("djnum"))
            Else

            End If
            Exit Function
        Catch ex As Exception

            MessageBox.Show("返回指定时间里新增的单据数失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

        End Try

    End Function
    '返回指定时间里审核的单据数
    Public Function Get_Djnum_Time_SH(ByVal ywlx As String, ByVal sd1 As Date, ByVal ed2 As Date) As Integer
        ' Counts approved, non-void documents by 审核日期 within sd1 to ed2. It matches the llb*sh
        ' branches of Get_find_hz_Strsql.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Get_Djnum_Time_SH = 0
        Try

            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select

            mystr = "select count(*) as djnum from " & mytablename & " where 业务类型 in (" & ywlx & ") and 已审核=true and 作废 = false"

            ' The approval date is the one filtered on, not the creation 日期, so an old document
            ' approved inside the range is counted.
            mystr = mystr & " and [审核日期] between ###" & sd1.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & ed2.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                Get_Djnum_Time_SH = Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(mySQLreader("djnum"))
            Else

            End If
            Exit Function
        Catch ex As Exception

            MessageBox.Show("返回指定时间里审核的单据数失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

        End Try
    End Function
    '返回指定时间里完成的单据数
    Public Function Get_Djnum_Time_WC(ByVal ywlx As String, ByVal sd1 As Date, ByVal ed2 As Date) As Integer
        ' Counts completed, approved, non-void documents whose 状态更新日期 falls within sd1 to ed2. It
        ' matches the llb*wc branches of Get_find_hz_Strsql.
        Dim mySQLreader As OleDb.OleDbDataReader = Nothing
        Dim mystr As String = ""
        Get_Djnum_Time_WC = 0
        Try

            ywlx = proc_ywlx(ywlx)
            Dim mytablename As String = "业务单据"
            Select Case ywlx.Trim("'")
                Case "费用支出", "其它收入"
                    mytablename = "收入费用"
            End Select


            mystr = "select count(*) as djnum from " & mytablename & " where 业务类型 in (" & ywlx & ") and 已审核=true  and 作废 = false"
            mystr = mystr & " and 单据状态='已完成'"

            ' Completion is dated by 状态更新日期, the same column the wc filter uses.
            mystr = mystr & " and [状态更新日期] between ###" & sd1.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & ed2.ToString(Mdl_全局变量.OC_format_DateTime) & "###"

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

            CNmain.RunSql(mystr, mySQLreader)
            If mySQLreader.HasRows Then
                mySQLreader.Read()
                Get_Djnum_Time_WC = Mdl_公共子程序.OC_DbFiledVal_Ret_IntegetVal(mySQLreader("djnum"))
            Else

            End If
            Exit Function
        Catch ex As Exception

            MessageBox.Show("返回新增的单据数失败!" & vbCrLf & ex.Message)
            Return 0
        Finally

            If Not IsNothing(mySQLreader) Then mySQLreader.Close()

        End Try
    End Function
    '查看单据
    Public Sub Look_Dj(ByRef DGV As DataGridView)
        ' Opens the document on the grid's current row. It needs a current row and both the 单据编号
        ' and 业务类型 columns; otherwise it returns without opening anything.
        If DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请选择一个单据!")
            Exit Sub
        End If
        ' The check result is trusted as is: a False result stops here before any cell is read by
        ' name.
        If Check_DGV_ColName_Exist_Flag(DGV, "单据编号") = False Then Exit Sub
        If Check_DGV_ColName_Exist_Flag(DGV, "业务类型") = False Then Exit Sub

        Dim myname As String = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Dim myywlx As String = DGV.CurrentRow.Cells("业务类型").Value.ToString


        ' The number and type read from the row are passed on together with fixed values for the
        ' remaining arguments.
        Ywdj_Look_DJ(myname, myywlx, False, "", False)

    End Sub
    '针对业务的单据数量信息======================================================================================
    '弹出相应的查找窗口----业务相关窗口
    Public Sub Disp_djnum_window(ByVal ywlx As String, ByVal click_ob_name As String)
        ' Opens the find window for one business type and applies the filter that belongs to the
        ' clicked badge. Types without a case, and not containing 借出, open nothing.
        Dim outform As frmyw_qtsr_find
        Dim myfindstr As String

        ' ywlx is matched exactly and is not run through proc_ywlx first, so only a bare type name
        ' such as 其它收入 matches. A quoted value falls to Case Else.
        Select Case ywlx
            Case "其它收入"
                outform = New frmyw_qtsr_find
                outform.Show()
                ' Each branch follows the same order: show the form, call close_Fun_Btn on it,
                ' then build the filter and hand it over under the key outform_in_sqlstr.
                outform.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                ' As shown, Get_find_hz_Strsql always returns at least its where clause, so this
                ' condition holds and the filter is passed every time.
                If myfindstr <> "" Then outform.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "费用支出"
                Dim outfyzc As frmyw_fyzc_find
                outfyzc = New frmyw_fyzc_find
                outfyzc.Show()
                outfyzc.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outfyzc.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "生产流程表"
                Dim outform_sc As frmyw_sclcb_find
                outform_sc = New frmyw_sclcb_find
                outform_sc.Show()
                outform_sc.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_sc.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "销售报价"


                Dim outform_xsbj As frmyw_xsbj_find
                outform_xsbj = New frmyw_xsbj_find
                outform_xsbj.Show()
                outform_xsbj.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_xsbj.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "销售合同"


                Dim outform_xsht As frmyw_xsht_find
                outform_xsht = New frmyw_xsht_find
                outform_xsht.Show()
                outform_xsht.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_xsht.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "销售订单"
                Dim outform_xsdd As frmyw_xsdd_find
                outform_xsdd = New frmyw_xsdd_find
                outform_xsdd.Show()
                outform_xsdd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_xsdd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "销售出库单"
                Dim outform_xsckd As frmyw_xsckd_find
                outform_xsckd = New frmyw_xsckd_find
                outform_xsckd.Show()
                outform_xsckd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_xsckd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "采购询价"


                Dim outform_cgxj As frmyw_cgxj_find
                outform_cgxj = New frmyw_cgxj_find
                outform_cgxj.Show()
                outform_cgxj.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cgxj.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "采购合同"


                Dim outform_cght As frmyw_cght_find
                outform_cght = New frmyw_cght_find
                outform_cght.Show()
                outform_cght.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cght.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "采购订单"


                Dim outform_cgdd As frmyw_cgdd_find
                outform_cgdd = New frmyw_cgdd_find
                outform_cgdd.Show()
                outform_cgdd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cgdd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "采购到货单"


                Dim outform_cgdhd As frmyw_cgdhd_find
                outform_cgdhd = New frmyw_cgdhd_find
                outform_cgdhd.Show()
                outform_cgdhd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cgdhd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "采购验收"


                Dim outform_cgys As frmyw_cgys_find
                outform_cgys = New frmyw_cgys_find
                outform_cgys.Show()
                outform_cgys.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cgys.Find_sp_hz("outform_in_sqlstr", myfindstr)


            Case "采购入库单"
                Dim outform_cgrkd As frmyw_cgrkd_Find
                outform_cgrkd = New frmyw_cgrkd_Find
                outform_cgrkd.Show()
                outform_cgrkd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_cgrkd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "生产验收单"


                Dim outform_scys As frmyw_scrkys_find
                outform_scys = New frmyw_scrkys_find
                outform_scys.Show()
                outform_scys.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_scys.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "生产到货单"


                Dim outform_scdhd As frmyw_scrkdhd_find
                outform_scdhd = New frmyw_scrkdhd_find
                outform_scdhd.Show()
                outform_scdhd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_scdhd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "生产任务单"


                Dim outform_scrwd As frmyw_scrwd_find
                outform_scrwd = New frmyw_scrwd_find
                outform_scrwd.Show()
                outform_scrwd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_scrwd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "盘点单"
                Dim outform_pd As frmyw_pdd_find
                outform_pd = New frmyw_pdd_find
                outform_pd.Show()
                outform_pd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_pd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "报损单"
                Dim outform_bs As frmyw_bsd_find
                outform_bs = New frmyw_bsd_find
                outform_bs.Show()
                outform_bs.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_bs.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "报废单"
                Dim outform_bf As frmyw_bfd_find
                outform_bf = New frmyw_bfd_find
                outform_bf.Show()
                outform_bf.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_bf.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "调价单"
                Dim outform_chtjd As frmyw_chtjd_find
                outform_chtjd = New frmyw_chtjd_find
                outform_chtjd.Show()
                outform_chtjd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_chtjd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "形态转换单"
                Dim outform_xtzhd As frmyw_xtzhd_find
                outform_xtzhd = New frmyw_xtzhd_find
                outform_xtzhd.Show()
                outform_xtzhd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_xtzhd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "领料出库单"
                Dim outform_llckd As frmyw_llckd_find
                outform_llckd = New frmyw_llckd_find
                outform_llckd.Show()
                outform_llckd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_llckd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "生产入库单"
                Dim outform_scrkd As frmyw_scrkd_find
                outform_scrkd = New frmyw_scrkd_find
                outform_scrkd.Show()
                outform_scrkd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_scrkd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "其它出库"
                Dim outform_qtckd As frmyw_qtcrk_find
                ' The same find form class serves both 其它出库 and 其它入库; the constructor argument
                ' selects which one.
                outform_qtckd = New frmyw_qtcrk_find("其它出库")
                outform_qtckd.Show()
                outform_qtckd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_qtckd.Find_sp_hz("outform_in_sqlstr", myfindstr)

            Case "其它入库"
                Dim outform_qtrkd As frmyw_qtcrk_find
                outform_qtrkd = New frmyw_qtcrk_find("其它入库")
                outform_qtrkd.Show()
                outform_qtrkd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_qtrkd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "委托外加工单"
                Dim outform_wtwjg As frmyw_wtwjgd_find
                outform_wtwjg = New frmyw_wtwjgd_find
                outform_wtwjg.Show()
                outform_wtwjg.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_wtwjg.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "外加工出库单"
                Dim outform_wckd As frmyw_wjgckd_find
                outform_wckd = New frmyw_wjgckd_find
                outform_wckd.Show()
                outform_wckd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_wckd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "外加工入库单"
                Dim outform_wrkd As frmyw_wjgrkd_find
                outform_wrkd = New frmyw_wjgrkd_find
                outform_wrkd.Show()
                outform_wrkd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_wrkd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case "转仓单"
                Dim outform_zcd As frmyw_zcd_find
                outform_zcd = New frmyw_zcd_find
                outform_zcd.Show()
                outform_zcd.close_Fun_Btn()
                myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                If myfindstr <> "" Then outform_zcd.Find_sp_hz("outform_in_sqlstr", myfindstr)
            Case Else
                ' Every type whose name contains 借出 shares one find form. Any other unmatched type
                ' leaves the method without opening a window.
                If ywlx.IndexOf("借出") >= 0 Then
                    Dim outform_jq As frmyw_jq_find
                    outform_jq = New frmyw_jq_find
                    outform_jq.Show()
                    outform_jq.close_Fun_Btn()
                    myfindstr = Get_find_hz_Strsql(click_ob_name, ywlx)
                    If myfindstr <> "" Then outform_jq.Find_sp_hz("outform_in_sqlstr", myfindstr)
                End If


        End Select

    End Sub
    '返回查询语句
    Public Function Get_find_hz_Strsql(ByVal click_ob_name As String, ByVal ywlx As String) As String
        ' Returns a where clause for a find window. It always starts with the 业务类型 IN filter and
        ' adds the conditions that match the clicked badge name. The conditions mirror the
        ' Get_Djnum_* counts so the list shows the rows behind the number. An unknown name returns
        ' only the type filter.
        Dim mystr As String = ""

        ywlx = proc_ywlx(ywlx)
        mystr = " where 业务类型 in (" & ywlx & ")"
        ' Both sides are upper-cased, so llbDSHdj and LLBDSHDJ select the same branch.
        Select Case click_ob_name.ToUpper
            Case "llbdshdj".ToUpper
                ' Same conditions as Get_Djnum_DSH.
                mystr = mystr & " and 已审核 =false and 作废 = false "
            Case "llbwwcdj".ToUpper
                ' Same conditions as Get_Djnum_NO_WC.
                mystr = mystr & " and 已审核 =true and 作废 = false "
                mystr = mystr & " and 单据状态<>'已完成'"
            Case "llb1new".ToUpper, "llb3new".ToUpper, "llb7new".ToUpper
                ' The Now default is replaced in every inner case, because the inner Select covers
                ' exactly the three names of the outer case.
                Dim mystart As Date = Now
                ' The end bound is always today at 23:59:59, built from today's date in
                ' OC_format_Date.
                Dim myenddate As Date = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "23:59:59")
                Select Case click_ob_name.ToUpper
                    Case "llb1new".ToUpper
                        ' llb1new starts at today 00:00:00, so the range is the whole current day.
                        mystart = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb3new".ToUpper
                        ' Today counts as one day of the range: llb3 starts two days back and llb7
                        ' six days back. With today as day 10, llb3 covers day 8 00:00:00 to day
                        ' 10 23:59:59. A record stamped exactly 00:00:00 on the first day falls
                        ' inside.
                        mystart = CDate(Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb7new".ToUpper
                        mystart = CDate(Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")

                End Select
                ' The new branch checks only 作废, matching Get_Djnum_Time_NewAdd, so unapproved
                ' documents are included.
                mystr = mystr & " and 作废 = false "
                mystr = mystr & " and [日期] between ###" & mystart.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & myenddate.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            Case "llb1sh".ToUpper, "llb3sh".ToUpper, "llb7sh".ToUpper
                Dim mystart As Date = Now
                ' The sh branches use the same day bounds as the new branches: today, the last 3
                ' days or the last 7 days, ending today at 23:59:59.
                Dim myenddate As Date = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "23:59:59")
                Select Case click_ob_name.ToUpper
                    Case "llb1sh".ToUpper
                        mystart = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb3sh".ToUpper
                        mystart = CDate(Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb7sh".ToUpper
                        ' With today as day 10, llb7sh starts at day 4 00:00:00.
                        mystart = CDate(Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")

                End Select
                mystr = mystr & " and 已审核=true  and 作废 = false "
                ' This filters on 审核日期, matching Get_Djnum_Time_SH.
                mystr = mystr & " and [审核日期] between ###" & mystart.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & myenddate.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
            Case "llb1wc".ToUpper, "llb3wc".ToUpper, "llb7wc".ToUpper
                Dim mystart As Date = Now
                Dim myenddate As Date = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "23:59:59")
                Select Case click_ob_name.ToUpper
                    Case "llb1wc".ToUpper
                        mystart = CDate(Now.ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb3wc".ToUpper
                        mystart = CDate(Now.AddDays(-2).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")
                    Case "llb7wc".ToUpper
                        mystart = CDate(Now.AddDays(-6).ToString(Mdl_全局变量.OC_format_Date) & " " & "00:00:00")

                End Select
                ' Completed rows must also be approved and not void, as in Get_Djnum_Time_WC.
                mystr = mystr & " and 已审核=true  and 作废 = false "
                mystr = mystr & " and 单据状态='已完成'"
                ' This filters on 状态更新日期, the same completion date the count uses.
                mystr = mystr & " and [状态更新日期] between ###" & mystart.ToString(Mdl_全局变量.OC_format_DateTime) & "### and ###" & myenddate.ToString(Mdl_全局变量.OC_format_DateTime) & "###"
        End Select
        ' For an unrecognised click_ob_name, no Case matches and only " where 业务类型 in (...)" is
        ' returned.
        Return mystr
    End Function
#Region "推送消息         结果 是否执行完成 发送人 接收人"
    '接收推送消息，返回true函数执行完成
    Public Function Rec_sendmessage(ByRef dgv As DataGridView) As Boolean
        ' Marks chosen rows as received. It collects 单据编号 and 业务类型 from the selected rows into two
        ' parallel arrays and calls Ywdj_Set_DjSendRecRq once per pair. It returns True when that
        ' ran, and False on cancel, on an empty choice or on error.
        Dim djbh() As String = New String() {}
        Dim djlx() As String = New String() {}
        ' -1 means nothing has been collected. Each accepted row raises it by one, so after the
        ' loop it equals the last valid index.
        Dim djbh_num As Integer = -1

        Dim myflag As Boolean = False
        Dim mydjbh As String = ""
        Try
            ' Answering No returns False before any grid row is read.
            If MsgBox("确认要将表格中选中的单据确认为已接收处理消息状态吗?", MsgBoxStyle.YesNo) = vbNo Then Return False

            ' Rows are visited in grid order and only selected ones are taken. Example: three
            ' selected rows, one with a blank 单据编号, leave djbh_num at 1 and two entries.
            For Each dr As DataGridViewRow In dgv.Rows
                If dr.Selected Then
                    ' A cell Value of Nothing throws on ToString, which lands in the Catch and
                    ' shows the failure message.
                    mydjbh = OC_DbFiledVal_Ret_StrVal(dr.Cells("单据编号").Value.ToString)
                    If mydjbh = "" Then Continue For

                    djbh_num = djbh_num + 1
                    ' Both arrays are grown together with Preserve, so index i in djbh always
                    ' pairs with index i in djlx.
                    ReDim Preserve djbh(0 To djbh_num)
                    ReDim Preserve djlx(0 To djbh_num)
                    djbh(djbh_num) = mydjbh
                    djlx(djbh_num) = OC_DbFiledVal_Ret_StrVal(dr.Cells("业务类型").Value.ToString)

                    myflag = True
                End If
            Next
            ' If no selected row gave a number, the current row is used instead, and only when its
            ' 单据编号 is non-empty.
            If myflag = False Then
                If Not IsNothing(dgv.CurrentRow) Then
                    mydjbh = OC_DbFiledVal_Ret_StrVal(dgv.CurrentRow.Cells("单据编号").Value.ToString)
                    If mydjbh <> "" Then
                        djbh_num = 0
                        ReDim djbh(0 To djbh_num)
                        ReDim djlx(0 To djbh_num)
                        djbh(djbh_num) = mydjbh
                        djlx(djbh_num) = OC_DbFiledVal_Ret_StrVal(dgv.CurrentRow.Cells("业务类型").Value.ToString)
                    End If
                End If
            End If
            ' Still -1 here means neither the selection nor the current row produced a document
            ' number.
            If djbh_num < 0 Then
                MessageBox.Show("请选择一个单据!")
                Return False
            End If
            ' Each pair is updated with its own call. An exception partway leaves earlier
            ' documents already marked, and the Catch reports the failure.
            For i As Integer = 0 To djbh_num
                Ywdj_Set_DjSendRecRq(djbh(i), djlx(i))
            Next
            Return True
        Catch ex As Exception


            ' The user is shown the failure message and the function returns False.
            MessageBox.Show("置推送消息为接收状态失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

#End Region

End Module
End Namespace
