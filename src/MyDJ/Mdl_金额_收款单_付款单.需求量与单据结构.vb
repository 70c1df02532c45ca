' Holds the modal-dialog launchers, the demand-quantity bookkeeping, the document status checks
' and the record structures shared by the document modules. Demand is kept twice: each change is a
' row in 需求量变动表, and the same amount is added to 需求数 in 产品信息. Xql_Add, Xql_Scrwd_State_WC_Cls_xql
' and Xql_Del_dj therefore have to keep both stores in step. Task completion and document deletion
' both read the ledger first, close the reader, and only then write; task completion sends its
' writes back through Xql_Add. The status checks run one query on CNmain and answer from whether
' any row came back, and the database routines turn errors into a message box and a False result.
Imports System.Data.OleDb

Namespace MyDJ
    Partial Module Mdl_金额_收款单_付款单

        ''' <summary>
        ''' Shows frminput_dk_flag_and_FP modally for the document numbers in Djbh and returns True
        ''' only for DialogResult.OK. It returns False for any other close, or when the form is
        ''' already disposed right after construction. The Finally block disposes the form on every
        ''' path, including when ShowDialog throws.
        ''' </summary>
        Public Function Chg_Dj_DK_and_FP_Window(ByVal Djbh() As String, ByVal Ywlx As String) As Boolean
            Dim frm As New frminput_dk_flag_and_FP(Djbh, Ywlx)
            If frm Is Nothing OrElse frm.IsDisposed Then
                Return False
            Else
                Try
                    If frm.ShowDialog() = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If
                Finally
                    frm.Dispose()
                End Try
            End If
        End Function

        ''' <summary>
        ''' Uses the same modal pattern as Chg_Dj_DK_and_FP_Window, but for a single document
        ''' number. The cpbh and id arrays are handed to frminput_chg_dj_cpmx_kpxx as they are, and
        ''' the caller learns only whether the dialog ended with OK.
        ''' </summary>
        Public Function Chg_Dj_CP_KPXX_Window(ByVal Djbh As String, ByVal cpbh() As String, ByVal id() As Long, ByVal Ywlx As String) As Boolean
            Dim frm As New frminput_chg_dj_cpmx_kpxx(Djbh, cpbh, id, Ywlx)
            If frm Is Nothing OrElse frm.IsDisposed Then
                Return False
            Else
                Try
                    If frm.ShowDialog() = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If
                Finally
                    frm.Dispose()
                End Try
            End If
        End Function

        ''' <summary>
        ''' Uses the same modal pattern again for frminput_WL: True only on OK, False otherwise. The
        ''' form is disposed in Finally whether or not the dialog returns normally.
        ''' </summary>
        Public Function Chg_Dj_WL_Window(ByVal Djbh() As String, ByVal Ywlx As String) As Boolean
            Dim frm As New frminput_WL(Djbh, Ywlx)
            If frm Is Nothing OrElse frm.IsDisposed Then
                Return False
            Else
                Try
                    If frm.ShowDialog() = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If
                Finally
                    frm.Dispose()
                End Try
            End If
        End Function

        '保存 需求量变动表，并更新产品信息的需求数
        Public Function Xql_Add(ByVal XqlBdb As _DJStruct_XqlBdb) As Boolean
            ' Writes one ledger row, then adds the same signed SL to the product's 需求数, so the
            ' ledger sum per product and 需求数 move together. Example: SL = 5 inserts a row with 变动数
            ' 5 and turns 需求数 12 into 17, and a later SL = -5 turns it back to 12. It returns True
            ' only after both statements ran; an exception from either one shows a message and
            ' returns False.
            Try
                SqlStr = "insert into [需求量变动表] (业务类型,日期,生产任务单_单据编号,单据编号,产品编号,变动数,备注,工号) values ("
                ' Every text value has its single quotes doubled, so a value like ab'c stays
                ' inside its SQL literal. SL is numeric and is inserted without quotes.
                SqlStr = SqlStr & "'" & Replace(XqlBdb.Ywlx, "'", "''") & "'"
                ' The date is written as text in the shared OC_format_DateTime layout, so every
                ' ledger row uses the same date format.
                SqlStr = SqlStr & ",'" & XqlBdb.Rq.ToString(Mdl_全局变量.OC_format_DateTime) & "'"
                SqlStr = SqlStr & ",'" & Replace(XqlBdb.Scrwd_Djbh, "'", "''") & "'"
                SqlStr = SqlStr & ",'" & Replace(XqlBdb.Djbh, "'", "''") & "'"
                SqlStr = SqlStr & ",'" & Replace(XqlBdb.Cpbh, "'", "''") & "'"
                SqlStr = SqlStr & "," & CStr(XqlBdb.SL)
                SqlStr = SqlStr & ",'" & Replace(XqlBdb.Bz, "'", "''") & "'"
                SqlStr = SqlStr & ",'" & Replace(XqlBdb.Gh, "'", "''") & "'"
                SqlStr = SqlStr & ")"
                Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString)

                ' Matches the product by 产品编号 only; if no 产品信息 row has that number, the update
                ' touches no row.
                SqlStr = "update [产品信息] set 需求数=需求数+ " & CStr(XqlBdb.SL) & "  where 产品编号='" & Replace(XqlBdb.Cpbh, "'", "''") & "'"
                Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString)
                Return True
            Catch ex As Exception
                MsgBox("保存需求量变动表时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

        '任务单 完成时，清除此任务单没有领料的需求数
        Public Function Xql_Scrwd_State_WC_Cls_xql(ByVal scrwd_djbh As String) As Boolean
            ' Sums 变动数 per product for the task. For each positive sum it books the opposite
            ' amount through Xql_Add, which brings that product's ledger balance for the task to
            ' zero and lowers 需求数 by the same amount. Example: entries +10 and -4 give 6, so a row
            ' with SL -6 is added and 需求数 drops by 6. Products whose sum is zero or negative are
            ' left alone.
            Dim dr As OleDbDataReader = Nothing
            Dim cpbh_list() As String
            Dim xql_list() As Decimal
            Dim count As Integer
            Dim i As Integer
            Dim xql_item As _DJStruct_XqlBdb
            Try
                cpbh_list = Nothing
                xql_list = Nothing
                ' count starts at -1, so with no qualifying rows the arrays stay Nothing and the
                ' loop below, For 0 To -1, runs zero times.
                count = -1
                Mdl_数据库相关.CNmain.RunSql("select 产品编号,sum(变动数) as 需求量 from 需求量变动表 where  生产任务单_单据编号='" & Replace(scrwd_djbh, "'", "''") & "' group by 产品编号", dr)
                Do While dr.Read
                    If dr("需求量") > 0 Then
                        count = count + 1
                        ' ReDim Preserve grows both arrays by one per row, keeping cpbh_list(i)
                        ' and xql_list(i) paired by index.
                        ReDim Preserve cpbh_list(count)
                        ReDim Preserve xql_list(count)
                        cpbh_list(count) = CStr(dr("产品编号"))
                        xql_list(count) = CDec(dr("需求量"))
                    End If
                Loop
                ' The reader is closed before the writes, so it is not left open while Xql_Add
                ' runs its statements. The Finally block closes it again, which does nothing to an
                ' already closed reader.
                If Not IsNothing(dr) Then dr.Close()

                For i = 0 To count
                    ' xql_item is a structure reused across iterations, and every field is
                    ' reassigned each time so nothing carries over from the previous product. Djbh
                    ' is left blank, so these rows are grouped by task number rather than by a
                    ' document number.
                    xql_item.Bz = "任务单的 【单据状态=已完成】,清除此任务单没有领料的需求数"
                    xql_item.Cpbh = cpbh_list(i)
                    xql_item.Djbh = ""
                    xql_item.Rq = Now
                    xql_item.Scrwd_Djbh = scrwd_djbh
                    xql_item.SL = xql_list(i) * -1
                    xql_item.Ywlx = "生产任务单"
                    xql_item.Gh = Mdl_全局变量.OC_Curr_Gh
                    ' Stops at the first failure. Rows already written for earlier products stay
                    ' in place, and Xql_Add has already shown its own message.
                    If Not Xql_Add(xql_item) Then
                        Return False
                    End If
                Next

                ' Clamps negative 需求数 to zero for every product in the table, not only the
                ' products of this task.
                SqlStr = "update [产品信息] set 需求数=0 where 需求数<0"
                Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString)
                Return True
            Catch ex As Exception
                MsgBox("任务单的 【单据状态=完成】,更新需求量变动表时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            Finally
                If Not IsNothing(dr) Then dr.Close()
            End Try
        End Function

        '删除单据时，冲回产品信息的需求数，并删除需求量变动表的记录
        Public Function Xql_Del_dj(ByVal Djbh As String, ByVal Ywlx As String) As Boolean
            ' Reverses every ledger row of one document: each 变动数 is negated and added to the
            ' product's 需求数, then the rows are deleted. Example: rows +5 and +3 for the same
            ' product subtract 8 through two separate updates. The rows must be read before the
            ' delete, because the amounts to reverse come only from them. A document with no rows
            ' changes nothing and returns True.
            Dim dr As OleDbDataReader = Nothing
            Dim cpbh_list() As String
            Dim bds_list() As Decimal
            Dim count As Integer
            Dim i As Integer
            Try
                cpbh_list = Nothing
                bds_list = Nothing
                count = -1
                Mdl_数据库相关.CNmain.RunSql("select 产品编号,变动数 from 需求量变动表 where 业务类型='" & Replace(Ywlx, "'", "''") & "' and 单据编号='" & Replace(Djbh, "'", "''") & "'", dr)
                Do While dr.Read
                    count = count + 1
                    ReDim Preserve cpbh_list(count)
                    ReDim Preserve bds_list(count)
                    cpbh_list(count) = CStr(dr("产品编号"))
                    bds_list(count) = CDec(dr("变动数"))
                Loop
                ' The reader is closed here, before the update and delete statements run on the
                ' same connection.
                If Not IsNothing(dr) Then dr.Close()

                For i = 0 To count
                    SqlStr = "update [产品信息] set 需求数=需求数+ " & CStr(bds_list(i) * -1) & "  where 产品编号='" & Replace(cpbh_list(i), "'", "''") & "'"
                    Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString)
                Next

                ' Uses the same 业务类型 and 单据编号 filter as the select above, so it removes the rows
                ' whose amounts were just reversed.
                Mdl_数据库相关.CNmain.RunSql("delete * from 需求量变动表 where 业务类型='" & Replace(Ywlx, "'", "''") & "' and 单据编号='" & Replace(Djbh, "'", "''") & "'")
                Return True
            Catch ex As Exception
                MsgBox("更新需求量变动表时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            Finally
                If Not IsNothing(dr) Then dr.Close()
            End Try
        End Function

        '返回生产任务单 是否 已生产入库
        Public Function Get_scrwd_already_scrk_Flag(ByVal djbh As String) As Boolean
            ' Returns True when at least one audited, non-voided, non-return 生产入库单 points at this
            ' task number. The reader is only tested with HasRows and is never read. A query
            ' failure shows a message and returns False, the same value as "not yet stocked in".
            Dim dr As OleDbDataReader = Nothing
            Try
                Dim str As String
                str = "select 生产任务单_单据编号 as 单据编号  from 业务单据 where 业务类型='生产入库单' and 已审核=true and 作废 = false and [退货]= False and 生产任务单_单据编号 = '" & Replace(djbh, "'", "''") & "'"
                Mdl_数据库相关.CNmain.RunSql(str, dr)
                Return dr.HasRows
            Catch ex As Exception
                MessageBox.Show("返回生产任务单 是否 已生产入库 失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(dr) Then dr.Close()
            End Try
        End Function

        '返回生产任务单 是否 已领料出库
        Public Function Get_scrwd_already_llck_Flag(ByVal djbh As String) As Boolean
            ' Runs the same test as Get_scrwd_already_scrk_Flag, but on 领料出库单 rows, with the same
            ' audited, not-voided and non-return conditions.
            Dim dr As OleDbDataReader = Nothing
            Try
                Dim str As String
                str = "select 生产任务单_单据编号 as 单据编号  from 业务单据 where 业务类型='领料出库单' and 已审核=true and 作废 = false and [退货]= False and 生产任务单_单据编号 = '" & Replace(djbh, "'", "''") & "'"
                Mdl_数据库相关.CNmain.RunSql(str, dr)
                Return dr.HasRows
            Catch ex As Exception
                MessageBox.Show("返回生产任务单 是否 已领料出库 失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(dr) Then dr.Close()
            End Try
        End Function

        '检查单据是否已结款
        Public Function Ywdj_Check_Alread_Dk_Flag(ByVal ywlx As String, ByVal djbh As String) As Boolean
            ' 销售出库单, 采购入库单 and 外加工入库单 are looked up in 业务单据明细, while 其它收入 and 费用支出 are looked up
            ' in 收入费用. In both cases the result is True if any row of the document has 结款 set, so
            ' one settled line is enough.
            Dim str As String
            Dim dr As OleDbDataReader = Nothing
            str = ""
            Try
                Select Case ywlx
                    Case "销售出库单", "采购入库单", "外加工入库单"
                        str = "select 结款 from 业务单据明细 where 业务类型='" & Replace(ywlx, "'", "''") & "' and 单据编号='" & Replace(djbh, "'", "''") & "' and 结款= true"
                    Case "其它收入", "费用支出"
                        str = "select 结款 from 收入费用 where 业务类型='" & Replace(ywlx, "'", "''") & "' and 单据编号='" & Replace(djbh, "'", "''") & "' and 结款= true"
                End Select
                Mdl_数据库相关.CNmain.RunSql(str, dr)
                Return dr.HasRows
            Catch ex As Exception
                MessageBox.Show("检查单据结款状态失败！" & vbCrLf & ex.Message)
                Return False
            Finally
                If Not IsNothing(dr) Then dr.Close()
            End Try
        End Function

        ''' <summary>
        ''' These are plain value records with no behaviour. As structures they are copied on
        ''' assignment, and a new instance starts with Nothing strings, zero Decimals, False
        ''' Booleans and Date.MinValue dates.
        ''' </summary>
        Public Structure _DJStruct_GZD
            Public YearMonth As String
            Public Gh As String
            Public xm As String
            Public Je As Decimal
            Public Bz As String
            Public Zje As Decimal
            Public Djbz As String
            Public Zdr As String
        End Structure

        Public Structure _DJStruct_Jeb
            Public Ywlx As String
            Public Djbh As String
            Public Rq As Date
            Public DwType As String
            Public DwType_Dwbh As String
            Public Je As Decimal
            Public Bz As String
            Public Jsfs As String
            Public Jsr As String
            Public Jqbh As String
        End Structure

        '需求量变动表 的 单据结构
        Public Structure _DJStruct_XqlBdb
            ''' <summary>
            ''' SL is signed and goes into both 变动数 and the 需求数 update in Xql_Add. A negative value
            ''' lowers demand, as when a completed task cancels its remaining balance.
            ''' </summary>
            Public Ywlx As String
            Public Rq As Date
            ''' <summary>
            ''' Scrwd_Djbh is the key that Xql_Scrwd_State_WC_Cls_xql groups by, and Ywlx together
            ''' with Djbh is the key that Xql_Del_dj selects and deletes by.
            ''' </summary>
            Public Scrwd_Djbh As String
            Public Djbh As String
            Public Cpbh As String
            Public SL As Decimal
            Public Bz As String
            Public Gh As String
        End Structure

        Public Structure _DJStruct_Ywdj_JJGZ_ZB
            Public Djbh As String
            Public Scrwd_Djbh As String
            Public Cpbh As String
            Public Rq As Date
            Public Djbz As String
            Public Hjsl As Decimal
            Public Hjje As Decimal
            Public Zdr As String
        End Structure
        '计件工资  从表 单据结构
        Public Structure _DJStruct_Ywdj_JJGZ_Mx
            Public Djbh As String
            Public Cpbh As String
            Public yggh As String
            Public scgx As String
            Public Dj As Decimal
            Public Sl As Decimal
            Public Je As Decimal
            Public bz As String
            Public Scrwd_Djbh As String
        End Structure

        Public Structure _DJStruct_Skd_Fkd
            Public Ywlx As String
            Public Djbh As String
            Public Rq As Date
            Public DwType As String  ''单位属性:客户、供应商、员工、物流
            Public DwType_Dwbh As String  ''单位编号
            Public Je As Decimal
            Public DjJe As Decimal
            Public Dec_YSFkje As Decimal   '' 原收付款金额。用于是否全额直接收款 或者 是否全额付款
            Public Bz As String
            Public Jsfs As String
            Public Jsr As String
            Public Jqbh As String
            Public FP_code As String
            Public FP_lx As String
            Public FP_je As Decimal
            Public FP_rq As String
            ''' <summary>
            ''' MX is an array, so copying this structure copies only the array reference, and both
            ''' copies share the same detail lines.
            ''' </summary>
            Public MX() As _DJStruct_Skd_Fkd_MX
        End Structure
        Public Structure _DJStruct_Skd_Fkd_MX
            Public Ywlx As String
            Public Djbh As String
            Public mx_djtype As String
            Public mx_djbh As String
            Public mx_rq As String
            Public mx_cpbh As String
            Public mx_cpmc As String
            Public mx_ggxh As String
            Public mx_sl As Decimal
            Public mx_je As Decimal
            Public mx_jk_flag As Boolean
        End Structure

        Public Structure _DJStruct_Sclcb_Mx     ''生产流程单 从表
            Public djbh As String

            Public Scgx As String   ''生产工序

            Public Get_Datetime As String   '领料日期
            Public Get_HGSL As Decimal      ''领料合格数量
            Public Get_BHGSL As Decimal     ''领料不合格数量

            Public Complete_Datetime As String  '完工日期
            Public Complete_HGSL As Decimal     ''完工合格数量
            Public Complete_BHGSL As Decimal    ''完工不合格数量

            Public Sczt As String  '生产状态

            Public Bz As String
        End Structure


        '其它收入、费用支出 主表 单据结构
        Public Structure _DJStruct_Qtsr_Fyzc
            Public Ywlx As String
            Public DwType As String  ''单位属性:客户、供应商、员工、物流
            Public DwType_Dwbh As String  ''单位编号
            Public Djbh As String
            Public Dj_State As String '单据状态

            Public Rq As Date
            Public Jsr As String
            Public Zdr As String

            Public Djbz As String
            Public Jsfs As String  '结算方式
            Public Jqbh As String


            Public Hjje As Decimal
            Public Already_SH_Flag As Boolean  '是否 已审核标志

            Public ZF As Boolean   ''作废

            ''' <summary>
            ''' Apart from Rq, the date-like fields such as Shrq, Zfrq and Dj_Staterq are strings,
            ''' so their format is set by whatever code fills them.
            ''' </summary>
            Public Shr As String        ''审 核  人
            Public Shrq As String       ''审 核  日期
            Public Zfr As String        ''作 废  人
            Public Zfrq As String       ''作 废  日期
            Public Dj_Staterq As String     ''状态更改日期 

            Public Sendywlx As String     '传送过来的 业务类型

            Public SendRecrq As String   ''送来单据的时间   
            Public SendRecgh As String   ''送来单据的工号
            Public SendBz As String    ''送来的备注

            Public Fp_code As String
            Public DK_flag As Boolean           ''点选对帐抵扣 标志

            Public sfkd_djbh As String      ''收回款单号 或者 付发票金额的 付款单编号
            Public fp_lx As String
            Public fp_rq As String
        End Structure


        '其它收入、费用支出  从表 单据结构
        Public Structure _DJStruct_Qtsr_Fyzc_MX
            Public Ywlx As String
            Public Djbh As String
            Public LB As String   '表体类别
            Public Je As Decimal   '表体金额
            Public Bz As String        ''表体  备注
        End Structure

        Public Structure _DJStruct_SendMessage
            Public Ywlx As String
            Public Djbh As String
            Public Rq As Date
            Public souywlx As String
            Public sendywlx As String
            Public Zdr As String
            Public Bz As String
            Public Jsgh As String
            Public Jsrq As String
        End Structure

        ''' <summary>
        ''' Already_SH_Flag and Jk_Flag start as False in a new instance. Date-like fields such as
        ''' YqDhRq, Scrq and Dqrq are strings rather than Date.
        ''' </summary>
        Public Structure _DJStruct_Ywdj_MX
            Public Ywlx As String
            Public Already_SH_Flag As Boolean
            Public djbh As String
            Public Cpbh As String
            Public Sl As Decimal
            Public Dj As Decimal
            Public ZK As Decimal
            Public ZK_after_dj As Decimal
            Public SuiLi As Decimal
            Public Sui_after_Dj As Decimal
            Public je As Decimal
            Public cbdj As Decimal
            Public cbje As Decimal
            Public Pc As String
            Public XLH As String
            Public DD_Djbh As String
            Public Bz As String
            Public PD_Qsl As Decimal
            Public PD_Qje As Decimal
            Public PD_yksl As Decimal
            Public PD_ykje As Decimal
            Public Already_Rksl As Decimal
            Public Already_Cksl As Decimal
            Public Cur_Scgx As String
            Public YqDhRq As String
            Public SjDhRq As String
            Public Dpzl As Decimal
            Public Zlxj As Decimal
            Public Skdh As String
            Public FP_code As String
            Public FP_lx As String
            Public FP_rq As String
            Public Jk_Flag As Boolean
            Public Bzq As String
            Public Scrq As String
            Public Dqrq As String
        End Structure

        ''' <summary>
        ''' rq is a Date, while Shrq, Zfrq, Ghrq and the other date-like fields are strings. The
        ''' Booleans ZF, TH, DK_flag, kdfh_flag and kp_flag all start as False.
        ''' </summary>
        Public Structure _DJStruct_Ywdj_ZB
            Public Ywlx As String
            Public Already_SH_Flag As Boolean
            Public Djbh As String
            Public Dwlx As String
            Public Dwbh As String
            Public rq As Date
            Public ck As String
            Public djbz As String
            Public Hjsl As Decimal
            Public Hjje As Decimal
            Public Hjzl As Decimal
            Public Hjcbje As Decimal
            Public ZF As Boolean
            Public TH As Boolean
            Public Sczt As String
            Public DD_Djbh As String
            Public Is_Scrw As Boolean
            Public Scrw_Djbh As String
            Public Jsr As String
            Public Zdr As String
            Public ZZYL_djbh As String
            Public Cjmc As String
            Public Ghrq As String
            Public Jqbh As String
            Public Hjpd_Qsl As Decimal
            Public Hjpd_Qje As Decimal
            Public Hjpd_Yksl As Decimal
            Public Hjpd_Ykje As Decimal
            Public Zrck As String
            Public Jhrq As String
            Public Yxrq As String
            Public Fkfs As String
            Public Jhfs As String
            Public Fzr As String
            Public Other_ydsx As String
            Public QDDD As String
            Public Dj_State As String
            Public Llr As String
            Public Lycj As String
            Public Shr As String
            Public Shrq As String
            Public Zfr As String
            Public Zfrq As String
            Public Dj_Staterq As String
            Public Sendywlx As String
            Public SendRecrq As String
            Public SendRecgh As String
            Public SendBz As String
            Public DK_flag As Boolean
            Public DK_yjrq As String
            Public WL_gs As String
            Public WL_ydhm As String
            Public kdfh_flag As Boolean
            Public skzq As String
            Public kp_flag As Boolean
            Public fplx As String
        End Structure

    End Module
End Namespace
