' Maintains a product's records across the database. It renames a product code in every table that
' stores it, rebuilds a product's document paths, process steps, assembly list and per-process
' rates, and keeps the borrowed-quantity and batch tables. It also reads and recalculates batch
' dates. Each method builds SQL text by concatenation, passes text values through SqlLiteral, and
' sends one statement at a time to CNmain.RunSql. SqlStr is not declared in these methods, so
' every call overwrites the same text. Save methods delete then insert; upsert methods update
' first and insert only when no row was affected; every method catches errors, shows them and
' returns False or zero.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyProg.Mdl_窗体间传值
Imports lanrinia.MyProg.Mdl_数据库相关
Imports lanrinia.MyProg.Mdl_全局变量

Partial Public Class Class_SP

    ''' <summary>
    ''' Doubles each single quote so the value stays one literal inside the quoted SQL strings built
    ''' below. Nothing becomes an empty string, so the callers never concatenate a null.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 更改产品的编号
    ''' </summary>
    ''' <param name="Soubh">源编号</param>
    ''' <param name="Newbh">替代编号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Chg_spbh(ByVal Soubh As String, ByVal Newbh As String) As Boolean
        Dim Tbname() As String
        Dim DrRet As OleDb.OleDbDataReader = Nothing

        Dim TB_MC = ""
        Try
            ' The comparison ignores case, so a change that only alters letter case counts as no
            ' change and returns True without touching the database.
            If Soubh.ToUpper = Newbh.ToUpper Then
                Chg_spbh = True
                Exit Function
            End If

            ' Slot 0 is never filled; the list starts at index 1, and the loop below reads the
            ' same range.
            ReDim Tbname(100)

            N = 0
            N += 1 : Tbname(N) = "仓库"
            N += 1 : Tbname(N) = "产品图片"              ' 同时删除图片
            N += 1 : Tbname(N) = "产品信息"
            N += 1 : Tbname(N) = "单据"
            N += 1 : Tbname(N) = "记忆价格"
            N += 1 : Tbname(N) = "库存动态表"
            N += 1 : Tbname(N) = "业务单据明细"
            N += 1 : Tbname(N) = "结帐表_商品"
            N += 1 : Tbname(N) = "盘点过产品清单"
            N += 1 : Tbname(N) = "产品文档路径表"
            N += 1 : Tbname(N) = "产品组装表"
            N += 1 : Tbname(N) = "产品工序单价"
            N += 1 : Tbname(N) = "产品批次表"
            N += 1 : Tbname(N) = "产品生产工序流程表"
            N += 1 : Tbname(N) = "序列号清单"
            N += 1 : Tbname(N) = "序列号动态"
            N += 1 : Tbname(N) = "需求量变动表"
            N += 1 : Tbname(N) = "结帐表_外加工数"
            N += 1 : Tbname(N) = "计件工资总表"
            N += 1 : Tbname(N) = "计件工资明细"
            N += 1 : Tbname(N) = "产品借取数"
            N += 1 : Tbname(N) = "产品清单表"
            N += 1 : Tbname(N) = "工序物料动态表"
            N += 1 : Tbname(N) = "工序物料库存表"

            ' Each table gets the same rename on its [产品编号] column. The statements run one by one,
            ' so if one throws, the tables before it are already renamed when the failure message
            ' appears.
            For K As Integer = 1 To N
                TB_MC = Tbname(K)

                '特别处理 
                If TB_MC = "产品图片" Then
                    ' Only this table first deletes rows that already carry the new code. The
                    ' source product's pictures then replace them instead of being mixed in. In
                    ' every other table, rows already under Newbh stay and end up alongside the
                    ' renamed ones.
                    SqlStr = "delete * from [" & Tbname(K) & "]  where [产品编号]='" & SqlLiteral(Newbh) & "'"
                    CNmain.RunSql(SqlStr.ToString)
                End If

                ' 更新 产品编号
                SqlStr = "update [" & Tbname(K) & "] set [产品编号]='" & SqlLiteral(Newbh) & "' where [产品编号]='" & SqlLiteral(Soubh) & "'"
                CNmain.RunSql(SqlStr.ToString)

            Next

            ' The assembly table also refers to products as components in a second column. That
            ' column needs its own rename, or assemblies would still point at the old code.
            TB_MC = "产品组装表"
            SqlStr = "update [产品组装表] set [组装产品编号]='" & SqlLiteral(Newbh) & "' where [组装产品编号]='" & SqlLiteral(Soubh) & "'"
            CNmain.RunSql(SqlStr.ToString)

            ' Production-flow documents keep the product code in the [单位编号] column. Only rows with
            ' that business type are renamed, so unit codes on other documents that happen to
            ' match Soubh are left alone.
            SqlStr = "update [业务单据] set [单位编号]='" & SqlLiteral(Newbh) & "' where [单位编号]='" & SqlLiteral(Soubh) & "' and 业务类型='生产流程表'"
            CNmain.RunSql(SqlStr.ToString)

            Return True
        Catch ex As Exception
            MessageBox.Show("更改产品编号失败。" & vbCrLf _
                             & "原编号:" & Soubh & vbCrLf _
                             & "新编号:" & Newbh & vbCrLf _
                             & ex.Message)
            Return False
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try
    End Function
    ''' <summary>
    ''' 获取产品的累计借取数量
    ''' </summary>
    ''' <param name="Cpbh">产品编号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_Sp_Jqs(ByVal Cpbh As String) As Decimal
        Dim DrRet As OleDb.OleDbDataReader = Nothing

        Try

            ' An empty code returns 0 before any query runs.
            If Cpbh = "" Then Return 0
            ' SUM gives one total over all borrowers of the product. The raw field goes through
            ' OC_DbFiledVal_Ret_DecimalVal instead of being cast directly.
            SqlStr = "select sum(数量) as hjsl from 产品借取数 where 产品编号='" & SqlLiteral(Cpbh) & "'"
            CNmain.RunSql(SqlStr, DrRet)
            If DrRet.HasRows = False Then Return 0
            DrRet.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(DrRet("hjsl"))

        Catch ex As Exception
            ' A failure also returns 0, so callers see the same value as a product with nothing
            ' borrowed.
            MessageBox.Show("计算产品的累计借取数量失败！" & vbCrLf & ex.Message)
            Return 0
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try
    End Function
    ''' <summary>
    ''' 产品借取数更改
    ''' </summary>
    ''' <param name="jqr">借取人</param>
    ''' <param name="Spbh">产品编号</param>
    ''' <param name="SL">数量</param>
    ''' <param name="Dj">单价</param>
    ''' <param name="Je">金额</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpJqs_Chg(ByVal Spbh As String, ByVal jqr As String, ByVal SL As Decimal, ByVal Dj As Decimal, ByVal Je As Decimal) As Boolean
        Dim HaveRowCount As Integer

        Try


            '-----------------------------------------------------------
            If Spbh = "" Or jqr = "" Or SL = 0 Then Return True
            '----------------------------------------------------------
            SqlStr = "update [产品借取数] " _
                       & "set 数量=数量 + " & SL & ",单价=" & Dj & ",金额=金额 + " & Je _
                       & " where [产品编号]='" & SqlLiteral(Spbh) & "' and [借取人]='" & SqlLiteral(jqr) & "'"

            CNmain.RunSql(SqlStr.ToString, HaveRowCount)

            ' RunSql fills HaveRowCount, and a count below 1 is taken to mean that this product
            ' and borrower have no row yet. The first call for the pair therefore inserts SL, Dj
            ' and Je as starting values.
            If HaveRowCount < 1 Then
                SqlStr = "insert into [产品借取数] (产品编号,借取人,数量,单价,金额) " _
                         & " values ('" & SqlLiteral(Spbh) & "','" & SqlLiteral(jqr) & "'," & SL & "," & Dj & "," & Je & ")"
                CNmain.RunSql(SqlStr.ToString)
            End If
            Return True
        Catch ex As Exception
            MsgBox("更新产品借取数失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 保存 文档路径
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Doc_Path_Save(ByVal SouCpbh As String, ByVal Doc_Path() As _Doc_Path) As Boolean
        Try
            ' All existing paths for SouCpbh are removed first, so the array passed in replaces
            ' the whole list. Passing Nothing clears it.
            SqlStr = "delete * from  [产品文档路径表] where 产品编号='" & SqlLiteral(SouCpbh) & "'"
            CNmain.RunSql(SqlStr.ToString)
            If Doc_Path Is Nothing Then Return True


            For K As Integer = 0 To Doc_Path.GetUpperBound(0)
                ' Each row takes its product code from the element's own Cpbh, not from SouCpbh.
                ' The caller must fill it on every element, or rows land under another code.
                SqlStr = "insert into [产品文档路径表] (产品编号,名称,路径) " _
                         & " values ('" & SqlLiteral(Doc_Path(K).Cpbh) & "','" & SqlLiteral(Doc_Path(K).Name) & "','" & SqlLiteral(Doc_Path(K).Path) & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next

            Return True
        Catch ex As Exception
            MsgBox("更新产品文档路径表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 保存 生产工序
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Scgx_Save(ByVal SouCpbh As String, ByVal scgx() As _ScGx) As Boolean
        Try
            SqlStr = "delete * from  [产品生产工序流程表] where 产品编号='" & SqlLiteral(SouCpbh) & "'"
            CNmain.RunSql(SqlStr.ToString)

            ' A Nothing array or a first element with an empty Cpbh both count as an empty list,
            ' and the product ends with no steps after the delete. Only element 0 is checked.
            If scgx Is Nothing Then Return True
            If scgx(0).Cpbh = "" Then Return True

            For K As Integer = 0 To scgx.GetUpperBound(0)
                SqlStr = "insert into [产品生产工序流程表] (产品编号,生产工序,备注) " _
                         & " values ('" & SqlLiteral(scgx(K).Cpbh) & "','" & SqlLiteral(scgx(K).Name) & "','" & SqlLiteral(scgx(K).Bz) & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next
            Return True
        Catch ex As Exception
            MsgBox("更新产品生产工序流程表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 产品 组装清单 保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Zzqd_Save(ByVal SouCpbh As String, ByVal Zzqd() As _Zzqd) As Boolean
        Try
            ' Deletes by [产品编号] only. Rows where this product appears as a component of other
            ' assemblies are not touched.
            SqlStr = "delete * from  [产品组装表] where 产品编号='" & SqlLiteral(SouCpbh) & "'"
            CNmain.RunSql(SqlStr.ToString)

            If Zzqd Is Nothing Then Return True
            ' An empty Cpbh on the first element means there are no components, as in Scgx_Save.
            If Zzqd(0).Cpbh = "" Then Return True

            For K As Integer = 0 To Zzqd.GetUpperBound(0)
                ' Sl is written without quotes as a number. The text columns go through
                ' SqlLiteral.
                SqlStr = "insert into [产品组装表] (产品编号,组装产品编号,组装数量,备注,可替用产品编号) " _
                         & " values ('" & SqlLiteral(Zzqd(K).Cpbh) & "','" & SqlLiteral(Zzqd(K).ZzCpbh) & "'," & Zzqd(K).Sl & ",'" & SqlLiteral(Zzqd(K).Bz) & "','" & SqlLiteral(Zzqd(K).KtyCpbh) & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next
            Return True
        Catch ex As Exception
            MsgBox("更新产品组装表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 产品 工序加计单价 保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Jjgz_Save(ByVal SouCpbh As String, ByVal Gxjjdj() As _GxJjDj) As Boolean
        Try
            SqlStr = "delete * from  [产品工序单价] where 产品编号='" & SqlLiteral(SouCpbh) & "'"
            CNmain.RunSql(SqlStr.ToString)

            If Gxjjdj Is Nothing Then Return True
            ' The same empty-list rule as the other save methods: Nothing or an empty first Cpbh
            ' leaves the product with no rates.
            If Gxjjdj(0).Cpbh = "" Then Return True

            For K As Integer = 0 To Gxjjdj.GetUpperBound(0)
                SqlStr = "insert into [产品工序单价] (产品编号,生产工序,单价,备注) " _
                         & " values ('" & SqlLiteral(Gxjjdj(K).Cpbh) & "','" & SqlLiteral(Gxjjdj(K).Scgx) & "'," & Gxjjdj(K).Dj & ",'" & SqlLiteral(Gxjjdj(K).Bz) & "')"
                CNmain.RunSql(SqlStr.ToString)
            Next
            Return True
        Catch ex As Exception
            MsgBox("更新产品工序单价表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 调整 指定批次的数量
    ''' </summary>
    ''' <param name="Cpbh">产品编号</param>
    ''' <param name="ckname">仓库</param>
    ''' <param name="PcName">批次</param>
    ''' <param name="SL">数量改变数</param>
    ''' <param name="scrq">生产日期</param>
    ''' <param name="dqrq">到期日期</param>
    ''' <param name="Chg_scrq_dqrq_flag">True 表示 更新 生产日期和到期日期，
    ''' False 而表示不更新[生产日期和到期日期]</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PC_Chg_SL(ByVal Cpbh As String, ByVal ckname As String, ByVal PcName As String, ByVal SL As Decimal _
                             , ByVal scrq As String, ByVal dqrq As String, ByVal Chg_scrq_dqrq_flag As Boolean) As Boolean
        Dim HaveRowCount As Integer
        Try

            '-----------------------------------------------------------
            '  批次为空代表 指定 产品信息的生产日期和到期日期
            If PcName = "" And Chg_scrq_dqrq_flag = True Then
                SqlStr = "update   [产品信息] " _
                       & "set 生产日期='" & SqlLiteral(scrq) & "',到期日期='" & SqlLiteral(dqrq) & "' where 产品编号='" & SqlLiteral(Cpbh) & "'"
                CNmain.RunSql(SqlStr.ToString)
            End If
            '-----------------------------------------------------------
            HaveRowCount = -1
            ' SL is a change, not a new total. For example, a batch holding 10 with SL -3 ends at
            ' 7.
            SqlStr = "update   [产品批次表] " _
                       & "set 数量=数量+ " & SL & ""

            ' Dates are overwritten only when the flag is set. Otherwise an existing batch keeps
            ' its dates and only the quantity moves.
            If Chg_scrq_dqrq_flag = True Then
                SqlStr = SqlStr & ",生产日期='" & SqlLiteral(scrq) & "',到期日期='" & SqlLiteral(dqrq) & "'"
            End If
            SqlStr = SqlStr _
                     & " where 产品编号='" & SqlLiteral(Cpbh) & "' " _
                     & "and 仓库='" & SqlLiteral(ckname) & "' and 批次='" & SqlLiteral(PcName) & "'"

            CNmain.RunSql(SqlStr.ToString, HaveRowCount)
            '--------有的话  没有的添加  -----------------------
            If HaveRowCount < 1 Then            '没有的新录入
                ' A new batch gets empty dates unless the caller asked to set them. This stops
                ' unrelated scrq and dqrq values from being stored.
                If Chg_scrq_dqrq_flag = False Then
                    scrq = ""
                    dqrq = ""
                End If

                ' A missing batch is created with SL as its whole quantity. So SL 5 on a product,
                ' warehouse and batch with no row gives a batch of 5.
                SqlStr = "insert into [产品批次表] (产品编号,仓库,批次,数量,生产日期,到期日期) " _
                         & " values ('" & SqlLiteral(Cpbh) & "','" & SqlLiteral(ckname) & "','" & SqlLiteral(PcName) & "'," & SL & ",'" & SqlLiteral(scrq) & "','" & SqlLiteral(dqrq) & "')"
                CNmain.RunSql(SqlStr.ToString)
            End If
            Return True
        Catch ex As Exception
            MsgBox("更新产品批次表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 更改 指定产品 指定仓库的 批次名称
    ''' </summary>
    ''' <param name="Cpbh">产品的编号</param>
    ''' <param name="CkName">仓库名称</param>
    ''' <param name="SouPcName">原批次名称</param>
    ''' <param name="NewPcName">新的批次名称</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PC_Chg_Name(ByVal Cpbh As String, ByVal CkName As String, ByVal SouPcName As String, ByVal NewPcName As String) As Boolean
        Dim HaveRowCount As Integer
        Dim DrRet As OleDb.OleDbDataReader = Nothing
        Try
            ' Looks for the target name under the same product and warehouse first, so a rename
            ' cannot merge two batches into one name.
            SqlStr = "select 批次 from [产品批次表] " _
                        & " where 产品编号='" & SqlLiteral(Cpbh) & "' and 仓库='" & SqlLiteral(CkName) & "' and 批次='" & SqlLiteral(NewPcName) & "'"
            CNmain.RunSql(SqlStr.ToString, DrRet)
            If DrRet.HasRows Then
                MessageBox.Show("新的批次名称已被使用")
                Return False
            End If

            HaveRowCount = 0
            '--1-----------
            SqlStr = "update   [产品批次表] " _
                       & "set 批次='" & SqlLiteral(NewPcName) & "' " _
                       & " where 产品编号='" & SqlLiteral(Cpbh) & "' " _
                       & "and 仓库='" & SqlLiteral(CkName) & "' and 批次='" & SqlLiteral(SouPcName) & "'"

            CNmain.RunSql(SqlStr.ToString, HaveRowCount)
            '--2-----------
            SqlStr = "update   [库存动态表] " _
                       & "set 批次='" & SqlLiteral(NewPcName) & "' " _
                       & " where 产品编号='" & SqlLiteral(Cpbh) & "' " _
                       & "and 仓库='" & SqlLiteral(CkName) & "' and 批次='" & SqlLiteral(SouPcName) & "'"

            CNmain.RunSql(SqlStr.ToString)

            '--3-----------
            SqlStr = "update   [业务单据明细] " _
                       & "set 批次='" & SqlLiteral(NewPcName) & "' " _
                       & " where 产品编号='" & SqlLiteral(Cpbh) & "' " _
                       & " and 批次='" & SqlLiteral(SouPcName) & "'"
            SqlStr = SqlStr & " and [单据编号] in (select 单据编号 from 业务单据 where 仓库='" & SqlLiteral(CkName) & "')"
            CNmain.RunSql(SqlStr.ToString)

            Return True
        Catch ex As Exception
            MsgBox("更新产品批次名称失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try
    End Function

    ''' <summary>
    ''' 读取指定批次 的生产日期,到期日期
    ''' </summary>
    ''' <param name="Cpbh">产品的编号</param>
    ''' <param name="CkName">仓库名称</param>
    ''' <param name="PCname">批次名称</param>
    ''' <param name="Ret_scrq">返回的生产日期</param>
    ''' <param name="Ret_dqrq">返回的到期日期</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PC_Read_scrq_dqrq(ByVal Cpbh As String, ByVal CkName As String, ByVal PCname As String _
                                       , ByRef Ret_scrq As String, ByRef Ret_dqrq As String, ByRef Ret_Bzq As String, ByRef Ret_SL As Decimal) As Boolean
        Dim DrRet As OleDb.OleDbDataReader = Nothing

        Ret_scrq = ""
        Ret_dqrq = ""
        ' Nothing assigned to a Decimal gives 0, so a missing batch reports quantity 0 with empty
        ' dates.
        Ret_SL = Nothing
        Try
            ' Spxx is read right after this call, so the shelf life and product-level values
            ' depend on SP_Read having loaded Cpbh. Ret_Bzq is filled in both branches.
            SP_Read(Cpbh, False)
            Ret_Bzq = Spxx.Bzq
            ' Without a batch, the product's own dates and its Kcsl stand in for batch values.
            ' CkName is not used on this path.
            If PCname = "" Then         '没有批次的情况
                Ret_scrq = OC_DbFiledVal_Ret_StrVal(Spxx.Scrq_str)
                Ret_dqrq = OC_DbFiledVal_Ret_StrVal(Spxx.Dqrq_str)
                Ret_SL = Spxx.Kcsl
            Else

                SqlStr = "select 生产日期,到期日期,数量 from [产品批次表] " _
                     & " where 产品编号='" & SqlLiteral(Cpbh) & "' and 仓库='" & SqlLiteral(CkName) & "' and 批次='" & SqlLiteral(PCname) & "'"

                CNmain.RunSql(SqlStr.ToString, DrRet)
                ' An unknown batch returns False, with Ret_Bzq already set and the other outputs
                ' still at their empty defaults.
                If Not DrRet.HasRows Then Return False
                DrRet.Read()
                Ret_scrq = OC_DbFiledVal_Ret_StrVal(DrRet("生产日期"))
                Ret_dqrq = OC_DbFiledVal_Ret_StrVal(DrRet("到期日期"))
                Ret_SL = OC_DbFiledVal_Ret_DecimalVal(DrRet("数量"))
            End If
            Return True
        Catch ex As Exception
            MsgBox("读取指定批次 的生产日期,到期日期 失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try
    End Function
    ''' <summary>
    ''' 根据产品默认保质期更新到期日期 
    ''' </summary>
    ''' <param name="Cpbh"></param>
    ''' <param name="new_bzq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PC_Chg_sp_chg_bzq(ByVal Cpbh As String, ByVal new_bzq As String) As Boolean
        Dim DrRet As OleDb.OleDbDataReader = Nothing  ' 批次信息 
        Dim R_dqrq As String
        Dim R_Id As Int64
        Dim R_scrq As String

        Try
            ' Selects every batch of the product in all warehouses. Each one gets a new expiry
            ' computed from its own production date and the new shelf life.
            SqlStr = "select * from 产品批次表 where 产品编号='" & SqlLiteral(Cpbh) & "'"
            CNmain.RunSql(SqlStr, DrRet)
            Do Until DrRet.Read = False
                R_Id = OC_DbFiledVal_Ret_LongVal(DrRet("id"))
                R_scrq = OC_DbFiledVal_Ret_StrVal(DrRet("生产日期"))
                R_dqrq = cmp_dqrq_from_scrqANDbzq(new_bzq, R_scrq)
                ' Rows are updated by id, so batches with the same name in different warehouses
                ' are handled separately.
                SqlStr = "update  [产品批次表] set 到期日期='" & SqlLiteral(R_dqrq) & "'  where id=" & R_Id
                CNmain.RunSql(SqlStr.ToString, N)
            Loop

            Return True
        Catch ex As Exception
            MsgBox("更新产品批次到期日期失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try

    End Function
    ''' <summary>
    ''' 更改 指定产品 指定仓库的 批次 生产日期
    ''' </summary>
    ''' <param name="Cpbh">产品的编号</param>
    ''' <param name="CkName">仓库名称</param>
    ''' <param name="PCname">批次名称</param>
    ''' <param name="bzq">保质期</param>
    ''' <param name="scrq">新的批次生产日期</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PC_Chg_Scrq(ByVal Cpbh As String, ByVal CkName As String, ByVal PCname As String, ByVal bzq As String, ByVal scrq As String) As Boolean
        Dim DrRet As OleDb.OleDbDataReader = Nothing
        Dim Bzq_int As Integer
        Dim Dqrq_str As String = ""
        Try
            ' The shelf life is converted to an integer and used as a number of months when the
            ' expiry is computed below.
            Bzq_int = OC_DbFiledVal_Ret_IntegetVal(bzq)
            If IsDate(scrq) Then
                Dim Scrq_Date, Dqrq_Date As Date
                Scrq_Date = scrq
                ' AddMonths moves the date by Bzq_int months. When the day does not exist in the
                ' target month, it uses that month's last day. For example, a production date on
                ' the 31st plus one month lands on the 30th in a 30-day month.
                Dqrq_Date = Scrq_Date.AddMonths(Bzq_int)
                Dqrq_str = Dqrq_Date.ToString(OC_format_Date)
            Else
                ' A production date that is not a valid date still gets stored as given, and the
                ' expiry is then cleared to an empty string.
                Dqrq_str = ""
            End If

            ' Only the batch that matches product, warehouse and name changes. If no such batch
            ' exists, nothing is written and True is still returned.
            SqlStr = "update   [产品批次表] set 生产日期='" & SqlLiteral(scrq) & "',到期日期='" & SqlLiteral(Dqrq_str) & "' " _
                       & " where 产品编号='" & SqlLiteral(Cpbh) & "' " _
                       & "and 仓库='" & SqlLiteral(CkName) & "' and 批次='" & SqlLiteral(PCname) & "'"
            CNmain.RunSql(SqlStr.ToString, N)
            Return True
        Catch ex As Exception
            MsgBox("更新产品批次生产日期失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(DrRet) Then DrRet.Close()
        End Try
    End Function

End Class
