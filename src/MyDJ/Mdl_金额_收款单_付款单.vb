' Writes business documents to the database by building INSERT statements as text. A document
' header goes to [业务单据], its lines to [业务单据明细] and its production process steps to [业务单据生产工序流程],
' with separate methods for piece-rate wage and payroll records. Callers reset structures with the
' Init subs, fill them, then call Ywdj_Add, which runs the private header, line and process
' inserts in that order and stops at the first one that fails. Every method builds its statement
' in the shared field SqlStr and runs it through CNmain.RunSql, one statement per row. Text values
' pass through SqlText inside single quotes, numbers and Booleans are concatenated unquoted, and
' failures are shown in a MessageBox and returned as False.
Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单  '主要用于 客户 供应商
    ''' <summary>
    ''' Shared scratch buffer for every method in the module: each insert assigns it afresh before
    ''' appending, so no value carries over between calls.
    ''' </summary>
    Dim SqlStr As String = ""

    Private Function SqlText(ByVal Value As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. it's
        ' becomes it''s.
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' Any argument that is Nothing is skipped, so a header can be saved without lines or the
    ''' reverse. The result is True only when every supplied part was inserted.
    ''' </summary>
    Public Function Ywdj_Add(ByVal ZB As _DJStruct_Ywdj_ZB, ByVal Mxb() As _DJStruct_Ywdj_MX, ByVal sclcbmx() As _DJStruct_Sclcb_Mx) As Boolean
        '增加单据 总表、明细
        If Not IsNothing(ZB) Then
            ' Exit Function inside a Function returns the default False, so a failed header stops
            ' the lines and process steps from being written.
            If Ywdj_ADD_ZB(ZB) = False Then Exit Function
        End If
        If Not IsNothing(Mxb) Then
            If Ywdj_ADD_MXB(Mxb) = False Then Exit Function
        End If
        If Not IsNothing(sclcbmx) Then
            If Ywdj_sclcbmx_ADD(sclcbmx) = False Then Exit Function
        End If

        Return True
    End Function
    ''' <summary>
    ''' ByRef, so the caller's own structure is reset: the type is fixed to "推送消息", the date is the
    ''' current time and every other field listed is blank.
    ''' </summary>
    Public Sub Ywdj_SendMessage_init(ByRef ZB As _DJStruct_SendMessage)
        ZB.Ywlx = "推送消息"
        ZB.Djbh = ""
        ZB.Rq = Now
        ZB.souywlx = ""
        ZB.sendywlx = ""
        ZB.Bz = ""

        ZB.Zdr = ""


        ZB.Jsgh = ""
        ZB.Jsrq = ""
    End Sub
    ''' <summary>
    ''' ByRef reset of the caller's header before it is filled. Text fields become blank, totals
    ''' become 0 and flags become False, so later inserts never concatenate Nothing into the SQL.
    ''' </summary>
    Public Sub Ywdj_Zb_Init(ByRef ZB As _DJStruct_Ywdj_ZB)
        ZB.Ywlx = ""
        ' A new header starts as not audited, as does a new line.
        ZB.Already_SH_Flag = False

        ZB.Djbh = ""
        ZB.Dwlx = ""
        ZB.Dwbh = ""
        ZB.rq = Now
        ZB.ck = ""
        ZB.djbz = ""
        ZB.Hjsl = 0
        ZB.Hjje = 0
        ZB.Hjzl = 0
        ZB.Hjcbje = 0
        ZB.ZF = False
        ZB.TH = False

        ZB.Sczt = ""
        ZB.DD_Djbh = ""
        ZB.Is_Scrw = False
        ZB.Scrw_Djbh = ""

        ZB.Jsr = ""
        ZB.Zdr = ""

        ZB.ZZYL_djbh = ""

        ZB.Cjmc = ""
        ZB.Ghrq = ""
        ZB.Jqbh = ""
        ZB.Hjpd_Qsl = 0
        ZB.Hjpd_Qje = 0
        ZB.Hjpd_Yksl = 0
        ZB.Hjpd_Ykje = 0
        ZB.Zrck = ""
        ZB.Jhrq = ""
        ZB.Yxrq = ""
        ZB.Fkfs = ""
        ZB.Jhfs = ""
        ZB.Fzr = ""
        ZB.Other_ydsx = ""
        ZB.QDDD = ""
        ZB.Dj_State = ""
        ZB.Llr = ""
        ZB.Lycj = ""
        ZB.Shr = ""

        ZB.DK_flag = False
        ZB.DK_yjrq = ""
        ZB.WL_gs = ""
        ZB.WL_ydhm = ""

        ZB.kdfh_flag = False
        ZB.skzq = ""

        ZB.kp_flag = False
        ZB.fplx = ""
    End Sub
    Public Sub Ywdj_Mxb_Init(ByRef Mxb As _DJStruct_Ywdj_MX)
        Mxb.Ywlx = ""
        Mxb.Already_SH_Flag = False
        Mxb.djbh = ""
        Mxb.Cpbh = ""
        Mxb.Sl = 0
        Mxb.Dj = 0
        ' ZK is a multiplier, so 1 means no discount: with Dj 50 the insert computes ZK_after_dj
        ' as 50 * 1 = 50.
        Mxb.ZK = 1
        Mxb.ZK_after_dj = 0
        Mxb.SuiLi = 0
        Mxb.Sui_after_Dj = 0
        Mxb.je = 0
        Mxb.cbdj = 0
        Mxb.cbje = 0
        Mxb.Pc = ""
        Mxb.XLH = ""
        Mxb.DD_Djbh = ""
        Mxb.Bz = ""
        Mxb.PD_Qsl = 0
        Mxb.PD_Qje = 0
        Mxb.PD_yksl = 0
        Mxb.PD_ykje = 0
        Mxb.Already_Cksl = 0
        Mxb.Already_Rksl = 0
        Mxb.Cur_Scgx = ""
        Mxb.YqDhRq = ""
        Mxb.SjDhRq = ""
        Mxb.Skdh = ""
        Mxb.FP_code = ""
        Mxb.FP_lx = ""
        Mxb.FP_rq = ""
        Mxb.Jk_Flag = False
        Mxb.Scrq = ""
        Mxb.Dqrq = ""
        ' Shelf life is kept as text and starts as "0" rather than blank.
        Mxb.Bzq = "0"
    End Sub

    Private Function Ywdj_ADD_ZB(ByVal ZB As _DJStruct_Ywdj_ZB) As Boolean
        '增加单据总表
        Try
            ' Audit and void fields are forced blank here whatever the caller set, so a new header
            ' is always stored unaudited and not voided.
            ZB.Shrq = "" '增加单据时， 审核日期 为空 
            ZB.Zfr = ""
            ZB.Zfrq = ""

            ' The status-update date starts as the document date converted to a string.
            ZB.Dj_Staterq = CStr(ZB.rq)
            ZB.SendRecrq = ""
            ZB.SendRecgh = ""

            ' Columns and values are matched by position only: adding or moving a column means
            ' editing both lists in the same order.
            SqlStr = "insert into [业务单据] ("
            SqlStr &= "业务类型,已审核,单据编号,单位类型,单位编号,仓库,日期,单据备注,合计数量,合计金额,合计重量,合计成本金额,作废,退货,生产状态"
            SqlStr &= ",订单单据编号,是生产任务,生产任务单_单据编号,经手人,制单人"
            SqlStr &= ",组装预览_单据编号,车间名称,归还日期,机器编号,合计盘点前数量,合计盘点前金额,合计盈亏数量,合计盈亏金额,转入仓库,交货日期"
            SqlStr &= ",有效日期,付款方式,交货方式,负责人,其它约定事项,签订地点,单据状态,领料人,领用车间,审核人,审核日期,作废人,作废日期,状态更新日期,推送给业务,推送接收日期,推送备注,到款,预计到款日期,物流公司,运单号码"
            SqlStr &= ",是否款到发货,收款账期,是否开票,发票类型"
            SqlStr &= ") values ("
            SqlStr &= "'" & SqlText(ZB.Ywlx) & "'"
            ' Booleans and numbers are appended unquoted using their default string conversion.
            SqlStr &= "," & ZB.Already_SH_Flag
            SqlStr &= ",'" & SqlText(ZB.Djbh) & "'"
            SqlStr &= ",'" & SqlText(ZB.Dwlx) & "'"
            SqlStr &= ",'" & SqlText(ZB.Dwbh) & "'"
            SqlStr &= ",'" & SqlText(ZB.ck) & "'"
            ' The date is written as text in the global OC_format_DateTime format.
            SqlStr &= ",'" & ZB.rq.ToString(Mdl_全局变量.OC_format_DateTime) & "'"
            SqlStr &= ",'" & SqlText(ZB.djbz) & "'"
            SqlStr &= "," & ZB.Hjsl
            SqlStr &= "," & ZB.Hjje
            SqlStr &= "," & ZB.Hjzl
            SqlStr &= "," & ZB.Hjcbje
            SqlStr &= "," & ZB.ZF
            SqlStr &= "," & ZB.TH
            SqlStr &= ",'" & SqlText(ZB.Sczt) & "'"
            SqlStr &= ",'" & SqlText(ZB.DD_Djbh) & "'"
            SqlStr &= "," & ZB.Is_Scrw
            SqlStr &= ",'" & SqlText(ZB.Scrw_Djbh) & "'"
            SqlStr &= ",'" & SqlText(ZB.Jsr) & "'"
            SqlStr &= ",'" & SqlText(ZB.Zdr) & "'"
            SqlStr &= ",'" & SqlText(ZB.ZZYL_djbh) & "'"

            SqlStr &= ",'" & SqlText(ZB.Cjmc) & "'"
            SqlStr &= ",'" & SqlText(ZB.Ghrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.Jqbh) & "'"
            SqlStr &= "," & ZB.Hjpd_Qsl
            SqlStr &= "," & ZB.Hjpd_Qje
            SqlStr &= "," & ZB.Hjpd_Yksl
            SqlStr &= "," & ZB.Hjpd_Ykje
            SqlStr &= ",'" & SqlText(ZB.Zrck) & "'"
            SqlStr &= ",'" & SqlText(ZB.Jhrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.Yxrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.Fkfs) & "'"
            SqlStr &= ",'" & SqlText(ZB.Jhfs) & "'"
            SqlStr &= ",'" & SqlText(ZB.Fzr) & "'"
            SqlStr &= ",'" & SqlText(ZB.Other_ydsx) & "'"
            SqlStr &= ",'" & SqlText(ZB.QDDD) & "'"
            SqlStr &= ",'" & SqlText(ZB.Dj_State) & "'"
            SqlStr &= ",'" & SqlText(ZB.Llr) & "'"
            SqlStr &= ",'" & SqlText(ZB.Lycj) & "'"
            SqlStr &= ",'" & SqlText(ZB.Shr) & "'"
            SqlStr &= ",'" & SqlText(ZB.Shrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.Zfr) & "'"
            SqlStr &= ",'" & SqlText(ZB.Zfrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.Dj_Staterq) & "'"
            ' Sendywlx fills 推送给业务 and SendBz fills 推送备注, while SendRecrq was just blanked above.
            SqlStr &= ",'" & SqlText(ZB.Sendywlx) & "'"
            SqlStr &= ",'" & SqlText(ZB.SendRecrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.SendBz) & "'"

            SqlStr &= "," & ZB.DK_flag
            SqlStr &= ",'" & SqlText(ZB.DK_yjrq) & "'"
            SqlStr &= ",'" & SqlText(ZB.WL_gs) & "'"
            SqlStr &= ",'" & SqlText(ZB.WL_ydhm) & "'"

            SqlStr &= "," & ZB.kdfh_flag
            SqlStr &= ",'" & SqlText(ZB.skzq) & "'"

            SqlStr &= "," & ZB.kp_flag
            SqlStr &= ",'" & SqlText(ZB.fplx) & "'"

            SqlStr &= ")"
            ' Any database error here jumps to the Catch, which reports it and returns False.
            CNmain.RunSql(SqlStr)
            Return True
        Catch ex As Exception
            MessageBox.Show(ZB.Ywlx & " 的单据总表增加失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Function Ywdj_ADD_MXB(ByVal Mxb() As _DJStruct_Ywdj_MX) As Boolean
        '增加单据明细
        Try
            ' The array reference is shared with the caller, so the discounted price, taxed price
            ' and normalized dates set below are visible in the caller's array afterwards. An
            ' empty array runs zero times and returns True.
            For Idx As Integer = 0 To Mxb.GetUpperBound(0)
                ' Discounted unit price, e.g. Dj 100 with ZK 0.9 gives 90.
                Mxb(Idx).ZK_after_dj = Mxb(Idx).Dj * Mxb(Idx).ZK
                '按业务类型 和 流水类型 来计算含税单价
                Select Case Mxb(Idx).Ywlx
                    Case "销售订单", "销售合同", "销售报价", "销售出库单", "采购询价", "采购合同", "采购订单", "采购入库单"
                        ' For these sales and purchase types the taxed price is not computed: it
                        ' is copied from PD_ykje on the same line.
                        Mxb(Idx).Sui_after_Dj = Mxb(Idx).PD_ykje
                    Case Else
                        ' For other types the tax rate is applied to the discounted price, e.g. 90
                        ' * (1 + 0.13) = 101.7.
                        Mxb(Idx).Sui_after_Dj = Mxb(Idx).ZK_after_dj * (1 + Mxb(Idx).SuiLi)
                End Select
                ' Production and expiry dates are rewritten in OC_format_Date when they parse as
                ' dates, and anything unparsable is stored as a blank string.
                If IsDate(Mxb(Idx).Scrq) Then Mxb(Idx).Scrq = CDate(Mxb(Idx).Scrq).ToString(Mdl_全局变量.OC_format_Date) Else Mxb(Idx).Scrq = ""
                If IsDate(Mxb(Idx).Dqrq) Then Mxb(Idx).Dqrq = CDate(Mxb(Idx).Dqrq).ToString(Mdl_全局变量.OC_format_Date) Else Mxb(Idx).Dqrq = ""

                SqlStr = "insert into [业务单据明细] ("
                SqlStr &= "业务类型,已审核,单据编号,产品编号, 数量, 单价,折扣,折后单价,税率,税后单价,金额, 成本单价,成本金额,批次,序列号"
                SqlStr &= ",订单单据编号,备注,盘点前数量,盘点前金额,盈亏数量,盈亏金额,已入库数量,已出库数量,当前工序,要求到货日期,实际到货日期,单品重量,重量小计,收款单号,发票票号,发票类型,开票日期,结款,保质期,生产日期,到期日期)"
                SqlStr &= " values ("
                SqlStr &= "'" & SqlText(Mxb(Idx).Ywlx) & "'"
                SqlStr &= "," & Mxb(Idx).Already_SH_Flag
                SqlStr &= ",'" & SqlText(Mxb(Idx).djbh) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).Cpbh) & "'"
                SqlStr &= "," & Mxb(Idx).Sl
                SqlStr &= "," & Mxb(Idx).Dj
                SqlStr &= "," & Mxb(Idx).ZK
                SqlStr &= "," & Mxb(Idx).ZK_after_dj
                SqlStr &= "," & Mxb(Idx).SuiLi
                SqlStr &= "," & Mxb(Idx).Sui_after_Dj
                SqlStr &= "," & Mxb(Idx).je
                SqlStr &= "," & Mxb(Idx).cbdj
                SqlStr &= "," & Mxb(Idx).cbje
                SqlStr &= ",'" & SqlText(Mxb(Idx).Pc) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).XLH) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).DD_Djbh) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).Bz) & "'"
                SqlStr &= "," & Mxb(Idx).PD_Qsl
                SqlStr &= "," & Mxb(Idx).PD_Qje
                SqlStr &= "," & Mxb(Idx).PD_yksl
                SqlStr &= "," & Mxb(Idx).PD_ykje
                SqlStr &= "," & Mxb(Idx).Already_Rksl
                SqlStr &= "," & Mxb(Idx).Already_Cksl
                SqlStr &= ",'" & SqlText(Mxb(Idx).Cur_Scgx) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).YqDhRq) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).SjDhRq) & "'"
                SqlStr &= "," & Mxb(Idx).Dpzl
                SqlStr &= "," & Mxb(Idx).Zlxj
                SqlStr &= ",'" & SqlText(Mxb(Idx).Skdh) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).FP_code) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).FP_lx) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).FP_rq) & "'"
                SqlStr &= "," & Mxb(Idx).Jk_Flag
                SqlStr &= ",'" & SqlText(Mxb(Idx).Bzq) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).Scrq) & "'"
                SqlStr &= ",'" & SqlText(Mxb(Idx).Dqrq) & "'"
                SqlStr &= ")"
                ' Each line is its own RunSql call, so lines inserted before a failing one stay in
                ' the table, and so does the header written earlier by Ywdj_Add.
                CNmain.RunSql(SqlStr)

            Next
            Return True
        Catch ex As Exception
            ' The message names the document type taken from the first line.
            MessageBox.Show(Mxb(0).Ywlx & " 的单据明细增加失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Private Function Ywdj_sclcbmx_ADD(ByVal sclcbmx() As _DJStruct_Sclcb_Mx) As Boolean
        '增加产品生产流程
        Try
            If IsNothing(sclcbmx) Then
                MessageBox.Show("没有添加流程,增加【产品生产流程表】失败!")
                Exit Function
            End If

            ' One row per process step, written in array order with the same quoting rules as the
            ' line inserts.
            For Idx As Integer = 0 To sclcbmx.GetUpperBound(0)
                SqlStr = "insert into [业务单据生产工序流程] ("
                SqlStr &= "单据编号,生产工序,备注,生产状态,到达合格数量,到达不合格数量,到达时间,完成合格数量,完成不合格数量,完成时间)"
                SqlStr &= " values ("
                SqlStr &= "'" & SqlText(sclcbmx(Idx).djbh) & "'"
                SqlStr &= ",'" & SqlText(sclcbmx(Idx).Scgx) & "'"
                SqlStr &= ",'" & SqlText(sclcbmx(Idx).Bz) & "'"
                SqlStr &= ",'" & SqlText(sclcbmx(Idx).Sczt) & "'"
                SqlStr &= "," & sclcbmx(Idx).Get_HGSL
                SqlStr &= "," & sclcbmx(Idx).Get_BHGSL
                SqlStr &= ",'" & SqlText(sclcbmx(Idx).Get_Datetime) & "'"
                SqlStr &= "," & sclcbmx(Idx).Complete_HGSL
                SqlStr &= "," & sclcbmx(Idx).Complete_BHGSL
                SqlStr &= ",'" & SqlText(sclcbmx(Idx).Complete_Datetime) & "'"
                SqlStr &= ")"
                CNmain.RunSql(SqlStr)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【产品生产流程表】增加失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function Ywdj_ADD_jjgz(ByVal ZB As _DJStruct_Ywdj_JJGZ_ZB, ByVal MX() As _DJStruct_Ywdj_JJGZ_Mx) As Boolean
        Try
            ' Lines are inserted before the header. If MX is Nothing, GetUpperBound throws and the
            ' Catch returns False before any header is written.
            For idx As Integer = 0 To MX.GetUpperBound(0)
                ' Rows with a blank worker number or blank process are silently skipped. Or
                ' evaluates both sides, so both fields must be non-Nothing strings.
                If MX(idx).yggh = "" Or MX(idx).scgx = "" Then Continue For

                SqlStr = "insert into [计件工资明细] ("
                SqlStr &= "单据编号,产品编号,工号,生产工序,单价,数量,金额,备注,生产任务单_单据编号)"
                SqlStr &= " values ("
                SqlStr &= "'" & SqlText(MX(idx).Djbh) & "'"
                SqlStr &= ",'" & SqlText(MX(idx).Cpbh) & "'"
                SqlStr &= ",'" & SqlText(MX(idx).yggh) & "'"
                SqlStr &= ",'" & SqlText(MX(idx).scgx) & "'"
                SqlStr &= "," & MX(idx).Dj
                SqlStr &= "," & MX(idx).Sl
                SqlStr &= "," & MX(idx).Je
                SqlStr &= ",'" & SqlText(MX(idx).bz) & "'"
                SqlStr &= ",'" & SqlText(MX(idx).Scrwd_Djbh) & "'"
                SqlStr &= ")"

                CNmain.RunSql(SqlStr)
            Next

            ' ''单据总表
            SqlStr = "insert into [计件工资总表] ("
            ' A header date that does not parse is replaced with the current time before it is
            ' formatted.
            If IsDate(ZB.Rq) = False Then ZB.Rq = Now
            SqlStr &= "单据编号,生产任务单_单据编号,产品编号,日期,合计数量,合计金额,单据备注,制单人)"
            SqlStr &= " values ("
            SqlStr &= "'" & SqlText(ZB.Djbh) & "'"
            SqlStr &= ",'" & SqlText(ZB.Scrwd_Djbh) & "'"
            SqlStr &= ",'" & SqlText(ZB.Cpbh) & "'"
            SqlStr &= ",'" & ZB.Rq.ToString(Mdl_全局变量.OC_format_DateTime) & "'"
            SqlStr &= "," & ZB.Hjsl
            SqlStr &= "," & ZB.Hjje
            SqlStr &= ",'" & SqlText(ZB.Djbz) & "'"
            SqlStr &= ",'" & SqlText(ZB.Zdr) & "'"
            SqlStr &= ")"
            CNmain.RunSql(SqlStr)
            Return True

        Catch ex As Exception
            ' Failures report the header's document number. Wage lines already inserted by the
            ' loop are not removed.
            MessageBox.Show(ZB.Djbh & "的计件工资增加失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Public Function Ywdj_ADD_GZD(ByVal GZD() As _DJStruct_GZD) As Boolean
        Try
            ' A Nothing or empty array is treated as nothing to save and returns True.
            If IsNothing(GZD) OrElse GZD.Length = 0 Then Return True
            For idx As Integer = 0 To GZD.GetUpperBound(0)
                ' Entries with a blank worker number are skipped.
                If GZD(idx).Gh = "" Then Continue For

                SqlStr = "insert into [工资单明细] ("
                SqlStr &= "年月,工号,项目,金额,备注)"
                SqlStr &= " values ("
                SqlStr &= "'" & SqlText(GZD(idx).YearMonth) & "'"
                SqlStr &= ",'" & SqlText(GZD(idx).Gh) & "'"
                SqlStr &= ",'" & SqlText(GZD(idx).xm) & "'"
                SqlStr &= "," & GZD(idx).Je
                SqlStr &= ",'" & SqlText(GZD(idx).Bz) & "'"
                SqlStr &= ")"

                CNmain.RunSql(SqlStr)
            Next

            ' ''单据总表
            SqlStr = "insert into [工资单总表] ("
            SqlStr &= "年月,合计金额,单据备注,制单人)"
            SqlStr &= " values ("
            ' The payroll header takes its month, total, remark and author from element 0. This
            ' happens even when element 0 was skipped for a blank worker number, and even when
            ' every entry was skipped.
            SqlStr &= "'" & SqlText(GZD(0).YearMonth) & "'"
            SqlStr &= "," & GZD(0).Zje
            SqlStr &= ",'" & SqlText(GZD(0).Djbz) & "'"
            SqlStr &= ",'" & SqlText(GZD(0).Zdr) & "'"
            SqlStr &= ")"
            CNmain.RunSql(SqlStr)
            Return True

        Catch ex As Exception
            ' The message names the month taken from the first element.
            MessageBox.Show(GZD(0).YearMonth & "的工资单增加失败！" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

End Module
End Namespace
