' Brings the 表格格式 table up to date. For each listed 名称 it looks for a row and, only when the
' checked name is missing, inserts one or more rows with their 对齐, 格式 and 列宽 values. DbUpdate_Sys
' works in three stages while FrmDbUpdate is on screen. First it runs checks against the file at
' Sys_Mdb_PathFilename through its own MyDB connection. Next, unless CNsys already holds an
' 'Email' row whose 列宽 is 80, it copies every row of upsys1022.mdb's 表格格式 from the startup folder
' into CNsys. Last it runs a second list of checks through CNsys. The first two stages report
' their own errors and carry on, while an error in the third ends the run.
Imports System.Data.OleDb
Imports lanrinia.MyVal
Imports lanrinia.MyRunTimes
Partial Module Mdl_软件更新


    ''' <summary>
    ''' Takes no arguments: the database path, password and CNsys connection it uses are not
    ''' declared in this method. The whole body sits in one outer Try so that the progress form is
    ''' closed in every case, including when a stage throws.
    ''' </summary>
    Sub DbUpdate_Sys()
        ' Created before the Try so the outer Finally can always reach it and close it.
        Dim t As New FrmDbUpdate
        ' Shared by the first and last stages. Starting as Nothing lets each IsNothing guard skip
        ' the Close on its first use.
        Dim rst As OleDbDataReader = Nothing
        Try

            ' Show does not block, so DoEvents lets the form paint before the long run of database
            ' statements below holds the UI thread.
            t.Show()
            Application.DoEvents()
            Dim Sys_Mdb_PathFilename2 As String = ""
            ' Copied into a local so the error message at the end of the first stage names the
            ' exact path that was opened. The same variable is later reused for the upsys1022.mdb
            ' path.
            Sys_Mdb_PathFilename2 = Sys_Mdb_PathFilename
            ' When the file is absent the whole first stage is skipped without a message and
            ' execution goes straight to the 'Email' check.
            If System.IO.File.Exists(Sys_Mdb_PathFilename2) = True Then
                Dim db As New MyDB
                Dim aa As Boolean = False
                ' The Boolean result of OpenDb decides whether the checks below run. With False
                ' nothing is attempted in this stage, and no Close is called either.
                aa = db.OpenDb("access", Sys_Mdb_PathFilename2, "admin", Mdb_Pass, "")
                If aa = True Then
                    Try
                        ' Every check follows the same pattern: close any reader still open,
                        ' select rows with the wanted 名称, and if HasRows is False close that
                        ' reader too before inserting. This way no reader from a previous step is
                        ' left open while the next statement runs.
                        If Not IsNothing(rst) Then rst.Close()
                        ' The select's reader comes back through rst and only HasRows is
                        ' consulted, without any Read. Any number of matching rows, duplicates
                        ' included, counts as present and blocks the insert.
                        db.RunSql("select * from 表格格式 where 名称='借取人'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' A new row always gets all four of 名称, 对齐, 格式 and 列宽. Where no 格式 is
                            ' wanted, an empty string literal is stored rather than a null.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('借取人','左','',130)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='借取'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('借取','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='组装率'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('组装率','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='组装成本'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('组装成本','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='合格数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('合格数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='不合格数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('不合格数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='到达合格数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' One check guards four inserts here. Only 到达合格数量 is looked up, and
                            ' the other three names are added alongside it when it is missing. An
                            ' existing 到达合格数量 row therefore means none of the four is inserted,
                            ' whatever the state of the other three.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('到达合格数量','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('到达不合格数量','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('完成合格数量','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('完成不合格数量','右','OC_format_Num',90)")

                        End If
                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='当前工序合格数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' Same grouped form: the presence of 当前工序合格数量 decides for itself and
                            ' for 当前工序不合格数量.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('当前工序合格数量','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('当前工序不合格数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='剩余数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('剩余数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='生产数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('生产数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='未完成数'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' The suffixed companion 未完成数2 is added only together with 未完成数 and is
                            ' never checked on its own.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('未完成数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('未完成数2','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        ' The checked name 到货数 is the third of the eight rows inserted below.
                        ' Those rows use width 80 for the first three, then 90, then 120 for the
                        ' three order-number rows. An existing 到货数 row skips all eight.
                        db.RunSql("select * from 表格格式 where 名称='到货数'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('出库数','右','OC_format_Num',80)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('入库数','右','OC_format_Num',80)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('到货数','右','OC_format_Num',80)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('验收合格数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('验收不合格数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('订单单据编号','中','',120)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('采购订单单号','中','',120)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('销售订单单号','中','',120)")

                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        ' This is the only check in this stage with an Else branch. When 已审核 is
                        ' missing it is inserted with 列宽 60. When it exists, its 对齐 is still reset
                        ' to '中', so each run overwrites whatever 对齐 value was stored there.
                        db.RunSql("select * from 表格格式 where 名称='已审核'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已审核','中','',60)")

                        Else
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("update 表格格式 set 对齐='中' where 名称='已审核'")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='组装用数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('组装用数量','右','OC_format_Num',90)")

                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='订单数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('订单数量','右','OC_format_Num',90)")

                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='出库数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('出库数量','右','OC_format_Num',90)")

                        End If


                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='出库金额'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('出库金额','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='出库成本'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' From 出库成本 on, some amount rows use the 格式 value LOA_Str_dj_xsd
                            ' rather than OC_format_Num. Both strings are written into the table
                            ' exactly as they appear here.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('出库成本','右','LOA_Str_dj_xsd',90)")
                        End If


                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='毛利'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('毛利','右','LOA_Str_dj_xsd',90)")
                        End If
                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='订单金额'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('订单金额','右','LOA_Str_dj_xsd',90)")
                        End If
                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='入库金额'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('入库金额','右','LOA_Str_dj_xsd',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='入库数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('入库数量','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='到货数量'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('到货数量','右','OC_format_Num',90)")
                            ' 到货数量2 follows 到货数量 with no check of its own, like the other suffixed
                            ' names in this stage.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('到货数量2','右','OC_format_Num',90)")
                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='订单数'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            ' 订单数 guards six inserts. When it is already present, none of 已到货数
                            ' through 已累计验收合格 is added by this block.
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('订单数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已到货数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已入库数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已出库数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已累计验收总数','右','OC_format_Num',90)")
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已累计验收合格','右','OC_format_Num',90)")

                        End If

                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='库龄'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('库龄','右','OC_format_Num',90)")
                        End If
                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='计件工序'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('计件工序','中','',100)")
                        End If
                        If Not IsNothing(rst) Then rst.Close()
                        db.RunSql("select * from 表格格式 where 名称='部门'", rst)
                        If rst.HasRows = False Then
                            If Not IsNothing(rst) Then rst.Close()
                            db.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('部门','中','',80)")
                        End If
                    Catch ex As Exception
                        ' A failure in any check ends the rest of this stage, but execution
                        ' continues after this Try: the connection is still closed and the later
                        ' stages still run. Both & and + join the strings in the message text.
                        MessageBox.Show("更新" & Sys_Mdb_PathFilename2 + "失败！" & vbCrLf & ex.Message)
                    Finally
                        ' Runs after success or failure so the reader from the last check never
                        ' outlives db's connection, which is closed next.
                        If Not IsNothing(rst) Then rst.Close()
                    End Try
                    ' Reached only when OpenDb returned True, so Close is never called on a
                    ' connection that did not open.
                    db.Close()

                End If
            End If
            ' b decides whether the upsys1022.mdb copy runs. From here on every statement goes
            ' through CNsys instead of the local MyDB, and this check sits outside any inner Try.
            Dim b = False
            If Not IsNothing(rst) Then rst.Close()
            ' The 'Email' row is the test: the copy is skipped only when that row exists and its
            ' 列宽 equals 80. No row gives b = True, a row with 列宽 100 gives b = True, and a row
            ' with 列宽 80 leaves b False. The test is repeated on every call, so the copy keeps
            ' running on each start until CNsys holds an 'Email' row of width 80.
            CNsys.RunSql("select top 1 * from 表格格式 where 名称='Email'", rst)
            If rst.HasRows = False Then
                b = True
            Else
                ' Read moves onto the single row that top 1 returned; a field of an
                ' OleDbDataReader cannot be read before Read has positioned it on a row.
                rst.Read()
                ' The field comes back as an Object and is compared with 80 late-bound at run
                ' time. Any value other than 80 schedules the copy.
                If rst("列宽") <> 80 Then
                    b = True
                End If
            End If
            If b = True Then
                ' rst2, db and aa are declared before the inner Try so its Finally can test them
                ' after any outcome.
                Dim rst2 As OleDbDataReader = Nothing
                Dim db As MyDB = Nothing
                Dim aa As Boolean = False
                Try
                    ' The source is fixed to upsys1022.mdb in the folder the application started
                    ' from. If that file is missing, the copy is skipped without a message and b
                    ' has no further effect.
                    Sys_Mdb_PathFilename2 = Application.StartupPath & "\upsys1022.mdb"
                    If System.IO.File.Exists(Sys_Mdb_PathFilename2) = True Then

                        db = New MyDB
                        aa = False
                        aa = db.OpenDb("access", Sys_Mdb_PathFilename2, "admin", Mdb_Pass, "")

                        If aa = True Then
                            If Not IsNothing(rst2) Then rst2.Close()
                            ' Every row of the source table is read with no filter, so the copy
                            ' covers whatever names upsys1022.mdb holds.
                            db.RunSql("select   * from 表格格式", rst2)
                            While rst2.Read
                                ' Each source row replaces its counterpart by 名称: every CNsys row
                                ' with that name is deleted, then one row is inserted. After the
                                ' loop, each copied name therefore appears exactly once in CNsys,
                                ' with the source's values. Single quotes are doubled before a
                                ' value goes into the SQL text, so a 名称 of a'b is written as
                                ' 'a''b'.
                                CNsys.RunSql("delete * from 表格格式 where 名称='" & Replace(rst2("名称").ToString(), "'", "''") & "'")
                                ' 格式 and 对齐 are quoted and escaped the same way as 名称. 列宽 is
                                ' concatenated without quotes, so the database takes it as the
                                ' number the source row holds. Names present in CNsys but absent
                                ' from the source are left untouched.
                                CNsys.RunSql("insert into  表格格式 (名称,格式,列宽,对齐) values ('" & Replace(rst2("名称").ToString(), "'", "''") & "','" & Replace(rst2("格式").ToString(), "'", "''") & "'," & rst2("列宽") & ",'" & Replace(rst2("对齐").ToString(), "'", "''") & "')")

                            End While
                            ' Del_All_table is called on a Class_Col_Order built with Nothing and
                            ' an empty string. This happens only when upsys1022.mdb opened and the
                            ' whole loop ended without an exception.
                            Dim r As New Class_Col_Order(Nothing, "")
                            r.Del_All_table()

                        End If
                    End If
                Catch ex As Exception
                    ' A failure partway through the loop leaves the rows already copied in place
                    ' and lets the method go on to the third stage.
                    MessageBox.Show("更新upsys1022 失败" & vbCrLf & ex.Message)

                Finally
                    ' rst2 is closed before db so the reader is released while its connection is
                    ' still open.
                    If Not IsNothing(rst2) Then rst2.Close()
                    ' aa is True only when OpenDb succeeded, which also means db was created. When
                    ' the file is absent db is still Nothing and aa False, so Close is skipped.
                    If aa = True Then db.Close()

                End Try
            End If

            ' Third stage: the same check-then-insert pattern, now on CNsys. There is no inner Try
            ' here, so an exception in any check jumps to the outer Catch and every later check in
            ' this list is skipped for that run.
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='已生产入库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已生产入库数','右','OC_format_Num',100)")

            End If
            If Not IsNothing(rst) Then rst.Close()
            ' Unlike the suffixed rows of the first stage, each 2-suffixed name here has its own
            ' check. It is therefore added even when its base name already exists.
            CNsys.RunSql("select * from 表格格式 where 名称='已生产入库数2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已生产入库数2','右','OC_format_Num',100)")

            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='已采购入库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已采购入库数','右','OC_format_Num',100)")

            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='已采购入库数2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已采购入库数2','右','OC_format_Num',100)")

            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='已销售出库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已销售出库数','右','OC_format_Num',100)")

            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='已销售出库数2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('已销售出库数2','右','OC_format_Num',100)")

            End If


            If Not IsNothing(rst) Then rst.Close()
            ' The 推送 rows store an empty 格式 and only vary 对齐 and 列宽, from 80 up to 180 for 推送备注.
            CNsys.RunSql("select * from 表格格式 where 名称='推送备注'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('推送备注','左','',180)")

            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='推送接收人'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('推送接收人','中','',80)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='推送接收日期'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('推送接收日期','中','',160)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='推送部门'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('推送部门','中','',120)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='推送给业务'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('推送给业务','中','',120)")
            End If


            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='税前金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('税前金额','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='合计税前金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('合计税前金额','右','LOA_Str_dj_xsd',100)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='点击结款'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('点击结款','中','',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='原结款状态'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('原结款状态','中','',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='结款'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('结款','中','',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='结款状态'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('结款状态','中','',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='预收款'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('预收款','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='预付款'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('预付款','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='含税单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('含税单价','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='不含税单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('不含税单价','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='含税金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('含税金额','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='不含税金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('不含税金额','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='合计含税金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('合计含税金额','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='合计不含税金额'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('合计不含税金额','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='期初'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('期初','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='本期入'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('本期入','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='本期出'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('本期出','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='结余'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('结余','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='单位名称'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('单位名称','左','',130)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='外加工单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('外加工单价','右','LOA_Str_dj_xsd',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='入库单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('入库单价','右','OC_format_Num',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='累计结余外加工数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('累计结余外加工数','右','OC_format_Num',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='其它订单需出库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('其它订单需出库数','右','OC_format_Num',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='当前订单需出库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('当前订单需出库数','右','OC_format_Num',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='当前库存数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('当前库存数','右','OC_format_Num',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='当前库存数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('当前库存数','右','OC_format_Num',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='剩余数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('剩余数','右','OC_format_Num',90)")
            End If


            If Not IsNothing(rst) Then rst.Close()
            ' 剩余出库数2 is again tied to its base name rather than checked alone. It is inserted only
            ' in a run where 剩余出库数 is also missing.
            CNsys.RunSql("select * from 表格格式 where 名称='剩余出库数'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('剩余出库数','右','OC_format_Num',90)")
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('剩余出库数2','右','OC_format_Num',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='库存数2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('库存数2','右','OC_format_Num',90)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='作废数量'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('作废数量','右','OC_format_Num',90)")
            End If

            ' Runs on every call with no check and changes only 格式. When no 单位2_换算 row exists the
            ' update matches nothing, and no row is created for it.
            CNsys.RunSql("update 表格格式 set  格式='OC_format_HSL_Xsd' where 名称='单位2_换算'")
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='自动填充税率'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                ' 自动填充税率 pairs 对齐 '中' with 格式 OC_format_Num, a combination no other row in this
                ' method uses.
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('自动填充税率','中','OC_format_Num',120)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='总库存数2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('总库存数2','右','OC_format_Num',90)")
            End If



            If Not IsNothing(rst) Then rst.Close()
            ' 工艺1 to 工艺5 are five separate checks with identical values, so any one of them can be
            ' added without the others.
            CNsys.RunSql("select * from 表格格式 where 名称='工艺1'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('工艺1','中','',100)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='工艺2'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('工艺2','中','',100)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='工艺3'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('工艺3','中','',100)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='工艺4'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('工艺4','中','',100)")
            End If
            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='工艺5'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('工艺5','中','',100)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            ' The six 最新 rows that end the list each follow the single-name pattern. After the
            ' last one, the outer Finally runs.
            CNsys.RunSql("select * from 表格格式 where 名称='最新采购供货商'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新采购供货商','左','',130)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='最新销售客户'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新销售客户','左','',130)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='最新采购单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新采购单价','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='最新销售单价'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新销售单价','右','LOA_Str_dj_xsd',90)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='最新采购日期'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新采购日期','中','',130)")
            End If

            If Not IsNothing(rst) Then rst.Close()
            CNsys.RunSql("select * from 表格格式 where 名称='最新销售日期'", rst)
            If rst.HasRows = False Then
                If Not IsNothing(rst) Then rst.Close()
                CNsys.RunSql("insert into 表格格式 (名称,对齐,格式,列宽) values ('最新销售日期','中','',130)")
            End If
        Catch ex As Exception
            ' Catches errors from the 'Email' check, from the third stage, and from anything
            ' outside the inner Try blocks. The message is shown and the remaining checks are
            ' abandoned for this call.
            MessageBox.Show("close err" & ex.Message)
        Finally
            ' The progress form is closed whether the method finished or failed.
            t.Close()
            ' The shared reader is closed last if one is still open. This covers, for example, the
            ' case where the final check found its row and the reader from that select was never
            ' closed.
            If Not IsNothing(rst) Then rst.Close()

        End Try




    End Sub






End Module
