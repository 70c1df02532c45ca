' Brings the main database's permission and lookup data up to a fixed baseline. Every admin-group
' employee gets an "all" scope row in the customer, warehouse and supplier tables, the admin group
' gets one login permission row, and a set of document-status categories is added where missing. A
' single data reader, MRD, is reused for each query step and closed before every reuse and again
' in Finally. Any exception stops the remaining steps and is shown to the user instead of being
' passed to the caller.
Partial Module Mdl_软件更新
    ''' <summary>
    ''' Module-level scratch buffer that each step overwrites, so after a failure it holds the last
    ''' statement built.
    ''' </summary>
    Dim SQLstr As String = ""

    ''' <summary>
    ''' When no database is passed, CNmain is used; because the parameter is ByRef, a caller passing
    ''' a variable that is Nothing gets that variable set to CNmain.
    ''' </summary>
    Public Sub Must_Update(Optional ByRef UpDB As MyDB = Nothing)
        Dim MRD As System.Data.OleDb.OleDbDataReader = Nothing ''Read from Main DB
        Try
            If IsNothing(UpDB) Then UpDB = CNmain

            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            ' Deleting the admins' rows before re-inserting keeps exactly one "all" row per admin,
            ' so repeated runs add no duplicates. Example: admins A01 and A02 with three old rows
            ' end with two rows, each 所有 in all three columns.
            SQLstr = "delete * from 员工客户 where 工号 in (" & SQLstr & ")"
            UpDB.RunSql(SQLstr)
            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            If Not IsNothing(MRD) Then MRD.Close()
            UpDB.RunSql(SQLstr, MRD)
            Do While MRD.Read
                ' Single quotes are doubled so the ID stays inside the SQL literal, e.g. O'Neil
                ' becomes O''Neil.
                UpDB.RunSql("insert into  员工客户 (工号,国别,省份,地区) values ('" & Replace(MRD("工号").ToString(), "'", "''") & "','所有','所有','所有')")
            Loop

            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            ' Same delete-then-reinsert pattern as the customer table, giving each admin one
            ' warehouse row of 所有.
            SQLstr = "delete * from 员工仓库 where 工号 in (" & SQLstr & ")"
            UpDB.RunSql(SQLstr)
            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            If Not IsNothing(MRD) Then MRD.Close()
            UpDB.RunSql(SQLstr, MRD)
            Do While MRD.Read
                UpDB.RunSql("insert into  员工仓库 (工号,仓库) values ('" & Replace(MRD("工号").ToString(), "'", "''") & "','所有')")
            Loop

            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            ' Same pattern again for suppliers, with 所有 as the category.
            SQLstr = "delete * from 员工供应商 where 工号 in (" & SQLstr & ")"
            UpDB.RunSql(SQLstr)
            SQLstr = "select 工号 from 员工信息 where 用户组 ='管理员'"
            If Not IsNothing(MRD) Then MRD.Close()
            UpDB.RunSql(SQLstr, MRD)
            Do While MRD.Read
                UpDB.RunSql("insert into  员工供应商 (工号,类别) values ('" & Replace(MRD("工号").ToString(), "'", "''") & "','所有')")
            Loop
            ' Deleting first leaves exactly one matching permission row after the insert.
            SQLstr = "delete * from 员工新用户组 where 名称='管理员' and 权限='登录微信小程序'"
            UpDB.RunSql(SQLstr)
            UpDB.RunSql("insert into  员工新用户组 (名称,权限) values ('管理员','登录微信小程序')")
            If Not IsNothing(MRD) Then MRD.Close()
            ' Each status is inserted only when the lookup returns no rows, so existing categories
            ' keep their own values. New rows all get order 1 and level 1.
            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='新增'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'新增',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='部分完成'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'部分完成',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='已完成'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'已完成',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='待排单'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'待排单',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='已按排采购'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'已按排采购',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='采购已入库'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'采购已入库',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='原料待配车间'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'原料待配车间',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='原料已配车间'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'原料已配车间',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='生产中'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'生产中',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='部分已入库'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'部分已入库',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='已转任务单'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'已转任务单',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='全部已入库'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'全部已入库',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()

            SQLstr = "select 类别 from 类别 where 项目='单据状态' and 类别='部分已出库'"
            UpDB.RunSql(SQLstr, MRD)
            If MRD.HasRows = False Then UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (1,'部分已出库',1,'单据状态')")
            If Not IsNothing(MRD) Then MRD.Close()
            ' This update goes through CNsys, not UpDB, so it reaches the same connection
            ' whichever database was passed.
            CNsys.RunSql("update 表格格式 set  格式='OC_format_HSL_Xsd' where 名称='单位2_换算'")
        Catch ex As Exception
            ' The exception is not rethrown, so the caller cannot tell that the upgrade failed. No
            ' transaction is opened here, so statements that already ran before the failure stay
            ' applied.
            MessageBox.Show("升级主数据库失败！" & vbCrLf & ex.Message)
        Finally
            ' Closes the reader if an exception left it open. Closing an already closed
            ' OleDbDataReader has no effect.
            If Not IsNothing(MRD) Then MRD.Close()
        End Try

    End Sub
End Module
