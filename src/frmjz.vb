' Runs the month-end closing for warehouse stock, customer and supplier balances and outsourced
' counts, and undoes the latest closing. The month to close comes from the last closing date that
' Mdl_公共子程序.Get_Up_Jz_Date returns; when it returns DateTime.MinValue, the user picks the month
' freely. BtnJz_Click turns the month into its last second. It then calls First_Jz, which backs
' later movements out of current figures, or Next_Jz, which adds the movements since the previous
' closing to that closing's stored rows. Both read everything first, then write the snapshot rows,
' a 结帐表_日期 row and a log entry in one transaction on CNmain. Del_Jz removes every row of the
' latest closing date, and Clear_Val refreshes the month after either action.
Imports lanrinia.MyProg

Public Class frmjz

    ''' <summary>
    ''' When Check_Qx_Flag is True, the user must pass the 结帐 permission check, and the form closes
    ''' itself if it fails. Pass False to open the form without the check.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("结帐", True, "") Then
                Me.Close()
            Else
                '权限正常
            End If
        Else
            '窗口不控制权限
        End If
    End Sub

    ''' <summary>
    ''' Fills the year and month spinners before the form is shown.
    ''' </summary>
    Private Sub frmjz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Clear_Val()
    End Sub
    ''' <summary>
    ''' Chooses the month the next closing will cover. Once a closing exists, the spinners are
    ''' locked to the month after it, so closings run month after month. Only before the first
    ''' closing can the user pick the starting month.
    ''' </summary>
    Private Sub Clear_Val()

        Dim This_Jz_Date As Date = Mdl_公共子程序.Get_Up_Jz_Date()
        If This_Jz_Date = System.DateTime.MinValue Then
            '还没有结过帐，可以设置为起始结帐日期
            NudYear.Value = Today.Year
            NudMonth.Value = Today.Month
            NudYear.Enabled = True
            NudMonth.Enabled = True
        Else
            ' AddMonths keeps the month right even at month end. A last closing on day 31 of month
            ' 1 gives day 28 or 29 of month 2, and month 12 rolls over to month 1 of the next
            ' year.
            This_Jz_Date = This_Jz_Date.AddMonths(1)    '设置为上月结帐日期的下一个月
            NudYear.Value = This_Jz_Date.Year
            NudMonth.Value = This_Jz_Date.Month
            NudYear.Enabled = False
            NudMonth.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Setting DialogResult to Cancel ends a form shown modally with ShowDialog, and no closing is
    ''' done.
    ''' </summary>
    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Closes the month chosen in the spinners. The closing moment is the last second of that
    ''' month, so every movement dated in the month falls on or before it and every later movement
    ''' falls after it.
    ''' </summary>
    Private Sub BtnJz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnJz.Click
        ' A value of 1 means the opening balances are still being set up, and closing is refused
        ' until that stage has ended.
        If Mdl_全局变量.LOA_Int_qcjz_flag = 1 Then
            MessageBox.Show("当前系统还在期初建帐状态，还没有结束期初，不能结帐！" & vbCrLf & "您可以在菜单【系统】-点击【结束期初】")
            Exit Sub
        End If

        ' The year-month-1 text becomes a Date by implicit conversion, giving the first day of the
        ' chosen month.
        Dim Render_Jz_Date As Date = NudYear.Value.ToString & "-" & NudMonth.Value.ToString & "-1"
        Dim This_Jz_Date As Date
        ' Going to the first of the next month and stepping back by its day number, which is 1,
        ' lands on the last day of the chosen month. For example, month 2 day 1 becomes month 3
        ' day 1, and minus one day gives the last day of month 2, which is 28 or 29 depending on
        ' the year.
        Render_Jz_Date = Render_Jz_Date.AddMonths(1)
        This_Jz_Date = Render_Jz_Date.AddDays(-Render_Jz_Date.Day)
        ' The date is formatted, joined with 23:59:59 and converted back to Date, so the closing
        ' moment is the end of that last day rather than its start. Later queries compare 日期
        ' against it with > and <=.
        Render_Jz_Date = This_Jz_Date.ToString(OC_format_Date) & " 23:59:59"    '设置好需要结帐的月份


        ' The previous closing date decides the path. With none, figures are rebuilt from today's
        ' balances; otherwise they grow from the last stored snapshot.
        Dim Jz_Date As Date = MyProg.Mdl_公共子程序.Get_Up_Jz_Date
        Dim Jz_Flag As Boolean
        If Jz_Date = System.DateTime.MinValue Then  'System.DateTime.MinValue：1/1/0001 12:00:00 AM
            Jz_Flag = First_Jz(Render_Jz_Date)
        Else    '已经结过帐，下面做下月结帐
            Jz_Flag = Next_Jz(Render_Jz_Date)
        End If
        ' First_Jz and Next_Jz show their own failure messages, so only success is reported here.
        ' Clear_Val then moves the spinners on to the following month.
        If Jz_Flag Then
            MessageBox.Show("结帐成功")
            Clear_Val()
        End If
    End Sub
    '单引号转义，防止SQL语句出错
    Private Function Sql_Val(ByVal Str_Val As String) As String
        ' Doubling each single quote lets a value that contains an apostrophe sit inside a quoted
        ' SQL literal. Only the text values built into the statements pass through it.
        Return Replace(Str_Val, "'", "''")
    End Function
    '从期初建帐处结帐
    Private Function First_Jz(ByVal Jz_Date As Date) As Boolean
        ' Builds the first snapshot by working backwards: each figure is its current value minus
        ' the movements dated after Jz_Date. Results collect in parallel arrays during a read-only
        ' phase. If any query fails, the function returns False before a transaction is opened, so
        ' nothing is written.
        Dim Command_Str As String

        ' One reader is reused for every query; it is closed before each reuse and again in
        ' Finally.
        Dim ckxx_drDynamic As System.Data.OleDb.OleDbDataReader = Nothing
        Dim dTDrckxx As System.Data.OleDb.OleDbDataReader = Nothing

        ' The wait cursor is reset on each exit path: in both Catch blocks and before returning
        ' True.
        Me.Cursor = Cursors.WaitCursor

        Dim CpBH() As String   '产品编号

        Dim ArrCk() As String     '仓库编号
        Dim ArrCk_Sl() As Decimal '产品数量
        Dim ArrCk_Je() As Decimal '产品金额
        ' Each *_Upb holds the highest used index and starts at -1, so the write loops For 0 To -1
        ' run zero times when nothing was collected. Every append raises it by one, and ReDim
        ' Preserve grows all arrays of its group together, keeping them parallel.
        Dim Ck_CpBh_Upb As Long = -1    '上标  仓库商品排列

        Dim KH_BH() As String         '客户编号
        Dim KH_Amount() As Decimal   '客户金额
        Dim Kh_Upb As Long = -1  '上标

        Dim GYS_BH() As String
        Dim GYS_Amount() As Decimal
        Dim Gys_Upb As Long = -1  '上标

        Dim Wjg_Cp_Bh() As String
        Dim Wjg_Cp_Sl() As Decimal
        Dim Wjg_Cp_Upb As Long = -1 '上标

        Dim Sql_Str, Join_Sql_Str As String
        Try
            ' Stock is rebuilt warehouse by warehouse from the list in Mdl_填充.SysVal_Ck_Info, so
            ' each product and warehouse pair is stored separately.
            For I As Integer = 0 To Mdl_填充.SysVal_Ck_Info.GetUpperBound(0)
                '仓库信息
                Sql_Str = "select  ck.产品编号, ck.数量+ck.报损数 as 数量,sp.成本单价,(ck.数量+ck.报损数) * sp.成本单价  as 金额 " & _
                    " from 仓库 ck left join 产品信息 sp" & _
                    "   on ck.产品编号=sp.产品编号" & _
                    " where ck.仓库='" & Sql_Val(Mdl_填充.SysVal_Ck_Info(I)) & "'"

                ' Sums per product the quantity and cost amount of every movement in this
                ' warehouse after the closing moment. These are the movements that must be undone
                ' to get the stock at closing.
                Command_Str = "select 产品编号,sum(数量) as 动态数量,sum(成本金额) as 动态成本金额 " & _
                    " from 库存动态表 "
                Command_Str = Command_Str & " where 日期 > ###" & Jz_Date.ToString(OC_format_DateTime) & "###" & _
                    " and 仓库='" & Sql_Val(Mdl_填充.SysVal_Ck_Info(I)) & "'"
                Command_Str = Command_Str & " group by 产品编号"

                '产品，仓库库存
                Join_Sql_Str = _
                    "select ck.产品编号,ck.数量,dtb.动态数量,ck.金额,dtb.动态成本金额" & _
                    " from (" & Sql_Str & ") as ck" & _
                    " left join (" & Command_Str & ") as dtb" & _
                    " on ck.产品编号=dtb.产品编号"

                ' Current quantity counts 数量 plus 报损数 and is valued at the product's present 成本单价.
                ' Products with no later movements get empty 动态 columns from the left join, which
                ' OC_DbFiledVal_Ret_DecimalVal reads before subtracting.
                If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
                Mdl_数据库相关.CNmain.RunSql(Join_Sql_Str, ckxx_drDynamic)
                Do While ckxx_drDynamic.Read
                    ' Example: 12 in stock now, with later movements summing to +5, gives 7 at
                    ' closing, and the amount follows the same subtraction. A pair whose quantity
                    ' comes to 0 is left out, even if its amount does not.
                    If OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!数量) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!动态数量) <> 0 Then  '开始存储期初库存与动态后库存不一致的商品

                        Ck_CpBh_Upb += 1
                        ReDim Preserve CpBH(Ck_CpBh_Upb), ArrCk(Ck_CpBh_Upb), ArrCk_Sl(Ck_CpBh_Upb), ArrCk_Je(Ck_CpBh_Upb)

                        CpBH(Ck_CpBh_Upb) = ckxx_drDynamic!产品编号
                        ArrCk(Ck_CpBh_Upb) = Mdl_填充.SysVal_Ck_Info(I)
                        ArrCk_Sl(Ck_CpBh_Upb) = OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!数量) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!动态数量)
                        ArrCk_Je(Ck_CpBh_Upb) = OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!金额) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!动态成本金额)

                    End If
                Loop
            Next

            '客户信息
            Command_Str = "select 单位类型_单位编号 as 客户编号,sum(金额) as 收款金额 " & _
                " from 金额表"

            ' Customer rows in 金额表 are told apart by 单位类型, and their 单位类型_单位编号 is joined to 客户编号.
            Command_Str = Command_Str & "  where 日期 > ###" & Jz_Date.ToString(OC_format_DateTime) & "### and 单位类型='客户' "
            Command_Str = Command_Str & " group by 单位类型_单位编号"

            '客户金额
            Sql_Str = "select kh.客户编号,(kh.总金额-kh.已收款-kh.预收款) as 当前应收, skd.收款金额 " & _
                " from 客户信息 kh" & _
                " left join (" & Command_Str & ") skd" & _
                " on kh.客户编号=skd.客户编号"

            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
            Mdl_数据库相关.CNmain.RunSql(Sql_Str, ckxx_drDynamic)
            Do While ckxx_drDynamic.Read
                Kh_Upb += 1
                ReDim Preserve KH_BH(Kh_Upb), KH_Amount(Kh_Upb)

                KH_BH(Kh_Upb) = ckxx_drDynamic("客户编号")
                ' Receivable at the closing date is 总金额 − 已收款 − 预收款 less the 金额 entries after the date.
                ' Every customer gets a row, zero balances included, because of the left join.
                KH_Amount(Kh_Upb) = OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic("当前应收")) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic("收款金额"))
            Loop

            ' Suppliers repeat the customer steps against 供应商信息 and the 供应商 rows of 金额表.
            Command_Str = "select 单位类型_单位编号 as 供应商编号,sum(金额) as 付款金额 " & _
                " from 金额表 "

            Command_Str = Command_Str & _
                " where 日期 > ###" & Jz_Date.ToString(OC_format_DateTime) & "### and 单位类型='供应商' "
            Command_Str = Command_Str & " group by 单位类型_单位编号"

            '供应商金额
            Sql_Str = "select kh.供应商编号,(kh.总金额-kh.已付款-kh.预付款) as 当前应付, skd.付款金额 " & _
                " from 供应商信息 kh" & _
                " left join (" & Command_Str & ") skd" & _
                " on kh.供应商编号=skd.供应商编号"

            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
            Mdl_数据库相关.CNmain.RunSql(Sql_Str, ckxx_drDynamic)
            Do While ckxx_drDynamic.Read
                Gys_Upb += 1
                ReDim Preserve GYS_BH(Gys_Upb), GYS_Amount(Gys_Upb)

                GYS_BH(Gys_Upb) = ckxx_drDynamic("供应商编号")
                ' Same rule as customers, using 总金额 − 已付款 − 预付款 and supplier entries.
                GYS_Amount(Gys_Upb) = OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic("当前应付")) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic("付款金额"))
            Loop

            ' Outsourced counts are kept per product only, not per warehouse, and only movements
            ' of the two outsourcing document types count.
            Sql_Str = "select   产品编号,外加工数 from   产品信息   "

            Command_Str = "select 产品编号,sum(数量) as 动态数量 " & _
                " from 库存动态表 "
            Command_Str = Command_Str & " where 日期 > ###" & Jz_Date.ToString(OC_format_DateTime) & "###" & _
                "   and 业务类型 in ('" & "外加工出库单" & "','" & "外加工入库单" & "')"
            Command_Str = Command_Str & " group by 产品编号"

            '产品外加工数
            Join_Sql_Str = _
                "select ck.产品编号,ck.外加工数,dtb.动态数量" & _
                " from (" & Sql_Str & ") as ck" & _
                " left join (" & Command_Str & ") as dtb" & _
                " on ck.产品编号=dtb.产品编号"

            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
            Mdl_数据库相关.CNmain.RunSql(Join_Sql_Str, ckxx_drDynamic)
            Do While ckxx_drDynamic.Read
                ' The outsourced count is the current 外加工数 less the signed outsourcing movements
                ' after the closing date, which 外加工数 follows. For example, -10 less a movement sum
                ' of -4 gives -6. Zero results are not stored.
                If OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!外加工数) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!动态数量) <> 0 Then  '开始存储期初库存与动态后库存不一致的商品
                    Wjg_Cp_Upb += 1
                    ReDim Preserve Wjg_Cp_Bh(Wjg_Cp_Upb), Wjg_Cp_Sl(Wjg_Cp_Upb)

                    Wjg_Cp_Bh(Wjg_Cp_Upb) = ckxx_drDynamic!产品编号
                    Wjg_Cp_Sl(Wjg_Cp_Upb) = OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!外加工数) - OC_DbFiledVal_Ret_DecimalVal(ckxx_drDynamic!动态数量)

                End If
            Loop
        Catch ex As Exception
            ' A failure while reading ends the closing with no rows written; Finally still closes
            ' the readers.
            Me.Cursor = Cursors.Default
            MessageBox.Show("结帐失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
        End Try

        ' All inserts, the 结帐表_日期 row and the log entry share one transaction, so a closing is
        ' stored whole or not at all. The Catch rolls back every row already inserted.
        CNmain.BeginTransaction()
        Try
            For I As Integer = 0 To Ck_CpBh_Upb
                ' Numbers are appended in their default string form and dates with
                ' OC_format_DateTime, while text values go through Sql_Val.
                Sql_Str = "insert into 结帐表_商品 (结帐日期,产品编号,仓库,结余数量,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(CpBH(I)) & "','" & Sql_Val(ArrCk(I)) & "'," & ArrCk_Sl(I) & "," & ArrCk_Je(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Sql_Str)
            Next
            For I As Integer = 0 To Kh_Upb
                Sql_Str = "insert into 结帐表_客户 (结帐日期,客户编号,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(KH_BH(I)) & "'," & KH_Amount(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Sql_Str)
            Next
            For I As Integer = 0 To Gys_Upb
                Sql_Str = "insert into 结帐表_供应商 (结帐日期,供应商编号,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(GYS_BH(I)) & "'," & GYS_Amount(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Sql_Str)
            Next
            For I As Integer = 0 To Wjg_Cp_Upb
                Sql_Str = "insert into 结帐表_外加工数 (结帐日期,产品编号,数量)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(Wjg_Cp_Bh(I)) & "'," & Wjg_Cp_Sl(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Sql_Str)
            Next

            ' The 结帐表_日期 row marks the closing itself with the time it was run and the user's 工号.
            ' It is written even when every other group was empty.
            Sql_Str = "insert into 结帐表_日期(结帐日期,发生时间,工号)" & _
                " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                "','" & Now.ToString(OC_format_DateTime) & _
                "','" & Sql_Val(OC_Curr_Gh) & "')"
            Mdl_数据库相关.CNmain.RunSql(Sql_Str)

            ' Sysrec_Add runs before Commit, so if it throws, the Catch rolls the closing back.
            Sysrec_Add(Now, OC_Curr_Gh, "结帐" & Jz_Date.ToString(OC_format_DateTime))

            CNmain.Commit()
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            CNmain.Rollback()
            MsgBox("结帐失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
        End Try
    End Function
    ''' <summary>
    ''' Builds the new snapshot forwards: it loads the rows stored for the previous closing and adds
    ''' every movement dated after that closing and up to Jz_Date. It relies on BtnJz_Click having
    ''' checked that a previous closing exists.
    ''' </summary>
    Private Function Next_Jz(ByVal Jz_Date As Date) As Boolean
        Dim Command_Str, Dt_Sql_Str As String

        Dim ckxx_drDynamic As System.Data.OleDb.OleDbDataReader = Nothing
        Dim dTDrckxx As System.Data.OleDb.OleDbDataReader = Nothing

        Dim CpBH() As String   '产品编号
        Dim ArrCk() As String     '仓库编号
        Dim ArrCk_Sl() As Decimal '产品数量
        Dim ArrCk_Je() As Decimal '产品金额

        Dim KH_BH() As String
        Dim KH_Amount() As Decimal
        Dim Kh_Upb As Long = -1  '上标

        Dim GYS_BH() As String
        Dim GYS_Amount() As Decimal
        Dim Gys_Upb As Long = -1  '上标

        Dim Wjg_Cp_Bh() As String
        Dim Wjg_Cp_Sl() As Decimal
        Dim Wjg_Cp_Upb As Long = -1 '上标

        ' Ck_kc_Upb is the upper bound shared by the four stock arrays here.
        Dim Ck_kc_Upb As Long = -1

        Me.Cursor = Cursors.WaitCursor

        Dim Command_Sql As String
        ' Old_Jz_Date is the start of the window. Movements dated exactly at it were already
        ' counted in the previous snapshot, because the window's end is tested with <= and its
        ' start with >.
        Dim Old_Jz_Date As Date = Mdl_公共子程序.Get_Up_Jz_Date()
        Try
            ' Loads the stored stock rows of the previous closing as the starting point.
            Command_Str = "select  产品编号,仓库,结余数量,结余金额 from  结帐表_商品 where 结帐日期=###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###"

            '商品仓库库存
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Mdl_数据库相关.CNmain.RunSql(Command_Str, dTDrckxx)
            Do While dTDrckxx.Read
                Ck_kc_Upb += 1
                ReDim Preserve CpBH(Ck_kc_Upb), ArrCk(Ck_kc_Upb), ArrCk_Sl(Ck_kc_Upb), ArrCk_Je(Ck_kc_Upb)

                CpBH(Ck_kc_Upb) = dTDrckxx!产品编号
                ArrCk(Ck_kc_Upb) = dTDrckxx!仓库
                ArrCk_Sl(Ck_kc_Upb) = dTDrckxx!结余数量
                ArrCk_Je(Ck_kc_Upb) = dTDrckxx!结余金额
            Loop

            ' Sums the window's movements per product and warehouse, to be merged into the arrays
            ' loaded above.
            Dt_Sql_Str = "select 产品编号,仓库,sum(数量) as 动态数量,sum(成本金额) as 动态成本金额 " & _
                " from 库存动态表 "
            Dt_Sql_Str = Dt_Sql_Str & " where 日期 > ###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###" & _
                " and 日期 <= ###" & Jz_Date.ToString(OC_format_DateTime) & "###"

            Dt_Sql_Str = Dt_Sql_Str & " group by 产品编号,仓库"

            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Mdl_数据库相关.CNmain.RunSql(Dt_Sql_Str, dTDrckxx)
            Do While dTDrckxx.Read
                Dim Find_Cpck_Flag As Boolean = False       '找该产品是否在该仓库中有记录
                ' A linear search looks for the same warehouse and product, and a match adds the
                ' window movement to the stored balance. Example: 5 units worth 50 stored, with
                ' window sums of −2 and −20, gives 3 units worth 30. Matched rows are kept even
                ' when they reach 0.
                For I As Integer = 0 To Ck_kc_Upb
                    If ArrCk(I) = dTDrckxx!仓库 And CpBH(I) = dTDrckxx!产品编号 Then
                        '找到该商品
                        ArrCk_Sl(I) += dTDrckxx!动态数量
                        ArrCk_Je(I) += dTDrckxx!动态成本金额
                        Find_Cpck_Flag = True
                        Exit For
                    End If
                Next
                '没找到
                If Find_Cpck_Flag = False Then
                    ' A pair absent from the previous snapshot starts at its window movement and
                    ' is added only when that quantity is nonzero.
                    If dTDrckxx!动态数量 <> 0 Then
                        Ck_kc_Upb += 1
                        ReDim Preserve CpBH(Ck_kc_Upb), ArrCk(Ck_kc_Upb), ArrCk_Sl(Ck_kc_Upb), ArrCk_Je(Ck_kc_Upb)

                        CpBH(Ck_kc_Upb) = dTDrckxx!产品编号
                        ArrCk(Ck_kc_Upb) = dTDrckxx!仓库
                        ArrCk_Sl(Ck_kc_Upb) = dTDrckxx!动态数量
                        ArrCk_Je(Ck_kc_Upb) = dTDrckxx!动态成本金额
                    End If
                End If
            Loop

            ' Loads the stored outsourced counts of the previous closing, which are then merged
            ' with the window's outsourcing movements by product, the same way as stock.
            Command_Str = "select  产品编号,数量 from  结帐表_外加工数 where 结帐日期=###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###"

            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Mdl_数据库相关.CNmain.RunSql(Command_Str, dTDrckxx)
            Do While dTDrckxx.Read
                Wjg_Cp_Upb += 1
                ReDim Preserve Wjg_Cp_Bh(Wjg_Cp_Upb), Wjg_Cp_Sl(Wjg_Cp_Upb)

                Wjg_Cp_Bh(Wjg_Cp_Upb) = dTDrckxx!产品编号
                Wjg_Cp_Sl(Wjg_Cp_Upb) = dTDrckxx!数量

            Loop

            Dt_Sql_Str = "select 产品编号,sum(数量) as 动态数量 " & _
                " from 库存动态表 "
            Dt_Sql_Str = Dt_Sql_Str & " where 日期 > ###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###" & _
                " and 日期 <= ###" & Jz_Date.ToString(OC_format_DateTime) & "### "
            Dt_Sql_Str = Dt_Sql_Str & " and 业务类型 in ('" & "外加工出库单" & "','" & "外加工入库单" & "')"

            Dt_Sql_Str = Dt_Sql_Str & " group by 产品编号"

            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Console.WriteLine(Dt_Sql_Str)
            Mdl_数据库相关.CNmain.RunSql(Dt_Sql_Str, dTDrckxx)
            Do While dTDrckxx.Read
                Dim Find_Cp_Flag As Boolean = False
                For I As Integer = 0 To Wjg_Cp_Upb  '有单据的商品信息
                    If Wjg_Cp_Bh(I) = dTDrckxx!产品编号 Then
                        '找到该商品
                        Wjg_Cp_Sl(I) += dTDrckxx!动态数量
                        Find_Cp_Flag = True
                        Exit For
                    End If
                Next
                '没找到
                If Not Find_Cp_Flag Then
                    If dTDrckxx!动态数量 <> 0 Then
                        Wjg_Cp_Upb += 1
                        ReDim Preserve Wjg_Cp_Bh(Wjg_Cp_Upb), Wjg_Cp_Sl(Wjg_Cp_Upb)

                        Wjg_Cp_Bh(Wjg_Cp_Upb) = dTDrckxx!产品编号
                        Wjg_Cp_Sl(Wjg_Cp_Upb) = dTDrckxx!动态数量
                    End If
                End If
            Loop

            ' Customer balances move by the window's sum of 金额表 entries.
            Dt_Sql_Str = "select 单位类型_单位编号 as 客户编号,sum(金额) as 收款金额 " & _
                " from 金额表 "
            Dt_Sql_Str = Dt_Sql_Str & " where 日期 > ###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###" & _
                " and 日期 <= ###" & Jz_Date.ToString(OC_format_DateTime) & "### and 单位类型='客户' "

            Dt_Sql_Str = Dt_Sql_Str & " group by 单位类型_单位编号"

            Command_Str = "select  客户编号,结余金额 from  结帐表_客户 where 结帐日期=###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###"

            ' Starting from 客户信息 makes every current customer appear, including ones added since
            ' the previous closing, whose 结余金额 comes back empty from the left join.
            Command_Sql = "select kh.客户编号,jzb.结余金额 from 客户信息 kh left join (" & Command_Str & ") as jzb on kh.客户编号=jzb.客户编号"

            '客户金额表
            Command_Sql = "select kh.客户编号,kh.结余金额,dtb.收款金额 " & _
                " from (" & Command_Sql & ") as kh" & _
                " left join (" & Dt_Sql_Str & ") dtb" & _
                " on kh.客户编号=dtb.客户编号"
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Mdl_数据库相关.CNmain.RunSql(Command_Sql, dTDrckxx)
            Do While dTDrckxx.Read
                Kh_Upb += 1
                ReDim Preserve KH_BH(Kh_Upb), KH_Amount(Kh_Upb)

                KH_BH(Kh_Upb) = dTDrckxx!客户编号
                ' The new balance is the previous balance plus the window's entries, the forward
                ' form of the rule First_Jz applies backwards. Example: 300 stored and entries
                ' summing to 120 give 420.
                KH_Amount(Kh_Upb) = OC_DbFiledVal_Ret_DecimalVal(dTDrckxx!结余金额) + OC_DbFiledVal_Ret_DecimalVal(dTDrckxx!收款金额)

            Loop

            Dt_Sql_Str = "select 单位类型_单位编号 as 供应商编号,sum(金额) as 付款金额 " & _
                " from 金额表 "
            Dt_Sql_Str = Dt_Sql_Str & " where 日期 > ###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###" & _
                " and 日期 <= ###" & Jz_Date.ToString(OC_format_DateTime) & "### and 单位类型='供应商' "

            Dt_Sql_Str = Dt_Sql_Str & " group by 单位类型_单位编号"

            '供应商金额
            Command_Str = "select  供应商编号,结余金额 from  结帐表_供应商 where 结帐日期=###" & Old_Jz_Date.ToString(OC_format_DateTime) & "###"

            ' Suppliers follow the customer steps with 供应商信息, 结帐表_供应商 and the 供应商 rows of 金额表.
            Command_Sql = "select gys.供应商编号,jzb.结余金额 from 供应商信息 gys left join (" & Command_Str & ") as jzb on gys.供应商编号=jzb.供应商编号"
            Command_Sql = "select gys.供应商编号,gys.结余金额,dtb.付款金额  " & _
                " from (" & Command_Sql & ") as gys" & _
                " left join (" & Dt_Sql_Str & ") dtb" & _
                " on gys.供应商编号=dtb.供应商编号"


            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            Mdl_数据库相关.CNmain.RunSql(Command_Sql, dTDrckxx)
            Do While dTDrckxx.Read
                Gys_Upb += 1
                ReDim Preserve GYS_BH(Gys_Upb), GYS_Amount(Gys_Upb)

                GYS_BH(Gys_Upb) = dTDrckxx!供应商编号
                GYS_Amount(Gys_Upb) = OC_DbFiledVal_Ret_DecimalVal(dTDrckxx!结余金额) + OC_DbFiledVal_Ret_DecimalVal(dTDrckxx!付款金额)
            Loop
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("结帐失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
        End Try

        ' The write phase matches First_Jz: every group and the 结帐表_日期 row go into one
        ' transaction, with the same rollback on failure.
        CNmain.BeginTransaction()
        Try
            For I As Integer = 0 To Ck_kc_Upb
                Command_Sql = "insert into 结帐表_商品 (结帐日期,产品编号,仓库,结余数量,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(CpBH(I)) & "','" & Sql_Val(ArrCk(I)) & "'," & ArrCk_Sl(I) & "," & ArrCk_Je(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Command_Sql)
            Next
            For I As Integer = 0 To Kh_Upb
                Command_Sql = "insert into 结帐表_客户 (结帐日期,客户编号,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(KH_BH(I)) & "'," & KH_Amount(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Command_Sql)
            Next
            For I As Integer = 0 To Gys_Upb
                Command_Sql = "insert into 结帐表_供应商 (结帐日期,供应商编号,结余金额)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(GYS_BH(I)) & "'," & GYS_Amount(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Command_Sql)
            Next
            For I As Integer = 0 To Wjg_Cp_Upb
                Command_Sql = "insert into 结帐表_外加工数 (结帐日期,产品编号,数量)" & _
                    " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                    "','" & Sql_Val(Wjg_Cp_Bh(I)) & "'," & Wjg_Cp_Sl(I) & ")"
                Mdl_数据库相关.CNmain.RunSql(Command_Sql)
            Next

            Command_Sql = "insert into 结帐表_日期(结帐日期,发生时间,工号)" & _
                " values ('" & Jz_Date.ToString(OC_format_DateTime) & _
                "','" & Now.ToString(OC_format_DateTime) & _
                "','" & Sql_Val(OC_Curr_Gh) & "')"
            Mdl_数据库相关.CNmain.RunSql(Command_Sql)

            Sysrec_Add(Now, OC_Curr_Gh, "结帐" & Jz_Date.ToString(OC_format_DateTime))

            CNmain.Commit()
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            CNmain.Rollback()
            MsgBox("结帐失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(dTDrckxx) Then dTDrckxx.Close()
            If Not IsNothing(ckxx_drDynamic) Then ckxx_drDynamic.Close()
        End Try
    End Function
    '撤消上次结帐
    Private Function Del_Jz() As Boolean
        ' Undoes only the latest closing by deleting the rows for its date from all five closing
        ' tables in one transaction. BtnDel_Click reads the latest date again before each undo, so
        ' repeated undos go back one closing at a time.
        CNmain.BeginTransaction()
        Try
            Dim Command_Str As String
            '删除所有结帐的信息
            Dim Jz_Date As DateTime = Mdl_公共子程序.Get_Up_Jz_Date
            Command_Str = "delete * from  结帐表_商品 where 结帐日期=###" & Jz_Date.ToString(OC_format_DateTime) & "###"
            Mdl_数据库相关.CNmain.RunSql(Command_Str)
            Command_Str = "delete * from  结帐表_客户 where 结帐日期=###" & Jz_Date.ToString(OC_format_DateTime) & "###"
            Mdl_数据库相关.CNmain.RunSql(Command_Str)
            Command_Str = "delete * from  结帐表_供应商 where 结帐日期=###" & Jz_Date.ToString(OC_format_DateTime) & "###"
            Mdl_数据库相关.CNmain.RunSql(Command_Str)
            Command_Str = "delete * from  结帐表_日期 where 结帐日期=###" & Jz_Date.ToString(OC_format_DateTime) & "###"
            Mdl_数据库相关.CNmain.RunSql(Command_Str)
            Command_Str = "delete * from  结帐表_外加工数 where 结帐日期=###" & Jz_Date.ToString(OC_format_DateTime) & "###"
            Mdl_数据库相关.CNmain.RunSql(Command_Str)

            ' The log entry is written before Commit, so if it throws, the deletions are rolled
            ' back too.
            Sysrec_Add(Now, OC_Curr_Gh, "撤消结帐" & Jz_Date.ToString(OC_format_DateTime))

            CNmain.Commit()

            Return True
        Catch ex As Exception
            CNmain.Rollback()
            MsgBox("撤消结帐失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks before undoing the latest closing; the prompt shows its year as four digits and its
    ''' month as two.
    ''' </summary>
    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        Dim This_Jz_Date As Date = Mdl_公共子程序.Get_Up_Jz_Date()
        ' MinValue means no closing is left to undo.
        If This_Jz_Date = System.DateTime.MinValue Then
            MessageBox.Show("结帐记录已全部被撤消！")
            Exit Sub
        End If

        If MessageBox.Show("您确认要删除上一次的结帐吗？" & vbCrLf & _
                        "上次结帐日期:" & This_Jz_Date.Year.ToString("0000") & "年" & This_Jz_Date.Month.ToString("00") & "月", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If
        If Del_Jz() Then
            MessageBox.Show("撤消结帐成功！")
            ' Clear_Val recomputes the spinners and unlocks them when no closing remains.
            Clear_Val()
        End If
    End Sub
End Class
