' Keeps running quantity totals on purchase orders, production task orders and sales orders, which
' are stored as header rows in 业务单据 and line rows in 业务单据明细, both keyed by 单据编号 and 业务类型. The
' update functions find a line by document number and product, sometimes trying an exact
' unit-price match first. They add a signed quantity to that line and usually the same amount to a
' header total, so a negative quantity reverses an earlier posting. The check functions report
' whether any ordered quantity is still larger than what has been received or shipped. Errors are
' shown in a MessageBox and returned as False.
Imports System.Data.OleDb
Imports lanrinia.MyProg

Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单

    ''' <summary>
    ''' Public 采购订单通过到货更新 已入库数量 到货日期 
    ''' </summary>
    ''' <param name="djbh"></param>
    ''' <param name="Cpbh"></param>
    ''' <param name="SL"></param>
    ''' <param name="Dhrq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cgdd_Update_Already_Dhsl(ByVal djbh As String, ByVal Cpbh As String, ByVal SL As Decimal, ByVal Dhrq As Date) As Boolean

        ' Validates the purchase order, then posts SL as arrived quantity on one order line and on
        ' the header total. A zero SL returns True before any check or query runs.
        Dim DBRecordset As OleDbDataReader = Nothing
        Dim idx As Long

        Try
            If SL = 0 Then Return True

            If Not Ywdj_Check_Djbh_Exist(djbh, "采购订单") Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 不存在，操作失败！")
                Return False
            End If

            If Ywdj_Read_State(djbh, "采购订单", "作废") Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 已被作废，操作失败！")
                Return False
            End If

            If Not Ywdj_Read_State(djbh, "采购订单", "已审核") Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 还没有审核，操作失败！")
                Return False
            End If

            idx = -1
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
            ' RunSql hands the reader back through its second argument. Ordering by id means that
            ' when the product appears on several lines of the order, the line with the lowest id
            ' gets the whole quantity.
            CNmain.RunSql("select id from 业务单据明细 where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='采购订单' and 产品编号='" & Replace(Cpbh, "'", "''") & "' order by id", DBRecordset)
            If Not DBRecordset.HasRows Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 中没有产品:" & Cpbh & " ，操作失败！")
                Return False
            End If

            DBRecordset.Read()
            idx = OC_DbFiledVal_Ret_LongVal(DBRecordset.Item("id"))
            ' The reader is closed here, before the update statements are sent through CNmain.
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()

            ' SL is added, not assigned, so repeated arrivals accumulate. For example, 盘点前数量 10
            ' with SL 5 becomes 15, and a later SL of -5 brings it back to 10.
            CNmain.RunSql("update 业务单据明细 set 盘点前数量= 盘点前数量 + " & SL & ",实际到货日期='" & Dhrq.ToString(OC_format_Date) & "'  where  id = " & idx)

            ' On a reversal, the date just written is cleared to an empty string, so a negative
            ' posting never leaves an arrival date behind.
            If SL < 0 Then
                CNmain.RunSql("update 业务单据明细 set  实际到货日期=''  where  id = " & idx)
            End If

            '更新业务单据 的采购数量
            CNmain.RunSql("update 业务单据 set 合计盘点前数量= 合计盘点前数量 + " & SL & " where  单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='采购订单' ")

            Return True
        Catch ex As Exception
            MessageBox.Show("更新采购订单的 到货数 失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try
    End Function

    ''' <summary>
    ''' Adds each nonzero SL(i) to 已入库数量 on every production task line whose product is Cpbh(i). No
    ''' single id is chosen, so duplicate product lines all receive the increment. Cpbh and SL are
    ''' parallel arrays. An empty document number means there is nothing to update.
    ''' </summary>
    Private Function Scrwd_Update_Already_rksl(ByVal Scrwd_djbh As String, ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Auto_Update_ScState_Flag As Boolean) As Boolean
        Try

            If Scrwd_djbh = "" Then Return True
            For i As Integer = 0 To Cpbh.GetUpperBound(0)
                If SL(i) <> 0 Then
                    CNmain.RunSql("update 业务单据明细 set 已入库数量= 已入库数量 + " & SL(i) & " where  单据编号='" & Replace(Scrwd_djbh, "'", "''") & "' and 业务类型='生产任务单' and 产品编号='" & Replace(Cpbh(i), "'", "''") & "'")
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("更新生产任务单里产品的已入库数量失败！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when djbh is empty or when no production task line has 数量 greater than 已入库数量.
    ''' It returns False when some line is still short, and also on error. Lines are compared one at
    ''' a time, not summed per product.
    ''' </summary>
    Private Function Scrwd_check_rk_state(ByVal djbh As String) As Boolean
        '检查生产任务单的入库情况

        Dim DBRecordset As OleDbDataReader = Nothing

        Try
            If djbh = "" Then Return True

            SqlStr = "select  业务单据.单据编号 " & _
                     "from 业务单据明细 left join 业务单据 on 业务单据明细.单据编号=业务单据.单据编号 where 业务单据明细.单据编号='" & Replace(djbh, "'", "''") & "' and 业务单据明细.业务类型='生产任务单' and 业务单据明细.数量>业务单据明细.已入库数量"

            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
            CNmain.RunSql(SqlStr, DBRecordset)
            ' The query returns only lines that are still short, so any returned row is enough to
            ' answer False.
            If Not DBRecordset.HasRows Then Return True

            Return False

        Catch ex As Exception
            MessageBox.Show("计算生产任务单的生产入库情况！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try

    End Function

    ''' <summary>
    ''' For each index, finds the sales order line for xsdd_djbh(i) and Cpbh(i), preferring a line
    ''' whose 单价 equals dj(i). It adds SL(i) to that line's 已出库数量 and to the header's 合计盈亏金额. For
    ''' example, SL(i)=4 on a line holding 6 leaves 10 there, and the header total also rises by 4.
    ''' </summary>
    Private Function xsdd_Update_Already_Cksl(ByVal xsdd_djbh() As String, ByVal Cpbh() As String, ByVal SL() As Decimal,
                                              ByVal dj() As Decimal, ByVal Auto_Update_DjState_Flag As Boolean) As Boolean

        '更新销售订单的 已出库数量

        Dim DBRecordset As OleDbDataReader = Nothing
        Dim idx As Long

        Try
            For i As Integer = 0 To Cpbh.GetUpperBound(0)
                ' And does not short-circuit, so xsdd_djbh must have an element at every index of
                ' Cpbh.
                If SL(i) <> 0 And xsdd_djbh(i) <> "" Then

                    idx = -1
                    If Not IsNothing(DBRecordset) Then DBRecordset.Close()
                    CNmain.RunSql("select id from 业务单据明细  where  单据编号='" & Replace(xsdd_djbh(i), "'", "''") & "' and 业务类型='销售订单' and 产品编号='" & Replace(Cpbh(i), "'", "''") & "' and 单价 = " & dj(i) & " order by id ", DBRecordset)
                    If DBRecordset.HasRows Then
                        DBRecordset.Read()
                        idx = OC_DbFiledVal_Ret_LongVal(DBRecordset.Item("id"))
                    Else
                        If Not IsNothing(DBRecordset) Then DBRecordset.Close()
                        ' Fallback when no line matches the price: the lowest-id line for the
                        ' product is taken whatever its price.
                        CNmain.RunSql("select id from 业务单据明细  where  单据编号='" & Replace(xsdd_djbh(i), "'", "''") & "' and 业务类型='销售订单' and 产品编号='" & Replace(Cpbh(i), "'", "''") & "'  order by id ", DBRecordset)
                        If DBRecordset.HasRows() Then
                            DBRecordset.Read()
                            idx = OC_DbFiledVal_Ret_LongVal(DBRecordset.Item("id"))
                        End If

                    End If
                    If Not IsNothing(DBRecordset) Then DBRecordset.Close()

                    ' idx is still -1 only when both queries found nothing. That index is then
                    ' skipped silently, unlike the purchase version, which stops with an error.
                    If idx <> -1 Then

                        '更新销售订单明细 的销售数量加上这次保存的数据 
                        CNmain.RunSql("update 业务单据明细 set 已出库数量= 已出库数量 + " & SL(i) & " where  id = " & idx)

                        '更新业务单据 的销售数量
                        CNmain.RunSql("update 业务单据 set 合计盈亏金额= 合计盈亏金额 + " & SL(i) & " where  单据编号='" & Replace(xsdd_djbh(i), "'", "''") & "' and 业务类型='销售订单' ")
                    End If
                End If
            Next
            Return True

        Catch ex As Exception
            MessageBox.Show("更新销售订单的已入库数量失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try

    End Function

    ''' <summary>
    ''' Sums ordered and shipped quantity per product. For example, two lines of 5 and 3 with 6 and
    ''' 2 shipped give 8 against 8, which is not short. An order with no lines returns True. An
    ''' error also yields False.
    ''' </summary>
    Private Function Xsdd_Check_ck_State(ByVal djbh As String) As Boolean
        '检查销售订单的出库情况
        Dim DBRecordset As OleDbDataReader = Nothing

        Try
            '假如有产品的 发货数量 大于 已发货数量  则返回 False,否则返回 True

            SqlStr = "select  产品编号,sum(数量) as 数量,sum(已出库数量) as 已出库数量 from 业务单据明细 where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='销售订单' group by 产品编号"

            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
            CNmain.RunSql(SqlStr, DBRecordset)

            While DBRecordset.Read = True
                If OC_DbFiledVal_Ret_DecimalVal(DBRecordset.Item("数量")) > OC_DbFiledVal_Ret_DecimalVal(DBRecordset.Item("已出库数量")) Then
                    Return False
                End If
            End While

            Return True
        Catch ex As Exception
            MessageBox.Show("计算生产任务单的销售出库情况！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try
    End Function

    ''' <summary>
    ''' Posts received quantity from stock-in rows to purchase order lines, using the same
    ''' price-first, lowest-id matching as the sales version. A product missing from its order stops
    ''' the loop with False. Indexes already processed keep their updates.
    ''' </summary>
    Private Function Cgdd_Update_Already_Rksl(ByVal cgdd_djbh() As String, ByVal Cpbh() As String,
                                              ByVal SL() As Decimal, ByVal dj() As Decimal, ByVal rkrq() As Date,
                                              ByVal Auto_Update_DjState_Flag As Boolean) As Boolean

        '采购订单的入库 最好的方式是从采购入库单直接入库  
        '以采购入库单通过采购订单的单号直接更新采购订单明细 的 已入库数量


        Dim DBRecordset As OleDbDataReader = Nothing
        Dim idx As Long
        Dim Sql As String

        Try
            For i As Integer = 0 To Cpbh.GetUpperBound(0)
                If SL(i) <> 0 And cgdd_djbh(i) <> "" Then

                    idx = -1

                    If Not IsNothing(DBRecordset) Then DBRecordset.Close()
                    CNmain.RunSql("select id from 业务单据明细 where 单据编号='" & Replace(cgdd_djbh(i), "'", "''") & "' and 业务类型='采购订单' and 产品编号='" & Replace(Cpbh(i), "'", "''") & "' and 单价 = " & dj(i) & " order by id", DBRecordset)

                    If Not DBRecordset.HasRows Then
                        If Not IsNothing(DBRecordset) Then DBRecordset.Close()
                        CNmain.RunSql("select id from 业务单据明细 where 单据编号='" & Replace(cgdd_djbh(i), "'", "''") & "' and 业务类型='采购订单' and 产品编号='" & Replace(Cpbh(i), "'", "''") & "'   order by id", DBRecordset)
                        If Not DBRecordset.HasRows Then
                            MessageBox.Show("采购订单 单据编号:" & cgdd_djbh(i) & " 中没有产品:" & Cpbh(i) & " ，操作失败！")
                            Return False
                        End If
                    End If

                    ' At this point one of the two queries has rows, so Read positions on the
                    ' first (lowest id) match.
                    DBRecordset.Read()
                    idx = OC_DbFiledVal_Ret_LongVal(DBRecordset.Item("id"))
                    If Not IsNothing(DBRecordset) Then DBRecordset.Close()

                    Sql = ""

                    '更新采购订单明细 的入库数量加上这次保存的数据
                    Sql = "update 业务单据明细 set 已入库数量= 已入库数量 + " & SL(i)
                    ' The arrival date is written only for positive quantities. A negative SL
                    ' leaves the existing date in place, whereas Cgdd_Update_Already_Dhsl clears
                    ' it.
                    If SL(i) > 0 Then Sql = Sql & ",实际到货日期='" & rkrq(i).ToString(OC_format_Date) & "'"
                    Sql = Sql & " where  id = " & idx
                    CNmain.RunSql(Sql)

                    '更新业务单据 的入库数量 没盈亏金额
                    CNmain.RunSql("update 业务单据 set 合计盈亏金额= 合计盈亏金额 + " & SL(i) & " where  单据编号='" & Replace(cgdd_djbh(i), "'", "''") & "' and 业务类型='采购订单' ")
                End If
            Next
            Return True

        Catch ex As Exception
            MessageBox.Show("更新采购订单的已入库数量失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same per-product test as Xsdd_Check_ck_State, but ordered 数量 is compared with 已入库数量 on
    ''' purchase order lines. False means a product is still short, or that an error occurred.
    ''' </summary>
    Private Function Cgdd_Check_rk_State(ByVal djbh As String) As Boolean
        '检查采购订单的入库情况
        Dim DBRecordset As OleDbDataReader = Nothing

        Try
            '假如有产品的 到货数量 大于 已到货数量   则返回 false ,否则返回 true

            SqlStr = "select  产品编号,sum(数量) as 数量,sum(已入库数量) as 已入库数量 from 业务单据明细 where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='采购订单' group by 产品编号"

            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
            CNmain.RunSql(SqlStr, DBRecordset)

            While DBRecordset.Read = True
                If OC_DbFiledVal_Ret_DecimalVal(DBRecordset.Item("数量")) > OC_DbFiledVal_Ret_DecimalVal(DBRecordset.Item("已入库数量")) Then
                    Return False
                End If
            End While
            Return True

        Catch ex As Exception
            MessageBox.Show("计算采购订单的采购入库情况！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(DBRecordset) Then DBRecordset.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the non-empty strings of sou_arr without repeats, in order of first appearance. For
    ''' example, {"A","","B","A"} gives {"A","B"}. It returns Nothing for a Nothing input, and also
    ''' when every element is empty.
    ''' </summary>
    Private Function arr_del_rep(ByVal sou_arr() As String) As String()
        Dim iend As Integer = -1
        Dim aim_arr() As String = Nothing

        If IsNothing(sou_arr) Then Return Nothing

        For i As Integer = 0 To sou_arr.GetUpperBound(0)

            If sou_arr(i) <> "" And Check_arr_samp_strval(aim_arr, sou_arr(i)) = False Then
                '将有内容并且不重复的一级单据编号 存入 aim_arr() 数组中
                iend += 1
                ' The array grows by exactly one slot for each kept value, so its upper bound
                ' always equals iend.
                ReDim Preserve aim_arr(iend)
                aim_arr(iend) = sou_arr(i)
            End If
        Next
        Return aim_arr
    End Function

End Module
End Namespace
