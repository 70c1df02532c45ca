Imports lanrinia.MyProg

Partial Module Mdl_软件更新

    ''' <summary>
    ''' Brings the database behind UpDB up to the current schema in a fixed sequence of steps. Most
    ''' steps are guarded by a check for a table, a column or a numbering row, so a rerun skips work
    ''' already done. The administrator permission save and the per-warehouse check are not guarded
    ''' and run on every call.
    ''' </summary>
    Public Sub DbUpdate_Main(Optional ByRef UpDB As MyDB = Nothing)
        ' Dbfrm is only a progress window and nothing is read back from it. It is shown once the
        ' target database is settled and closed in the Finally block, so it goes away whether
        ' every step finishes or one of them throws.
        Dim Dbfrm As New FrmDbUpdate
        ' One reader serves every query in this routine, so it is closed before each reuse. A
        ' reader left open after a HasRows check that found rows is closed by the next such guard.
        Dim myReader As OleDb.OleDbDataReader = Nothing
        ' frm is assigned only at the unguarded administrator step further down, so every step
        ' before that leaves it Nothing.
        Dim frm As frmYgUserGroup
        '借还添加数据库==================
        '创建表    
        Dim field_cnt As Integer
        ' This array is filled by ReDim Preserve one field at a time and is Nothing until the
        ' first one.
        Dim JSql_field() As String

        '定义字段名称 
        Dim JSql_Type() As String

        '定义字段类型
        '产品清单
        Dim CP_field_cnt As Integer
        ' 产品清单表 gets its own count and arrays rather than reusing JSql_field. They start from
        ' Nothing and carry nothing over from the 产品借取数 step when both tables are created in the
        ' same run.
        Dim CP_JSql_field() As String
        Dim CP_JSql_Type() As String

        ' A single Try surrounds every step, so an exception anywhere jumps straight to the Catch
        ' at the end. No step has its own error handling.
        Try
            ' UpDB is ByRef, so a caller that passed a variable holding Nothing gets CNmain
            ' written back into it.
            If UpDB Is Nothing Then UpDB = CNmain
            ' Show is non-modal, so the routine carries on at once while the window stays up.
            Dbfrm.Show()
            ' DoEvents lets the progress form paint before the long run of blocking database calls
            ' on the UI thread. The half-second pause delays the first of those calls.
            Application.DoEvents()
            Threading.Thread.Sleep(500)
            '检查是否有产品借取数表,无专门创建
            If UpDB.DB_Table_Check_exist("产品借取数") = False Then

                ' The count restarts at 0 and is raised before each field is stored. The id
                ' therefore lands in slot 1 and each later field in the next slot.
                field_cnt = 0
                '添加一个序号
                '=====
                field_cnt += 1
                ' ReDim Preserve grows both arrays by one slot per field and keeps earlier
                ' entries. Slot 0 is left free for the count written just before DB_Table_add.
                ReDim Preserve JSql_field(field_cnt)
                ' id is the first field of every table this routine creates, and its type is the
                ' only one chosen by database kind in most of them.
                JSql_field(field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve JSql_Type(field_cnt)
                        ' Access and SQL Server spell the auto-numbered key differently, so the id
                        ' type is chosen by LOC_Str_DbType. Any value other than "access" takes
                        ' the SQL Server form.
                        JSql_Type(field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve JSql_Type(field_cnt)
                        JSql_Type(field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select

                '=======
                '产品信息字段 
                field_cnt += 1
                ReDim Preserve JSql_field(field_cnt)
                JSql_field(field_cnt) = "产品编号"
                ReDim Preserve JSql_Type(field_cnt)
                JSql_Type(field_cnt) = "nvarchar(255) NULL"
                field_cnt += 1
                ReDim Preserve JSql_field(field_cnt)
                JSql_field(field_cnt) = "借取人"
                ReDim Preserve JSql_Type(field_cnt)
                JSql_Type(field_cnt) = "nvarchar(255) NULL"
                field_cnt += 1
                ReDim Preserve JSql_field(field_cnt)
                JSql_field(field_cnt) = "数量"
                ReDim Preserve JSql_Type(field_cnt)
                ' numeric(20,6) allows 20 digits in all, 6 of them after the decimal point, which
                ' leaves at most 14 digits for the whole part. The default 0 applies to rows
                ' inserted without a value.
                JSql_Type(field_cnt) = "numeric(20,6) default 0"
                'End
                JSql_field(0) = field_cnt.ToString
                ' Slot 0 holds the field count as text, here "4" for id, 产品编号, 借取人 and 数量. Each
                ' field name sits at the same index as its type, and DB_Table_add receives both
                ' arrays along with the table name.
                UpDB.DB_Table_add("产品借取数", JSql_field, JSql_Type)
                ' These four numbering rows are added only in the step that creates 产品借取数. A rerun
                ' finds the table already there and does not add them again. Each row starts at
                ' serial 1 with a 6-digit serial width.
                UpDB.RunSql("insert into  单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (27,'借入','JR','',6,1)")
                UpDB.RunSql("insert into  单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (28,'借入还回','JRHH','',6,1)")
                UpDB.RunSql("insert into  单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (29,'借出','JC','',6,1)")
                UpDB.RunSql("insert into  单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (30,'借出还回','JCHH','',6,1)")
            End If

            ' This guard is independent of the one above. 产品清单表 is created whenever it is missing,
            ' whether or not 产品借取数 was created in this run.
            If UpDB.DB_Table_Check_exist("产品清单表") = False Then
                '检查是否有产品清单表,无专门创建
                CP_field_cnt = 0
                '添加一个序号
                '=====
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve CP_JSql_Type(CP_field_cnt)
                        CP_JSql_Type(CP_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve CP_JSql_Type(CP_field_cnt)
                        CP_JSql_Type(CP_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select

                '=======
                '产品信息字段 
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "名称"
                ReDim Preserve CP_JSql_Type(CP_field_cnt)
                CP_JSql_Type(CP_field_cnt) = "nvarchar(255) NULL"
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "产品编号"
                ReDim Preserve CP_JSql_Type(CP_field_cnt)
                CP_JSql_Type(CP_field_cnt) = "nvarchar(255) NULL"
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "数量"
                ReDim Preserve CP_JSql_Type(CP_field_cnt)
                CP_JSql_Type(CP_field_cnt) = "numeric(20,6) default 0"
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "备注"
                ReDim Preserve CP_JSql_Type(CP_field_cnt)
                CP_JSql_Type(CP_field_cnt) = "nvarchar(255) NULL"
                CP_field_cnt += 1
                ReDim Preserve CP_JSql_field(CP_field_cnt)
                CP_JSql_field(CP_field_cnt) = "类型"
                ReDim Preserve CP_JSql_Type(CP_field_cnt)
                CP_JSql_Type(CP_field_cnt) = "nvarchar(255) NULL"
                'End
                CP_JSql_field(0) = CP_field_cnt.ToString
                ' Slot 0 is "6" here, for id, 名称, 产品编号, 数量, 备注 and 类型.
                UpDB.DB_Table_add("产品清单表", CP_JSql_field, CP_JSql_Type)
            End If
            ' Only 单价 is checked. 金额, the per-row recalculation and the layout reset all sit
            ' inside this block, so once 单价 exists a rerun skips every one of them.
            If UpDB.DB_Field_Check_exist("产品借取数", "单价") = False Then
                UpDB.DB_field_add("产品借取数", "单价", "numeric(20,6) default 0")
                UpDB.DB_field_add("产品借取数", "金额", "numeric(20,6) default 0")
                ' Every existing row is set explicitly. Adding a column with a default is not
                ' relied on to fill rows that were already there.
                UpDB.RunSql("update 产品借取数 set 单价=0,金额=0")
                ' The reader may still be open from an earlier query, so it is closed before
                ' RunSql fills it again.
                If IsNothing(myReader) = False Then myReader.Close()
                ' The two-argument RunSql hands back a reader over the query's rows through
                ' myReader, and the loop below walks those rows.
                UpDB.RunSql("Select * from 产品借取数", myReader)
                ' One Class_SP instance serves every row of the loop.
                Dim JD_Sp As New Class_SP
                Dim VAL_DEC As Decimal
                ' Each row's update is sent while this reader is still open on the same table.
                While myReader.Read = True
                    ' Get_Sp_CBDj is called once per row with that row's 产品编号. A product that
                    ' appears in several rows is looked up again for each one.
                    VAL_DEC = JD_Sp.Get_Sp_CBDj(OC_DbFiledVal_Ret_StrVal(myReader("产品编号")))
                    ' 金额 is 单价 times 数量; for example, 单价 2.5 and 数量 4 give 金额 10. Each row is
                    ' addressed by its id.
                    UpDB.RunSql("update 产品借取数 set 单价=" + VAL_DEC.ToString + ",金额=" & VAL_DEC * OC_DbFiledVal_Ret_DecimalVal(myReader("数量")) & " where id=" & myReader("id"))
                End While
                '初始化数据
                Dim xml As New Class_Col_Order(Nothing, "DGV")
                ' This clears the saved column layouts of these six grids. It runs only once,
                ' together with the addition of 单价 and 金额.
                xml.Del_table_dispmode("frmyw_bfd.DGV")
                xml.Del_table_dispmode("frmyw_bsd.DGV")
                xml.Del_table_dispmode("frmyw_jq.DGV")
                xml.Del_table_dispmode("frmyw_pdd.DGV")
                xml.Del_table_dispmode("frmyw_scrkd.DGV")
                xml.Del_table_dispmode("frmyw_zcd.DGV")
            End If

            If IsNothing(myReader) = False Then myReader.Close()
            ' The numbering row is looked up by its 单据类型 name, not by 序号. An existing row with
            ' that name stops the insert, whatever its 序号.
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='生产流程表'", myReader)
            ' Checking before inserting keeps a rerun from adding this numbering row twice.
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                ' The new row has 序号 31, prefix SL, an empty 中间, a 6-digit serial and 1 as the
                ' current serial.
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (31,'生产流程表','SL','',6,1)")
            End If
            '201907-12
            If LOC_Str_DbType = "access" Then
                ' Only an Access database loses 业务类型 here. The 已审核 column below is removed on
                ' either database.
                If UpDB.DB_Field_Check_exist("业务单据生产工序流程", "业务类型") = True Then UpDB.DB_field_del("业务单据生产工序流程", "业务类型")
            End If
            ' DB_Field_Check_exist lets the drop happen only while the column is still there, so
            ' later runs do nothing on this line.
            If UpDB.DB_Field_Check_exist("业务单据生产工序流程", "已审核") = True Then UpDB.DB_field_del("业务单据生产工序流程", "已审核")
            If IsNothing(myReader) = False Then myReader.Close()
            ' 其它入库 and 其它出库 each have their own lookup. One of the rows can be added on a run
            ' where the other already exists.
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='其它入库'", myReader)
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                ' 序号 32 takes prefix TR, and the row below takes 33 and TC.
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (32,'其它入库','TR','',6,1)")
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='其它出库'", myReader)
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (33,'其它出库','TC','',6,1)")
            End If
            ' 工序物料动态表 and 工序物料库存表 are created in separate guarded blocks. Each block declares its
            ' own count and arrays, so the two sets of GXWL names never share values.
            If UpDB.DB_Table_Check_exist("工序物料动态表") = False Then
                Dim GXWL_field_cnt As Integer
                Dim GXWL_JSql_field() As String
                '定义字段名称 
                Dim GXWL_JSql_Type() As String
                '定义字段类型
                '创建表    
                GXWL_field_cnt = 0
                '添加一个序号
                '=====
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                        GXWL_JSql_Type(GXWL_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                        GXWL_JSql_Type(GXWL_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "业务类型"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "单据编号"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "日期"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                ' 日期 in this table is a datetime column, unlike the date columns that later steps
                ' add as nvarchar text.
                GXWL_JSql_Type(GXWL_field_cnt) = "datetime"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "工序"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "经手人"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "制单人"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "机器编号"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "产品编号"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "合格数量"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "numeric(20,6) default 0"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "不合格数量"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "numeric(20,6) default 0"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "备注"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                'End
                GXWL_JSql_field(0) = GXWL_field_cnt.ToString
                ' Slot 0 is "12": id, 业务类型, 单据编号, 日期, 工序, 经手人, 制单人, 机器编号, 产品编号, 合格数量, 不合格数量 and
                ' 备注.
                UpDB.DB_Table_add("工序物料动态表", GXWL_JSql_field, GXWL_JSql_Type)
            End If
            If UpDB.DB_Table_Check_exist("工序物料库存表") = False Then
                Dim GXWL_field_cnt As Integer
                Dim GXWL_JSql_field() As String
                '定义字段名称 
                Dim GXWL_JSql_Type() As String
                '定义字段类型
                '创建表    
                GXWL_field_cnt = 0
                '添加一个序号
                '=====
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                        GXWL_JSql_Type(GXWL_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                        GXWL_JSql_Type(GXWL_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "工序"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "产品编号"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "nvarchar(255) NULL"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "合格数量"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "numeric(20,6) default 0"
                GXWL_field_cnt += 1
                ReDim Preserve GXWL_JSql_field(GXWL_field_cnt)
                GXWL_JSql_field(GXWL_field_cnt) = "不合格数量"
                ReDim Preserve GXWL_JSql_Type(GXWL_field_cnt)
                GXWL_JSql_Type(GXWL_field_cnt) = "numeric(20,6) default 0"
                'End
                GXWL_JSql_field(0) = GXWL_field_cnt.ToString
                ' Slot 0 is "5": id, 工序, 产品编号, 合格数量 and 不合格数量.
                UpDB.DB_Table_add("工序物料库存表", GXWL_JSql_field, GXWL_JSql_Type)
            End If
            '合格数量======
            If UpDB.DB_Field_Check_exist("业务单据生产工序流程", "到达不合格数量") = False Then
                ' The guard tests 到达不合格数量, the second of the four columns added here. The four
                ' additions, the copy and both drops run together or not at all.
                UpDB.DB_field_add("业务单据生产工序流程", "到达合格数量", "numeric(20,6) default 0")
                UpDB.DB_field_add("业务单据生产工序流程", "到达不合格数量", "numeric(20,6) default 0")
                UpDB.DB_field_add("业务单据生产工序流程", "完成合格数量", "numeric(20,6) default 0")
                UpDB.DB_field_add("业务单据生产工序流程", "完成不合格数量", "numeric(20,6) default 0")
                ' The old totals are copied into the 合格 columns before 到达数量 and 完成数量 are dropped,
                ' because dropping first would lose them. Every existing quantity is counted as
                ' qualified, with 0 unqualified.
                UpDB.RunSql("update 业务单据生产工序流程 set 到达合格数量=到达数量,到达不合格数量=0,完成合格数量=完成数量,完成不合格数量=0")
                ' Both old columns are dropped only after the update has read them. From here on,
                ' 到达合格数量 and 完成合格数量 carry those totals.
                UpDB.DB_field_del("业务单据生产工序流程", "到达数量")
                UpDB.DB_field_del("业务单据生产工序流程", "完成数量")
            End If
            ' 审核人, 审核日期, 作废人 and 作废日期 are all text, so the dates are stored as strings. Every
            ' existing row starts with empty strings rather than NULL.
            If UpDB.DB_Field_Check_exist("收入费用", "审核人") = False Then
                UpDB.DB_field_add("收入费用", "审核人", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "审核日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "作废人", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "作废日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 收入费用 set 审核人='',审核日期='',作废人='',作废日期=''")

            End If
            ' The same four audit columns are added to 业务单据 under their own guard, independent of
            ' the 收入费用 step.
            If UpDB.DB_Field_Check_exist("业务单据", "审核人") = False Then
                UpDB.DB_field_add("业务单据", "审核人", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "审核日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "作废人", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "作废日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 业务单据 set 审核人='',审核日期='',作废人='',作废日期=''")
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            ' 形态转换单 (序号 34, prefix XT) and 采购到货单 (序号 35, prefix DH) each have their own lookup and
            ' insert.
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='形态转换单'", myReader)
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (34,'形态转换单','XT','',6,1)")
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='采购到货单'", myReader)
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (35,'采购到货单','DH','',6,1)")
            End If
            '******************************************
            '判断是否有员工新用户组数据表,增加一个权限转换过程
            If UpDB.DB_Table_Check_exist("员工新用户组") = False Then
                Dim GYXYHZ_field_cnt As Integer
                Dim GYXYHZ_JSql_field() As String
                '定义字段名称 
                Dim GYXYHZ_JSql_Type() As String
                '定义字段类型
                '创建表    
                GYXYHZ_field_cnt = 0
                '添加一个序号
                '=====
                GYXYHZ_field_cnt += 1
                ReDim Preserve GYXYHZ_JSql_field(GYXYHZ_field_cnt)
                GYXYHZ_JSql_field(GYXYHZ_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve GYXYHZ_JSql_Type(GYXYHZ_field_cnt)
                        GYXYHZ_JSql_Type(GYXYHZ_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve GYXYHZ_JSql_Type(GYXYHZ_field_cnt)
                        GYXYHZ_JSql_Type(GYXYHZ_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                GYXYHZ_field_cnt += 1
                ReDim Preserve GYXYHZ_JSql_field(GYXYHZ_field_cnt)
                GYXYHZ_JSql_field(GYXYHZ_field_cnt) = "名称"
                ReDim Preserve GYXYHZ_JSql_Type(GYXYHZ_field_cnt)
                GYXYHZ_JSql_Type(GYXYHZ_field_cnt) = "nvarchar(255) NULL"
                GYXYHZ_field_cnt += 1
                ReDim Preserve GYXYHZ_JSql_field(GYXYHZ_field_cnt)
                GYXYHZ_JSql_field(GYXYHZ_field_cnt) = "权限"
                ReDim Preserve GYXYHZ_JSql_Type(GYXYHZ_field_cnt)
                GYXYHZ_JSql_Type(GYXYHZ_field_cnt) = "nvarchar(255) NULL"
                GYXYHZ_JSql_field(0) = GYXYHZ_field_cnt.ToString
                ' Slot 0 is "3": id, 名称 and 权限. The table is created before the old 员工用户组 rows are
                ' read, because the conversion below inserts into it directly.
                UpDB.DB_Table_add("员工新用户组", GYXYHZ_JSql_field, GYXYHZ_JSql_Type)
                If IsNothing(myReader) = False Then myReader.Close()
                ' SQLstr is not declared in this routine. It is assigned here and reused for every
                ' query in this step and several later ones.
                SQLstr = "select 名称,权限 from 员工用户组  "
                UpDB.RunSql(SQLstr, myReader)
                Dim Str_YHZ() As String = Nothing
                Dim Str_YHZZY() As String = Nothing
                ' R_Cnt is the last filled index of two parallel arrays, and -1 means none yet.
                ' Str_YHZ(i) and Str_YHZZY(i) always describe the same group.
                Dim R_Cnt As Integer = -1
                While myReader.Read
                    R_Cnt += 1
                    ReDim Preserve Str_YHZ(R_Cnt)
                    ' Both values go through OC_DbFiledVal_Ret_StrVal before any string work is
                    ' done on them.
                    Str_YHZ(R_Cnt) = OC_DbFiledVal_Ret_StrVal(myReader.Item("名称"))
                    ReDim Preserve Str_YHZZY(R_Cnt)
                    Str_YHZZY(R_Cnt) = OC_DbFiledVal_Ret_StrVal(myReader.Item("权限"))
                    ' Replace runs twice because one pass only halves a run of colons: "::::"
                    ' becomes "::" and then ":". Runs of up to four colons end up as one
                    ' separator, but a run of five still leaves "::".
                    Str_YHZZY(R_Cnt) = Str_YHZZY(R_Cnt).Replace("::", ":")
                    Str_YHZZY(R_Cnt) = Str_YHZZY(R_Cnt).Replace("::", ":")
                    ' Leading and trailing separators are cut so Split yields no empty first or
                    ' last element. Example: ":入库::出库:" becomes "入库:出库" and later gives two rows.
                    Str_YHZZY(R_Cnt) = Str_YHZZY(R_Cnt).Trim(":")
                End While

                ' All the old groups are already in memory, so the reader is closed before any
                ' insert runs.
                If IsNothing(myReader) = False Then myReader.Close()
                If IsNothing(myReader) = False Then myReader.Close()
                ' R_Cnt stays -1 when 员工用户组 has no rows, so this loop does not run and the two
                ' arrays, still Nothing, are never indexed.
                For idx As Integer = 0 To R_Cnt
                    Dim Str_M_Qx() As String = Nothing
                    ' An empty 权限 still splits into one empty element, so that group gets one row
                    ' with an empty permission.
                    Str_M_Qx = Str_YHZZY(idx).Split(":")
                    ' There is one insert per piece of the split. A group whose cleaned 权限 is
                    ' "a:b:c" gets three rows, all with the same 名称.
                    For idy As Integer = 0 To Str_M_Qx.GetUpperBound(0)
                        ' The old table keeps all of a group's permissions in one colon-separated
                        ' string. The new table holds one row per group and permission. Both
                        ' values go through Sql_Str so a quote inside a name or permission does
                        ' not end the literal.
                        SQLstr = "insert into  员工新用户组(名称,权限) values ('" & Sql_Str(Str_YHZ(idx)) & "','" & Sql_Str(Str_M_Qx(idy)) & "')"
                        ' Each row is written by its own RunSql call, and nothing in this routine
                        ' wraps these inserts in a transaction.
                        UpDB.RunSql(SQLstr)
                    Next
                Next
                '增加,更新业务单据明细数据的累计数
                If IsNothing(myReader) = False Then myReader.Close()
                If IsNothing(myReader) = False Then myReader.Close()
                ' Purchase-order detail rows are summed per 单据编号, and each total is written into
                ' 合计盈亏金额 of the matching 采购订单 header. This pass and the sales pass below run only
                ' once, in the step that creates 员工新用户组.
                SQLstr = "select  单据编号,sum(已入库数量) as hjrksl from 业务单据明细 where 业务类型='采购订单' group by 单据编号"
                ' The reader runs over the grouped sums, and the loop writes one header update per
                ' 单据编号 that has purchase-order detail rows. Headers with no detail rows keep their
                ' old 合计盈亏金额.
                UpDB.RunSql(SQLstr, myReader)
                While myReader.Read = True
                    ' The total is concatenated as an unquoted number, while 单据编号 goes through
                    ' Sql_Str. Example: detail rows with 已入库数量 3 and 7 on the same order write 10.
                    SQLstr = "Update 业务单据 set 合计盈亏金额 =  " & OC_DbFiledVal_Ret_DecimalVal(myReader("hjrksl")) & " where 业务类型='" & "采购订单" & "' and 单据编号 = '" & Sql_Str(myReader("单据编号")) & "'"

                    UpDB.RunSql(SQLstr)
                End While
                If IsNothing(myReader) = False Then myReader.Close()

                If IsNothing(myReader) = False Then myReader.Close()
                ' This is the same pass for sales orders, summing 已出库数量 into the matching 销售订单
                ' header.
                SQLstr = "select  单据编号,sum(已出库数量) as hjcksl from 业务单据明细 where 业务类型='销售订单' group by 单据编号"
                ' Headers are matched by 单据编号 together with 业务类型 '销售订单', so a purchase order with
                ' the same number is not touched.
                UpDB.RunSql(SQLstr, myReader)
                While myReader.Read = True
                    SQLstr = "Update 业务单据 set 合计盈亏金额 =  " & OC_DbFiledVal_Ret_DecimalVal(myReader("hjcksl")) & " where 业务类型='" & "销售订单" & "' and 单据编号 = '" & Sql_Str(myReader("单据编号")) & "'"

                    UpDB.RunSql(SQLstr)
                End While
                If IsNothing(myReader) = False Then myReader.Close()

            End If
            ' This runs on every call, outside any guard. The form is opened minimized, the 管理员
            ' group is loaded and its permissions are saved again, and then the form is closed.
            frm = New frmYgUserGroup
            frm.WindowState = FormWindowState.Minimized
            frm.Show()
            ' The group name is fixed as 管理员. Save_Qx runs after Load_UserGroup, so what it saves
            ' is the group just loaded.
            frm.Load_UserGroup("管理员", False)
            frm.Save_Qx()
            ' The form is closed straight after saving, having only been shown minimized.
            frm.Close()
            If IsNothing(myReader) = False Then myReader.Close()
            ' The 产品编号 guard carries three jobs: copying 产品编号 from 计件工资总表, reformatting the three
            ' 业务单据 date columns, and seeding the wage items. None of them runs again once the
            ' column exists.
            If UpDB.DB_Field_Check_exist("计件工资明细", "产品编号") = False Then
                UpDB.DB_field_add("计件工资明细", "产品编号", "nvarchar(255) NULL")
                ' Every row gets '' first, so rows with no matching header end up with an empty
                ' string rather than NULL.
                UpDB.RunSql("update 计件工资明细 set 产品编号=''")
                If IsNothing(myReader) = False Then myReader.Close()
                ' Each detail row takes 产品编号 from the header with the same 单据编号. Details whose
                ' number has no header keep the '' set just above. If two headers share a number,
                ' the one read last wins.
                UpDB.RunSql("Select 单据编号,产品编号 from 计件工资总表", myReader)
                While myReader.Read
                    ' Each header row triggers one update of all the detail rows that share its
                    ' 单据编号.
                    UpDB.RunSql("update 计件工资明细 set 产品编号='" & Sql_Str(myReader("产品编号")) & "' where 单据编号='" & Sql_Str(myReader("单据编号")) & "'")
                End While

                If IsNothing(myReader) = False Then myReader.Close()
                ' Each date column is rewritten in OC_format_Date so the stored text follows one
                ' format. Values that IsDate rejects, including empty ones, are left as they are.
                ' This runs only once, inside the 产品编号 step.
                UpDB.RunSql("Select id,单据编号,交货日期,归还日期,有效日期 from 业务单据", myReader)
                While myReader.Read
                    '添加或更新数据表统一标准
                    If IsDate(myReader("交货日期")) = True Then
                        ' The value is written back as a quoted string, and the row is picked by
                        ' id. A single 业务单据 row can therefore get up to three separate updates,
                        ' one per date column.
                        UpDB.RunSql("update 业务单据 set 交货日期='" & CDate(myReader("交货日期")).ToString(OC_format_Date) & "' where id=" & myReader("id"))
                    End If
                    If IsDate(myReader("归还日期")) = True Then
                        UpDB.RunSql("update 业务单据 set 归还日期='" & CDate(myReader("归还日期")).ToString(OC_format_Date) & "' where id=" & myReader("id"))
                    End If
                    If IsDate(myReader("有效日期")) = True Then
                        UpDB.RunSql("update 业务单据 set 有效日期='" & CDate(myReader("有效日期")).ToString(OC_format_Date) & "' where id=" & myReader("id"))
                    End If
                End While

                '检查计件工资项目
                If IsNothing(myReader) = False Then myReader.Close()
                ' Only the existence of some row is tested here. Items that already exist are not
                ' compared with the list below.
                UpDB.RunSql("Select 类别 from 类别 where 项目='只录入不计算的工资项目'", myReader)
                If myReader.HasRows = False Then
                    ' The wage items are seeded only when no 只录入不计算的工资项目 item exists. The seven
                    ' names get 顺序 0 to 6 and 类别层次 1.
                    Dim Str_JS_List() As String = {"工作时间", "加班时间", "缺勤_病事假(天)", "缺勤_未出勤(时)", "缺勤_特殊假", "迟到早退次数", "漏打卡次数"}
                    For ct = 0 To Str_JS_List.GetUpperBound(0)
                        ' The loop index ct is written as 顺序. The names are concatenated without
                        ' Sql_Str, and none of the seven contains a quote.
                        UpDB.RunSql("insert into 类别 (顺序,类别,类别层次,项目) values (" & ct & ",'" & Str_JS_List(ct) & "',1,'只录入不计算的工资项目')")
                    Next
                End If
            End If
            ' This column has its own guard, so it is added even on a database where the 产品编号 step
            ' above was done earlier.
            If UpDB.DB_Field_Check_exist("计件工资明细", "生产任务单_单据编号") = False Then
                UpDB.DB_field_add("计件工资明细", "生产任务单_单据编号", "nvarchar(255) NULL")
                UpDB.RunSql("update 计件工资明细 set 生产任务单_单据编号=''")
                If IsNothing(myReader) = False Then myReader.Close()
                ' This is the same copy as above for 生产任务单_单据编号: each detail row takes the value
                ' from its header with the same 单据编号.
                UpDB.RunSql("Select 单据编号,生产任务单_单据编号 from 计件工资总表", myReader)
                While myReader.Read
                    UpDB.RunSql("update 计件工资明细 set 生产任务单_单据编号='" & Sql_Str(myReader("生产任务单_单据编号")) & "' where 单据编号='" & Sql_Str(myReader("单据编号")) & "'")
                End While
            End If
            ' 工序物料动态表 gets the same column but only an empty-string fill. Nothing is copied from
            ' another table here.
            If UpDB.DB_Field_Check_exist("工序物料动态表", "生产任务单_单据编号") = False Then
                UpDB.DB_field_add("工序物料动态表", "生产任务单_单据编号", "nvarchar(255) NULL")
                UpDB.RunSql("update 工序物料动态表 set 生产任务单_单据编号=''")

            End If

            '创建数据表，状态更新日期,推送给业务,推送状态日期,推送接收人
            If UpDB.DB_Field_Check_exist("业务单据", "状态更新日期") = False Then
                '更新状态日期
                UpDB.DB_field_add("业务单据", "状态更新日期", "nvarchar(255) NULL")
                ' The four push columns are text and start as '' for existing rows in the update
                ' below.
                UpDB.DB_field_add("业务单据", "推送给业务", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "推送接收日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "推送备注", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "推送接收人", "nvarchar(255) NULL")
                ' 状态更新日期 starts as the document's own 日期, and the push fields start empty.
                UpDB.RunSql("update 业务单据 set 状态更新日期=日期,推送给业务='',推送接收日期='',推送备注='',推送接收人=''")

            End If
            ' 收入费用 gets the same five columns and the same fill, under a guard on its own 状态更新日期.
            If UpDB.DB_Field_Check_exist("收入费用", "状态更新日期") = False Then
                '更新状态日期
                UpDB.DB_field_add("收入费用", "状态更新日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "推送给业务", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "推送接收日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "推送备注", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "推送接收人", "nvarchar(255) NULL")
                UpDB.RunSql("update 收入费用 set 状态更新日期=日期,推送给业务='',推送接收日期='',推送备注='',推送接收人=''")

            End If
            ' 作废日期 is also among the columns added with 审核人 above. This block adds it only where
            ' the column is still missing, and then blanks it in every row.
            If UpDB.DB_Field_Check_exist("收入费用", "作废日期") = False Then
                '更新状态日期
                UpDB.DB_field_add("收入费用", "作废日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 收入费用 set 作废日期=''")

            End If
            ' The 推送消息 table and its numbering row 36 (prefix SM) are created together, so a rerun
            ' finds the table and adds neither.
            If UpDB.DB_Table_Check_exist("推送消息") = False Then
                Dim XXSJB_field_cnt As Integer
                Dim XXSJB_JSql_field() As String
                '定义字段名称 
                Dim XXSJB_JSql_Type() As String
                '定义字段类型
                '创建表    
                XXSJB_field_cnt = 0
                '添加一个序号
                '=====
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                        XXSJB_JSql_Type(XXSJB_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                        XXSJB_JSql_Type(XXSJB_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "业务类型"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "单据编号"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "推送部门"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "推送给业务"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"

                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "日期"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                ' 日期 here is datetime, while 推送接收日期 below is text.
                XXSJB_JSql_Type(XXSJB_field_cnt) = "datetime"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "制单人"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "推送备注"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "推送接收人"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                XXSJB_field_cnt += 1
                ReDim Preserve XXSJB_JSql_field(XXSJB_field_cnt)
                XXSJB_JSql_field(XXSJB_field_cnt) = "推送接收日期"
                ReDim Preserve XXSJB_JSql_Type(XXSJB_field_cnt)
                XXSJB_JSql_Type(XXSJB_field_cnt) = "nvarchar(255) NULL"
                ' Slot 0 is "10": id, 业务类型, 单据编号, 推送部门, 推送给业务, 日期, 制单人, 推送备注, 推送接收人 and 推送接收日期.
                XXSJB_JSql_field(0) = XXSJB_field_cnt.ToString
                UpDB.DB_Table_add("推送消息", XXSJB_JSql_field, XXSJB_JSql_Type)
                UpDB.RunSql("insert into  单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (36,'推送消息','SM','',6,1)")

            End If
            ' Creating this table is independent of the 合计计件 columns added to 业务单据生产工序流程 just
            ' after it. Either can happen on a run where the other is already in place.
            If UpDB.DB_Table_Check_exist("业务单据生产工序流程计件") = False Then
                Dim SCGXLC_field_cnt As Integer
                Dim SCGXLC_JSql_field() As String
                '定义字段名称 
                Dim SCGXLC_JSql_Type() As String
                '定义字段类型
                '创建表    
                SCGXLC_field_cnt = 0
                '添加一个序号
                '=====
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                        SCGXLC_JSql_Type(SCGXLC_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                        SCGXLC_JSql_Type(SCGXLC_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "单据编号"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "产品编号"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "生产工序"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "工号"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"

                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "完成时间"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "datetime"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "数量"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "numeric(20,6) default 0"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "单价"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "numeric(20,6) default 0"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "金额"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "numeric(20,6) default 0"

                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "备注"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"
                SCGXLC_field_cnt += 1
                ReDim Preserve SCGXLC_JSql_field(SCGXLC_field_cnt)
                SCGXLC_JSql_field(SCGXLC_field_cnt) = "生产任务单_单据编号"
                ReDim Preserve SCGXLC_JSql_Type(SCGXLC_field_cnt)
                SCGXLC_JSql_Type(SCGXLC_field_cnt) = "nvarchar(255) NULL"

                ' Slot 0 is "11": id, 单据编号, 产品编号, 生产工序, 工号, 完成时间, 数量, 单价, 金额, 备注 and 生产任务单_单据编号.
                SCGXLC_JSql_field(0) = SCGXLC_field_cnt.ToString
                UpDB.DB_Table_add("业务单据生产工序流程计件", SCGXLC_JSql_field, SCGXLC_JSql_Type)
            End If
            ' The guard tests 合计计件数量, and the three new columns are filled with 0, 0 and '' for
            ' existing rows.
            If UpDB.DB_Field_Check_exist("业务单据生产工序流程", "合计计件数量") = False Then
                UpDB.DB_field_add("业务单据生产工序流程", "合计计件数量", "numeric(20,6) default 0")
                UpDB.DB_field_add("业务单据生产工序流程", "合计计件金额", "numeric(20,6) default 0")
                UpDB.DB_field_add("业务单据生产工序流程", "进度录入工号", "nvarchar(255) NULL")

                UpDB.RunSql("update 业务单据生产工序流程 set 合计计件数量=0,合计计件金额=0,进度录入工号=''")
            End If
            ' Later steps in this routine add more columns to this table. Because those steps come
            ' after this one, a table created here on a fresh run picks them up in the same run.
            If UpDB.DB_Table_Check_exist("单据待处理导入汇总") = False Then
                Dim CLJLR_field_cnt As Integer
                Dim CLJLR_JSql_field() As String
                '定义字段名称 
                Dim CLJLR_JSql_Type() As String

                '定义字段类型
                '创建表    
                CLJLR_field_cnt = 0
                '添加一个序号
                '=====
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                        CLJLR_JSql_Type(CLJLR_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                        CLJLR_JSql_Type(CLJLR_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "传入来源"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "传入帐号"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "传入时间"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                ' 传入时间 is datetime, unlike the 日期, 交货日期 and 有效日期 text columns that a later step
                ' adds to this table.
                CLJLR_JSql_Type(CLJLR_field_cnt) = "datetime"

                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "业务类型"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "单据编号"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "合计数量"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "numeric(20,6) default 0"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "合计金额"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "numeric(20,6) default 0"

                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "备注"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"
                CLJLR_field_cnt += 1
                ReDim Preserve CLJLR_JSql_field(CLJLR_field_cnt)
                CLJLR_JSql_field(CLJLR_field_cnt) = "仓库"
                ReDim Preserve CLJLR_JSql_Type(CLJLR_field_cnt)
                CLJLR_JSql_Type(CLJLR_field_cnt) = "nvarchar(255) NULL"


                'End
                CLJLR_JSql_field(0) = CLJLR_field_cnt.ToString
                ' Slot 0 is "10": id, 传入来源, 传入帐号, 传入时间, 业务类型, 单据编号, 合计数量, 合计金额, 备注 and 仓库.
                UpDB.DB_Table_add("单据待处理导入汇总", CLJLR_JSql_field, CLJLR_JSql_Type)
            End If
            ' 税率 is not created with this table. A later step adds it, and that same step also
            ' resets the employee scope tables.
            If UpDB.DB_Table_Check_exist("单据待处理导入明细") = False Then
                Dim CLDR_field_cnt As Integer
                Dim CLDR_JSql_field() As String
                '定义字段名称 
                Dim CLDR_JSql_Type() As String

                '定义字段类型
                '创建表    
                CLDR_field_cnt = 0
                '添加一个序号
                '=====
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                        CLDR_JSql_Type(CLDR_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                        CLDR_JSql_Type(CLDR_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "业务类型"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "nvarchar(255) NULL"
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "单据编号"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "nvarchar(255) NULL"
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "产品编号"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "nvarchar(255) NULL"
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "数量"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "numeric(20,6) default 0"

                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "单价"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "numeric(20,6) default 0"

                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "折扣"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "numeric(20,6) default 0"

                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "金额"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "numeric(20,6) default 0"
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "备注"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "nvarchar(255) NULL"
                CLDR_field_cnt += 1
                ReDim Preserve CLDR_JSql_field(CLDR_field_cnt)
                CLDR_JSql_field(CLDR_field_cnt) = "数量2"
                ReDim Preserve CLDR_JSql_Type(CLDR_field_cnt)
                CLDR_JSql_Type(CLDR_field_cnt) = "numeric(20,6) default 0"
                'End
                CLDR_JSql_field(0) = CLDR_field_cnt.ToString
                ' Slot 0 is "10": id, 业务类型, 单据编号, 产品编号, 数量, 单价, 折扣, 金额, 备注 and 数量2.
                UpDB.DB_Table_add("单据待处理导入明细", CLDR_JSql_field, CLDR_JSql_Type)
            End If
            If UpDB.DB_Table_Check_exist("单据图片") = False Then
                Dim DJTP_field_cnt As Integer
                Dim DJTP_JSql_field() As String
                '定义字段名称 
                Dim DJTP_JSql_Type() As String

                '定义字段类型
                '创建表    
                DJTP_field_cnt = 0
                '添加一个序号
                '=====
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                DJTP_JSql_field(DJTP_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                        DJTP_JSql_Type(DJTP_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                        DJTP_JSql_Type(DJTP_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                DJTP_JSql_field(DJTP_field_cnt) = "业务类型"
                ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                DJTP_JSql_Type(DJTP_field_cnt) = "nvarchar(255) NULL"
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                DJTP_JSql_field(DJTP_field_cnt) = "单据编号"
                ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                DJTP_JSql_Type(DJTP_field_cnt) = "nvarchar(255) NULL"
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                DJTP_JSql_field(DJTP_field_cnt) = "图片编号"
                ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                DJTP_JSql_Type(DJTP_field_cnt) = "nvarchar(255) NULL"
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                DJTP_JSql_field(DJTP_field_cnt) = "名称"
                ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                DJTP_JSql_Type(DJTP_field_cnt) = "nvarchar(255) NULL"
                DJTP_field_cnt += 1
                ReDim Preserve DJTP_JSql_field(DJTP_field_cnt)
                ' The name is stored before the Select, and the matching type slot is grown inside
                ' each Case. Both arrays therefore still end at the same index.
                DJTP_JSql_field(DJTP_field_cnt) = "图片"
                ' The picture column's type also depends on the database: LONGBINARY for Access
                ' and image otherwise.
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                        DJTP_JSql_Type(DJTP_field_cnt) = "LONGBINARY"
                    Case Else
                        ReDim Preserve DJTP_JSql_Type(DJTP_field_cnt)
                        DJTP_JSql_Type(DJTP_field_cnt) = "image"
                End Select
                'End
                DJTP_JSql_field(0) = DJTP_field_cnt.ToString
                ' Slot 0 is "6": id, 业务类型, 单据编号, 图片编号, 名称 and 图片.
                UpDB.DB_Table_add("单据图片", DJTP_JSql_field, DJTP_JSql_Type)
            End If
            ' The guard tests 保质期. 最低采购量 is added in the same block, and the amount recalculation
            ' below runs only along with them.
            If UpDB.DB_Field_Check_exist("产品信息", "保质期") = False Then
                UpDB.DB_field_add("产品信息", "最低采购量", "numeric(20,6) default 0")
                UpDB.DB_field_add("产品信息", "保质期", "nvarchar(255) NULL")
                ' Existing products get 0 and '' so the new columns hold values rather than NULL.
                UpDB.RunSql("update 产品信息 set 最低采购量=0,保质期=''")
                If IsNothing(myReader) = False Then myReader.Close()
                ' 盘点前金额 is recomputed as 数量 × 单价 × 折扣 for sales-out and purchase-in lines; for
                ' example, 10 × 5 × 0.9 = 45. This has to run before the sum below, which reads
                ' these values.
                UpDB.RunSql("update 业务单据明细 set 盘点前金额= 数量*单价*折扣 where 业务类型 in ('销售出库单','采购入库单')")
                If IsNothing(myReader) = False Then myReader.Close()
                ' The totals are grouped by 单据编号 over the detail lines whose 盘点前金额 was just
                ' recomputed.
                UpDB.RunSql("select 单据编号,sum(盘点前金额) as sqje from 业务单据明细 where 业务类型 in ('销售出库单','采购入库单') group by 单据编号", myReader)
                While myReader.Read
                    ' Each header gets the total of its lines' 盘点前金额. The 业务类型 filter is repeated
                    ' here so that a document of another type with the same number is left alone.
                    UpDB.RunSql("update 业务单据 set 合计盘点前金额= " & OC_DbFiledVal_Ret_DecimalVal(myReader("sqje")) & " where 单据编号='" & Sql_Str(myReader("单据编号")) & "' and 业务类型 in ('销售出库单','采购入库单')")
                End While
                If IsNothing(myReader) = False Then myReader.Close()
            End If
            ' 国别, 省份 and 地区 are the same three names that the 员工客户 table below holds per 工号.
            If UpDB.DB_Field_Check_exist("客户信息", "国别") = False Then
                UpDB.DB_field_add("客户信息", "国别", "nvarchar(255) NULL")
                UpDB.DB_field_add("客户信息", "省份", "nvarchar(255) NULL")
                UpDB.DB_field_add("客户信息", "地区", "nvarchar(255) NULL")
                UpDB.RunSql("update 客户信息 set 国别='',省份='',地区=''")
            End If
            ' 员工客户, 员工仓库 and 员工供应商 each declare dbfld_cnt and the two arrays inside their own
            ' block, so the same names start fresh each time. All three tables exist before the 税率
            ' step below, which empties and refills them.
            If UpDB.DB_Table_Check_exist("员工客户") = False Then
                Dim dbfld_cnt As Integer
                Dim JSql_Dbfld() As String
                '定义字段名称 
                Dim JSql_JSql_Type() As String

                '定义字段类型
                '创建表    
                dbfld_cnt = 0
                '添加一个序号
                '=====
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "工号"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "国别"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "省份"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "地区"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                'End
                JSql_Dbfld(0) = dbfld_cnt.ToString
                ' Slot 0 is "5": id, 工号, 国别, 省份 and 地区.
                UpDB.DB_Table_add("员工客户", JSql_Dbfld, JSql_JSql_Type)
            End If
            If UpDB.DB_Table_Check_exist("员工仓库") = False Then
                Dim dbfld_cnt As Integer
                Dim JSql_Dbfld() As String
                '定义字段名称 
                Dim JSql_JSql_Type() As String

                '定义字段类型
                '创建表    
                dbfld_cnt = 0
                '添加一个序号
                '=====
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "工号"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "仓库"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                'End
                JSql_Dbfld(0) = dbfld_cnt.ToString
                ' Slot 0 is "3": id, 工号 and 仓库.
                UpDB.DB_Table_add("员工仓库", JSql_Dbfld, JSql_JSql_Type)
            End If
            If UpDB.DB_Table_Check_exist("员工供应商") = False Then
                Dim dbfld_cnt As Integer
                Dim JSql_Dbfld() As String
                '定义字段名称 
                Dim JSql_JSql_Type() As String

                '定义字段类型
                '创建表    
                dbfld_cnt = 0
                '添加一个序号
                '=====
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                        JSql_JSql_Type(dbfld_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "工号"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                dbfld_cnt += 1
                ReDim Preserve JSql_Dbfld(dbfld_cnt)
                JSql_Dbfld(dbfld_cnt) = "类别"
                ReDim Preserve JSql_JSql_Type(dbfld_cnt)
                JSql_JSql_Type(dbfld_cnt) = "nvarchar(255) NULL"
                'End
                JSql_Dbfld(0) = dbfld_cnt.ToString
                ' Slot 0 is "3": id, 工号 and 类别.
                UpDB.DB_Table_add("员工供应商", JSql_Dbfld, JSql_JSql_Type)
            End If

            If UpDB.DB_Field_Check_exist("产品信息", "质检类别") = False Then
                UpDB.DB_field_add("产品信息", "质检类别", "nvarchar(255) NULL")
                UpDB.RunSql("update 产品信息 set 质检类别=''")
            End If
            ' The guard tests 发票票号, the second column, and 收款单号, 发票类型 and 开票日期 depend on it. All
            ' four are text, 开票日期 included.
            If UpDB.DB_Field_Check_exist("业务单据明细", "发票票号") = False Then
                UpDB.DB_field_add("业务单据明细", "收款单号", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据明细", "发票票号", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据明细", "发票类型", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据明细", "开票日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 业务单据明细 set 收款单号='',发票票号='',发票类型='',开票日期=''")
            End If
            '到款,预计到款
            If UpDB.DB_Field_Check_exist("业务单据", "到款") = False Then
                ' 到款 and the other bit columns in this routine are declared with DEFAULT false and
                ' then set to false explicitly for existing rows.
                UpDB.DB_field_add("业务单据", "到款", "bit DEFAULT false")
                UpDB.DB_field_add("业务单据", "预计到款日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "物流公司", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "运单号码", "nvarchar(255) NULL")
                UpDB.RunSql("update 业务单据 set 到款=false,预计到款日期='',物流公司='',运单号码=''")
            End If
            If UpDB.DB_Field_Check_exist("客户信息", "预收款") = False Then
                UpDB.DB_field_add("客户信息", "预收款", "numeric(20,6) default 0")
                ' 已收款 is copied into 预收款 before it is zeroed, and swapping the two statements
                ' would wipe the balance. Example: 已收款 500 becomes 预收款 500 and 已收款 0.
                UpDB.RunSql("update 客户信息 set 预收款=已收款")
                UpDB.RunSql("update 客户信息 set 已收款=0")
                ' Existing 收款单 rows are renamed to 预收款单 in both 收付款单 and 金额表, so the two tables
                ' keep the same 业务类型 for the same documents.
                UpDB.RunSql("update 收付款单 set 业务类型='预收款单' where 业务类型='收款单'")
                UpDB.RunSql("update 金额表 set 业务类型='预收款单' where 业务类型='收款单'")
            End If
            If UpDB.DB_Field_Check_exist("供应商信息", "预付款") = False Then
                UpDB.DB_field_add("供应商信息", "预付款", "numeric(20,6) default 0")
                ' This is the same move as for customers: 已付款 goes to 预付款 first, then is zeroed,
                ' and 付款单 becomes 预付款单 in both tables.
                UpDB.RunSql("update 供应商信息 set 预付款=已付款")
                UpDB.RunSql("update 供应商信息 set 已付款=0")
                UpDB.RunSql("update 收付款单 set 业务类型='预付款单' where 业务类型='付款单'")
                UpDB.RunSql("update 金额表 set 业务类型='预付款单' where 业务类型='付款单'")
            End If
            ' Six columns are added under the 从预收款中扣除 guard. Each is then filled with 0 or ''
            ' according to its type.
            If UpDB.DB_Field_Check_exist("收付款单", "从预收款中扣除") = False Then
                UpDB.DB_field_add("收付款单", "从预收款中扣除", "numeric(20,6) default 0")
                UpDB.DB_field_add("收付款单", "单据金额", "numeric(20,6) default 0")
                UpDB.DB_field_add("收付款单", "发票票号", "nvarchar(255) NULL")
                UpDB.DB_field_add("收付款单", "发票类型", "nvarchar(255) NULL")
                UpDB.DB_field_add("收付款单", "发票金额", "numeric(20,6) default 0")
                UpDB.DB_field_add("收付款单", "开票日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 收付款单 set 从预收款中扣除=0,单据金额=0,发票票号='',发票类型='',发票金额=0,开票日期=''")
            End If
            ' Every column of 收付款明细 except 明细_数量, 明细_金额 and 明细_结款 is text, 明细_日期 included.
            If UpDB.DB_Table_Check_exist("收付款明细") = False Then
                Dim SFKMX_field_cnt As Integer
                Dim SFKMX_JSql_field() As String
                '定义字段名称 
                Dim SFKMX_JSql_Type() As String
                '定义字段类型
                '创建表    
                SFKMX_field_cnt = 0
                '添加一个序号
                '=====
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                        SFKMX_JSql_Type(SFKMX_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                        SFKMX_JSql_Type(SFKMX_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "业务类型"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "单据编号"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_单据类型"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_单据编号"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_日期"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_产品编号"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_产品名称"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_规格型号"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "nvarchar(255) NULL"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_数量"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "numeric(20,6) default 0"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_金额"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "numeric(20,6) default 0"
                SFKMX_field_cnt += 1
                ReDim Preserve SFKMX_JSql_field(SFKMX_field_cnt)
                SFKMX_JSql_field(SFKMX_field_cnt) = "明细_结款"
                ReDim Preserve SFKMX_JSql_Type(SFKMX_field_cnt)
                SFKMX_JSql_Type(SFKMX_field_cnt) = "bit DEFAULT false"
                ' Slot 0 is "12" here: id plus the eleven fields above.
                SFKMX_JSql_field(0) = SFKMX_field_cnt.ToString
                UpDB.DB_Table_add("收付款明细", SFKMX_JSql_field, SFKMX_JSql_Type)
            End If
            ' 结款 is added to 业务单据明细 here and to 收入费用 below under separate guards, and each is
            ' filled with false.
            If UpDB.DB_Field_Check_exist("业务单据明细", "结款") = False Then
                UpDB.DB_field_add("业务单据明细", "结款", "bit DEFAULT false")
                UpDB.RunSql("update 业务单据明细 set 结款=false")
            End If
            If UpDB.DB_Field_Check_exist("收入费用", "结款") = False Then
                UpDB.DB_field_add("收入费用", "结款", "bit DEFAULT false")
                UpDB.RunSql("update 收入费用 set 结款=false")
            End If
            ' The guard is 收付款单号. 发票类型 and 开票日期 are added with it, and all three start as ''.
            If UpDB.DB_Field_Check_exist("收入费用", "收付款单号") = False Then
                UpDB.DB_field_add("收入费用", "收付款单号", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "发票类型", "nvarchar(255) NULL")
                UpDB.DB_field_add("收入费用", "开票日期", "nvarchar(255) NULL")

                UpDB.RunSql("update 收入费用 set 收付款单号='',发票类型='',开票日期=''")
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            UpDB.RunSql("select * from 单据编号定义 where 单据类型='外加工到货单'", myReader)
            If myReader.HasRows = False Then
                If IsNothing(myReader) = False Then myReader.Close()
                ' All four rows are guarded only by the 外加工到货单 lookup and are inserted together.
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (37,'外加工到货单','WD','',6,1)")
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (38,'外加工验收单','WY','',6,1)")
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (39,'生产到货单','SD','',6,1)")
                UpDB.RunSql("insert into 单据编号定义 (序号,单据类型,前缀,中间,流水号位数,当前流水号) values (40,'生产验收单','SY','',6,1)")
            End If

            ' 序列号清单 gets 单据编号 as text, with '' in every existing row.
            If UpDB.DB_Field_Check_exist("序列号清单", "单据编号") = False Then
                UpDB.DB_field_add("序列号清单", "单据编号", "nvarchar(255) NULL")
                UpDB.RunSql("update 序列号清单 set 单据编号=''")

            End If
            ' 是否款到发货 has its own guard here, separate from the 收款账期 group below.
            If UpDB.DB_Field_Check_exist("业务单据", "是否款到发货") = False Then
                UpDB.DB_field_add("业务单据", "是否款到发货", "bit DEFAULT false")
                UpDB.RunSql("update 业务单据 set 是否款到发货=false ")
            End If
            ' 收款账期, 是否开票 and 发票类型 share the 收款账期 guard and are blanked or set false together.
            If UpDB.DB_Field_Check_exist("业务单据", "收款账期") = False Then
                UpDB.DB_field_add("业务单据", "收款账期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据", "是否开票", "bit DEFAULT false")
                UpDB.DB_field_add("业务单据", "发票类型", "nvarchar(255) NULL")
                UpDB.RunSql("update 业务单据 set  收款账期='',是否开票=false,发票类型=''")
            End If

            ' These date-named columns are text (nvarchar), so the fill below writes formatted
            ' strings.
            If UpDB.DB_Field_Check_exist("单据待处理导入汇总", "日期") = False Then
                UpDB.DB_field_add("单据待处理导入汇总", "日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "交货日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "有效日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "单位编号", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "单据状态", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "经手人", "nvarchar(255) NULL")
                Dim Str_DT As String
                ' Existing rows get today's date at midnight, written as the OC_format_Date output
                ' followed by " 00:00:00". The same value is used for 日期, 交货日期 and 有效日期.
                Str_DT = Now.ToString(OC_format_Date) & " 00:00:00"
                ' Str_DT is built from the date format rather than from stored data, so it is
                ' concatenated without Sql_Str. 单位编号, 单据状态 and 经手人 start as ''.
                UpDB.RunSql("update 单据待处理导入汇总 set  日期='" & Str_DT & "',交货日期='" & Str_DT & "',有效日期='" & Str_DT & "',单位编号='',单据状态='',经手人=''")
            End If

            If UpDB.DB_Field_Check_exist("单据待处理导入汇总", "收款账期") = False Then
                ' The guard checks 收款账期, the third column, but 到款 is added first. These six mirror
                ' columns that earlier steps give to 业务单据.
                UpDB.DB_field_add("单据待处理导入汇总", "到款", "bit DEFAULT false")
                UpDB.DB_field_add("单据待处理导入汇总", "预计到款日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "收款账期", "nvarchar(255) NULL")
                UpDB.DB_field_add("单据待处理导入汇总", "是否款到发货", "bit DEFAULT false")
                UpDB.DB_field_add("单据待处理导入汇总", "是否开票", "bit DEFAULT false")
                UpDB.DB_field_add("单据待处理导入汇总", "发票类型", "nvarchar(255) NULL")
                UpDB.RunSql("update 单据待处理导入汇总 set  到款=false,预计到款日期='',收款账期='',是否款到发货=false,是否开票=false,发票类型=''")
            End If
            If UpDB.DB_Field_Check_exist("单据待处理导入明细", "税率") = False Then
                UpDB.DB_field_add("单据待处理导入明细", "税率", "numeric(20,6) default 0")
                UpDB.RunSql("update 单据待处理导入明细 set 税率=0")
                ' This runs once, together with the 税率 column. The three scope tables are emptied
                ' and the mini-program permission rows are removed, so the inserts below leave one
                ' row of each kind per 员工信息 row.
                UpDB.RunSql("delete * from 员工客户 ")
                UpDB.RunSql("delete * from 员工仓库 ")
                UpDB.RunSql("delete * from 员工供应商")
                UpDB.RunSql("delete * from 员工新用户组 where  权限='登录微信小程序'")
                ' The employee list is read after the deletes, so every 工号 now in 员工信息 gets fresh
                ' rows.
                SQLstr = "select 工号 from 员工信息 "
                If IsNothing(myReader) = False Then myReader.Close()
                UpDB.RunSql(SQLstr, myReader)
                ' There are four inserts per employee. With 3 rows in 员工信息 the loop issues 12
                ' inserts: three scope rows and one permission row for each employee.
                While myReader.Read
                    ' Every scope column gets '所有', covering country, province and region for
                    ' customers, the warehouse, and the supplier category.
                    UpDB.RunSql("insert into  员工客户 (工号,国别,省份,地区) values ('" & Sql_Str(myReader("工号")) & "','所有','所有','所有')")
                    UpDB.RunSql("insert into  员工仓库 (工号,仓库) values ('" & Sql_Str(myReader("工号")) & "','所有')")
                    UpDB.RunSql("insert into  员工供应商 (工号,类别) values ('" & Sql_Str(myReader("工号")) & "','所有')")
                    ' In 员工新用户组 the employee's 工号 goes into 名称. This gives a per-employee
                    ' permission row alongside the group rows.
                    UpDB.RunSql("insert into  员工新用户组 (名称,权限) values ('" & Sql_Str(myReader("工号")) & "','登录微信小程序')")
                End While
            End If
            If UpDB.DB_Table_Check_exist("结算方式") = False Then
                Dim ZY_field_cnt As Integer
                Dim ZY_JSql_field() As String
                '定义字段名称 
                Dim ZY_JSql_Type() As String

                '定义字段类型
                '创建表    
                ZY_field_cnt = 0
                '添加一个序号
                '=====
                ZY_field_cnt += 1
                ReDim Preserve ZY_JSql_field(ZY_field_cnt)
                ZY_JSql_field(ZY_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve ZY_JSql_Type(ZY_field_cnt)
                        ZY_JSql_Type(ZY_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve ZY_JSql_Type(ZY_field_cnt)
                        ZY_JSql_Type(ZY_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                ZY_field_cnt += 1
                ReDim Preserve ZY_JSql_field(ZY_field_cnt)
                ZY_JSql_field(ZY_field_cnt) = "顺序"
                ReDim Preserve ZY_JSql_Type(ZY_field_cnt)
                ZY_JSql_Type(ZY_field_cnt) = "int default 0"
                ZY_field_cnt += 1
                ReDim Preserve ZY_JSql_field(ZY_field_cnt)
                ZY_JSql_field(ZY_field_cnt) = "名称"
                ReDim Preserve ZY_JSql_Type(ZY_field_cnt)
                ZY_JSql_Type(ZY_field_cnt) = "nvarchar(255) NULL"
                ZY_field_cnt += 1
                ReDim Preserve ZY_JSql_field(ZY_field_cnt)
                ZY_JSql_field(ZY_field_cnt) = "金额"
                ReDim Preserve ZY_JSql_Type(ZY_field_cnt)
                ZY_JSql_Type(ZY_field_cnt) = "numeric(20,6) default 0"


                'End
                ZY_JSql_field(0) = ZY_field_cnt.ToString
                ' Slot 0 is "4": id, 顺序, 名称 and 金额.
                UpDB.DB_Table_add("结算方式", ZY_JSql_field, ZY_JSql_Type)
                ' Settlement methods are copied from the 结算方式 items in 类别, keeping their 顺序, each
                ' with 金额 0.
                If IsNothing(myReader) = False Then myReader.Close()
                UpDB.RunSql("select 顺序, 类别 from 类别 where 项目='结算方式' order by 顺序", myReader)
                While myReader.Read = True
                    ' 顺序 goes in unquoted as the field value, and the name passes through Sql_Str.
                    UpDB.RunSql("insert into 结算方式 (顺序,名称,金额) values (" & myReader("顺序") & ",'" & Sql_Str(myReader("类别")) & "',0)")
                End While
            End If

            ' 记忆价格.税率 here and 产品信息.外加工单价 below are separate numeric steps, and each one zeroes
            ' the existing rows.
            If UpDB.DB_Field_Check_exist("记忆价格", "税率") = False Then
                UpDB.DB_field_add("记忆价格", "税率", "numeric(20,6) default 0")
                UpDB.RunSql("update 记忆价格 set 税率=0")
            End If
            If UpDB.DB_Field_Check_exist("产品信息", "外加工单价") = False Then
                UpDB.DB_field_add("产品信息", "外加工单价", "numeric(20,6) default 0")
                UpDB.RunSql("update 产品信息 set 外加工单价=0")
            End If
            ' The reader is closed between steps whether or not the step before used it.
            If IsNothing(myReader) = False Then myReader.Close()
            If UpDB.DB_Field_Check_exist("产品信息", "生产日期") = False Then
                UpDB.DB_field_add("产品信息", "生产日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品信息", "到期日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 产品信息 set  生产日期='',到期日期=''")
            End If

            If IsNothing(myReader) = False Then myReader.Close()
            ' 工艺1 to 工艺5 are five text columns added together under the 工艺1 guard.
            If UpDB.DB_Field_Check_exist("产品信息", "工艺1") = False Then
                UpDB.DB_field_add("产品信息", "工艺1", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品信息", "工艺2", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品信息", "工艺3", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品信息", "工艺4", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品信息", "工艺5", "nvarchar(255) NULL")
                UpDB.RunSql("update 产品信息 set  工艺1='',工艺2='',工艺3='',工艺4='',工艺5=''")
            End If
            If IsNothing(myReader) = False Then myReader.Close()

            ' The imglist guard also controls the remark widening and the text conversion of
            ' supplier remarks, customer remarks and product intros below. Those run only once,
            ' when imglist is created.
            If UpDB.DB_Table_Check_exist("imglist") = False Then
                Dim TP_field_cnt As Integer
                Dim TP_JSql_field() As String
                '定义字段名称 
                Dim TP_JSql_Type() As String

                '定义字段类型
                '创建表    
                TP_field_cnt = 0
                '添加一个序号
                '=====
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve TP_JSql_Type(TP_field_cnt)
                        TP_JSql_Type(TP_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve TP_JSql_Type(TP_field_cnt)
                        TP_JSql_Type(TP_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "业务类型"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "softid"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "bkid"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "int default 0"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "图片描述"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "picfn"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "更新日期"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                TP_field_cnt += 1
                ReDim Preserve TP_JSql_field(TP_field_cnt)
                TP_JSql_field(TP_field_cnt) = "imgid"
                ReDim Preserve TP_JSql_Type(TP_field_cnt)
                TP_JSql_Type(TP_field_cnt) = "nvarchar(255) NULL"
                'End
                TP_JSql_field(0) = TP_field_cnt.ToString
                ' Slot 0 is "8": id, 业务类型, softid, bkid, 图片描述, picfn, 更新日期 and imgid.
                UpDB.DB_Table_add("imglist", TP_JSql_field, TP_JSql_Type)
                ' The 备注 columns are widened before their text is rewritten below: ntext on Access
                ' and nvarchar(2000) on SQL Server.
                Select Case LOC_Str_DbType
                    Case "access"
                        ' The same widening needs a different column type per database, chosen by
                        ' LOC_Str_DbType in the same way as the id columns.
                        UpDB.RunSql("ALTER TABLE 供应商信息 ALTER COLUMN 备注 ntext NULL")
                        UpDB.RunSql("ALTER TABLE 客户信息 ALTER COLUMN 备注 ntext NULL")

                    Case Else
                        UpDB.RunSql("ALTER TABLE 供应商信息 ALTER COLUMN 备注 nvarchar(2000) NULL")
                        UpDB.RunSql("ALTER TABLE 客户信息 ALTER COLUMN 备注 nvarchar(2000) NULL")

                End Select


                Dim XX_SQL As String = ""
                If IsNothing(myReader) = False Then myReader.Close()
                ' Only rows whose 备注 is not the empty string are read.
                XX_SQL = "select 供应商编号,备注 from 供应商信息 where 备注<>''"
                UpDB.RunSql(XX_SQL, myReader)
                While myReader.Read
                    Dim NewBZ As String
                    ' Each non-empty remark is passed through OC_Str_Rules_BZ_to_zy and written
                    ' back, matched by supplier number.
                    NewBZ = OC_Str_Rules_BZ_to_zy(OC_DbFiledVal_Ret_StrVal(myReader("备注")))
                    ' The WHERE uses 供应商编号 as read. The converted remark is escaped with Sql_Str
                    ' before it is quoted.
                    XX_SQL = "update 供应商信息 set 备注='" & Sql_Str(NewBZ) & "' where 供应商编号='" & Sql_Str(myReader("供应商编号")) & "'"
                    UpDB.RunSql(XX_SQL)
                End While
                If IsNothing(myReader) = False Then myReader.Close()
                XX_SQL = "select 客户编号,备注 from 客户信息 where 备注<>''"
                UpDB.RunSql(XX_SQL, myReader)
                While myReader.Read
                    Dim NewBZ As String
                    ' Customer remarks get the same conversion, matched by 客户编号.
                    NewBZ = OC_Str_Rules_BZ_to_zy(OC_DbFiledVal_Ret_StrVal(myReader("备注")))
                    XX_SQL = "update 客户信息 set 备注='" & Sql_Str(NewBZ) & "' where 客户编号='" & Sql_Str(myReader("客户编号")) & "'"
                    UpDB.RunSql(XX_SQL)
                End While

                ' RecCNT is the last index filled in CP_bh and CP_jj. It stays -1 when no product
                ' has an intro, and the update loop below then does nothing.
                Dim RecCNT As Integer = -1
                Dim CP_bh() As String = Nothing
                Dim CP_jj() As String = Nothing
                If IsNothing(myReader) = False Then myReader.Close()
                XX_SQL = "select 产品编号,产品简介 from 产品信息 where 产品简介<>''"
                UpDB.RunSql(XX_SQL, myReader)
                While myReader.Read
                    RecCNT += 1
                    ' Rows are collected into arrays and the reader is closed before any update
                    ' runs, unlike the loops above, which update while reading.
                    ReDim Preserve CP_bh(RecCNT)
                    ReDim Preserve CP_jj(RecCNT)
                    ' Both the number and the intro pass through OC_Str_Rules_BZ_to_zy. The
                    ' converted number is the one the update's WHERE matches.
                    CP_bh(RecCNT) = OC_Str_Rules_BZ_to_zy(OC_DbFiledVal_Ret_StrVal(myReader("产品编号")))
                    CP_jj(RecCNT) = OC_Str_Rules_BZ_to_zy(OC_DbFiledVal_Ret_StrVal(myReader("产品简介")))
                End While
                If IsNothing(myReader) = False Then myReader.Close()
                ' Setting myReader to Nothing makes the IsNothing checks that follow skip Close.
                myReader = Nothing
                ' Each update rewrites 产品简介 for the product whose 产品编号 equals the converted
                ' number.
                For ct0 = 0 To RecCNT
                    XX_SQL = "update 产品信息 set 产品简介='" & Sql_Str(CP_jj(ct0)) & "' where 产品编号='" & Sql_Str(CP_bh(ct0)) & "'"
                    UpDB.RunSql(XX_SQL)

                Next
                If IsNothing(myReader) = False Then myReader.Close()
                myReader = Nothing

            End If

            If IsNothing(myReader) = False Then myReader.Close()
            If UpDB.DB_Table_Check_exist("发票类型") = False Then
                Dim fp_field_cnt As Integer
                Dim fp_JSql_field() As String
                '定义字段名称 
                Dim fp_JSql_Type() As String

                '定义字段类型
                '创建表    
                fp_field_cnt = 0
                '添加一个序号
                '=====
                fp_field_cnt += 1
                ReDim Preserve fp_JSql_field(fp_field_cnt)
                fp_JSql_field(fp_field_cnt) = "id"
                Select Case LOC_Str_DbType
                    Case "access"
                        ReDim Preserve fp_JSql_Type(fp_field_cnt)
                        fp_JSql_Type(fp_field_cnt) = " autoincrement(1,1) primary key"
                    Case Else
                        ReDim Preserve fp_JSql_Type(fp_field_cnt)
                        fp_JSql_Type(fp_field_cnt) = "int IDENTITY (1,1) PRIMARY KEY"
                End Select
                '=======
                fp_field_cnt += 1
                ReDim Preserve fp_JSql_field(fp_field_cnt)
                fp_JSql_field(fp_field_cnt) = "顺序"
                ReDim Preserve fp_JSql_Type(fp_field_cnt)
                fp_JSql_Type(fp_field_cnt) = "int default 0"
                fp_field_cnt += 1
                ReDim Preserve fp_JSql_field(fp_field_cnt)
                fp_JSql_field(fp_field_cnt) = "名称"
                ReDim Preserve fp_JSql_Type(fp_field_cnt)
                fp_JSql_Type(fp_field_cnt) = "nvarchar(255) NULL"
                fp_field_cnt += 1
                ReDim Preserve fp_JSql_field(fp_field_cnt)
                fp_JSql_field(fp_field_cnt) = "自动填充税率"
                ReDim Preserve fp_JSql_Type(fp_field_cnt)
                fp_JSql_Type(fp_field_cnt) = "numeric(20,6) default 0"

                'End
                fp_JSql_field(0) = fp_field_cnt.ToString
                ' Slot 0 is "4": id, 顺序, 名称 and 自动填充税率.
                UpDB.DB_Table_add("发票类型", fp_JSql_field, fp_JSql_Type)
                ' These flags record whether 专票 and 普票 were among the copied items. Whichever is
                ' missing is added afterwards.
                Dim zh_tax As Boolean = False
                Dim px_tax As Boolean = False
                ' By this point the reader is Nothing or closed, after the imglist step or the
                ' close above. It is refilled with the 发票类型 items in 顺序 order.
                UpDB.RunSql("select 顺序, 类别 from 类别 where 项目='发票类型' order by 顺序", myReader)
                While myReader.Read = True
                    Dim tmp_tax As Decimal = 0
                    ' Only the exact names 专票 and 普票 get a rate, 0.13 and 0.03; every other
                    ' invoice type is copied with 0. Example: items 专票 and 收据 give 专票 0.13 and 收据
                    ' 0, and 普票 0.03 is then added with 顺序 0.
                    If OC_DbFiledVal_Ret_StrVal(myReader("类别")) = "专票" Then
                        tmp_tax = 0.13D
                        zh_tax = True
                    End If
                    If OC_DbFiledVal_Ret_StrVal(myReader("类别")) = "普票" Then
                        tmp_tax = 0.03D
                        px_tax = True

                    End If

                    ' 顺序 is written unquoted as a number, and the name goes through Sql_Str.
                    UpDB.RunSql("insert into 发票类型 (顺序,名称,自动填充税率) values (" & myReader("顺序") & ",'" & Sql_Str(myReader("类别")) & "'," & tmp_tax & ")")
                End While
                ' A missing default is inserted with 顺序 0 rather than with a value after the
                ' copied items.
                If zh_tax = False Then
                    UpDB.RunSql("insert into 发票类型 (顺序,名称,自动填充税率) values (0,'专票',0.13)")
                End If
                If px_tax = False Then
                    UpDB.RunSql("insert into 发票类型 (顺序,名称,自动填充税率) values (0,'普票',0.03)")
                End If
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            ' This runs on every call, once per warehouse listed under 项目='仓库', in 顺序 order.
            UpDB.RunSql("select 类别 from 类别 where 项目='仓库' order by 顺序", myReader)
            While myReader.Read = True
                ' check_ck_all_cp receives the raw 类别 field value, one warehouse at a time, while
                ' this reader is still open.
                check_ck_all_cp(myReader("类别"))
            End While
            If IsNothing(myReader) = False Then myReader.Close()
            ' 产品批次表 gets 生产日期 and 到期日期 as text, like the columns of the same names on 产品信息.
            If UpDB.DB_Field_Check_exist("产品批次表", "生产日期") = False Then
                UpDB.DB_field_add("产品批次表", "生产日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("产品批次表", "到期日期", "nvarchar(255) NULL")
                UpDB.RunSql("update 产品批次表 set  生产日期='',到期日期=''")
            End If
            If IsNothing(myReader) = False Then myReader.Close()
            ' 业务单据明细 gets the same two date columns plus 保质期, all text starting as ''.
            If UpDB.DB_Field_Check_exist("业务单据明细", "生产日期") = False Then
                UpDB.DB_field_add("业务单据明细", "生产日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据明细", "到期日期", "nvarchar(255) NULL")
                UpDB.DB_field_add("业务单据明细", "保质期", "nvarchar(255) NULL")
                UpDB.RunSql("update 业务单据明细 set  生产日期='',到期日期='',保质期=''")
            End If
            If IsNothing(myReader) = False Then myReader.Close()


        Catch ex As Exception
            ' The first failing step ends the run: the remaining steps are skipped and only that
            ' exception's message is shown. Steps that already completed are not undone here, and
            ' their guards make a rerun skip them.
            MessageBox.Show("升级主数据库失败！" & vbCrLf & ex.Message)
        Finally
            ' This runs on success and on failure, so the reader and the progress form are closed
            ' either way.
            If IsNothing(myReader) = False Then myReader.Close()

            ' Closing the progress form is the last action of the routine on both the success and
            ' the failure path.
            Dbfrm.Close()
        End Try
    End Sub

    '字符串字面量内的单引号加倍
    Private Function Sql_Str(ByVal val As Object) As String
        ' Convert.ToString turns Nothing and DBNull into "", so a null field becomes an empty
        ' literal. Example: a'b becomes a''b.
        Return Convert.ToString(val).Replace("'", "''")
    End Function

End Module
