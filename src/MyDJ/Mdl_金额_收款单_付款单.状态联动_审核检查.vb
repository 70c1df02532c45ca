' Drives the status changes of linked business documents when a document is created or audited,
' and checks referenced orders before an audit. Ywdj_State_get_and_update branches on document
' type and operation. For "newadd" it hands back a configured initial status. For audits it first
' posts quantities onto the referenced orders, then calls Ywdj_Set_DjZT on each linked document
' with a configured LOA_Str_state_* value. The lookup helpers read linked document numbers from
' 业务单据 through CNmain.RunSql, doubling single quotes in the embedded values. Ywdj_SH_Check_DD
' validates the referenced orders through Check_xsDd_cgdd_scrwd_Allow_Use and compares the entered
' quantities with Get_Dj_cpsl, turning failures into a MessageBox and False, "" or 0.
Imports System.Math
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Namespace MyDJ
Partial Module Mdl_金额_收款单_付款单

    ''' <summary>
    ''' Returns a non-empty status only for "newadd" on 采购订单, 生产任务单 or 销售订单. Every other path
    ''' changes linked documents as a side effect and falls through to "". Each status change is
    ''' skipped when its LOA_Str_state_* setting is empty, so clearing a setting switches that one
    ''' transition off.
    ''' </summary>
    Function Ywdj_State_get_and_update(ByVal YwdjType As String, ByVal YwdjDjbh As String, ByVal YwdjOper As String, _
                                       ByVal cpbh() As String, ByVal sl() As Decimal, ByVal dj() As Decimal, _
                                       ByVal rkrq() As Date, ByVal update_cgdd_djbh() As String, _
                                       ByVal update_scrwd_djbh As String, ByVal update_xsdd_djbh() As String) As String
        ' 获取转仓单状态
        ' 更新相关单据的状态
        '参数：YwdjType ： 单据类型
        ' YwdjDjbh  单据编号
        ' YwdjOper  单据操作
        '      cpbh()  ,sl()  , dj()   单据明细
        ' rkrq()  入库单的入库日期
        ' update_cgdd_djbh()     ; 要更新的 采购订单的单据编号
        ' update_scrwd_djbh 要更新的 生产任务单的单据编号
        ' update_xsdd_djbh()        要更新的 销售订单的 单据编号
        Select Case YwdjType
            Case "采购订单"
                ' A new purchase order touches no other document; the configured initial status is
                ' simply returned to the caller.
                If YwdjOper = "newadd" Then Return LOA_Str_state_cgdd_set_newadd

                If YwdjOper = "sh" Then
                    If update_scrwd_djbh <> "" And LOA_Str_state_scrwd_set_cgdd_sh <> "" Then
                        Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_cgdd_sh, YwdjType, YwdjDjbh)
                    End If
                End If

            Case "生产任务单"
                If YwdjOper = "newadd" Then Return LOA_Str_state_scrwd_set_newadd

                If YwdjOper = "sh" Then
                    ' Only element 0 of update_xsdd_djbh is read, so for this type and operation
                    ' the array must hold at least one element, or indexing throws outside any
                    ' Try.
                    If update_xsdd_djbh(0) <> "" And LOA_Str_state_xsdd_set_scrwd_sh <> "" Then
                        Ywdj_Set_DjZT(update_xsdd_djbh(0), "销售订单", LOA_Str_state_xsdd_set_scrwd_sh, YwdjType, YwdjDjbh)
                    End If
                End If

            Case "转仓单"

                '更新生产任务单的状态
                If update_scrwd_djbh <> "" Then
                    ' 转仓单 has separate settings for "dsh" and "sh"; any other operation, or an
                    ' empty task number, leaves the production task unchanged.
                    If YwdjOper = "dsh" And LOA_Str_state_scrwd_set_zcd_dsh <> "" Then
                        Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_zcd_dsh, YwdjType, YwdjDjbh)
                    End If

                    If YwdjOper = "sh" And LOA_Str_state_scrwd_set_zcd_sh <> "" Then
                        Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_zcd_sh, YwdjType, YwdjDjbh)
                    End If
                End If


            Case "领料出库单"
                If update_scrwd_djbh <> "" Then
                    If YwdjOper = "sh" And LOA_Str_state_scrwd_set_llckd_sh <> "" Then
                        Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_llckd_sh, YwdjType, YwdjDjbh)
                    End If
                End If

            Case "销售订单"
                If YwdjOper = "newadd" Then Return LOA_Str_state_xsdd_set_newadd

            Case "销售出库单"
                If YwdjOper = "sh" Then

                    ' Shipped quantities are posted before any status is evaluated, so
                    ' Xsdd_Check_ck_State already sees this document's quantities.
                    Xsdd_Update_Already_Cksl(update_xsdd_djbh, cpbh, sl, dj, True)

                    ' The loop runs over the result of arr_del_rep rather than the raw list. That
                    ' result may be Nothing, in which case no sales order status changes.
                    Dim t_xsddbh() As String = arr_del_rep(update_xsdd_djbh)
                    If Not IsNothing(t_xsddbh) Then

                        For i As Integer = 0 To t_xsddbh.GetUpperBound(0)

                            Dim ck_state As Boolean = Xsdd_Check_ck_State(t_xsddbh(i))

                            ' False selects the partial setting (xsckd_bfck) and True the full one
                            ' (xsckd_qbck). If order A checks False and order B checks True, both
                            ' are set in the same pass, A to bfck and B to qbck.
                            If ck_state = False Then
                                If LOA_Str_state_xsdd_set_xsckd_bfck <> "" Then
                                    Ywdj_Set_DjZT(t_xsddbh(i), "销售订单", LOA_Str_state_xsdd_set_xsckd_bfck, YwdjType, YwdjDjbh)
                                End If
                            Else
                                If LOA_Str_state_xsdd_set_xsckd_qbck <> "" Then
                                    Ywdj_Set_DjZT(t_xsddbh(i), "销售订单", LOA_Str_state_xsdd_set_xsckd_qbck, YwdjType, YwdjDjbh)
                                End If
                            End If
                        Next
                    End If
                End If

            Case "采购入库单"
                If YwdjOper = "sh" Then
                    '更新 采购订单明细 的已入库的数量
                    Cgdd_Update_Already_Rksl(update_cgdd_djbh, cpbh, sl, dj, rkrq, True)

                    ' As with sales orders, received quantities are written first, so
                    ' Cgdd_Check_rk_State judges each order after this receipt.
                    Dim t_cgddbh() As String = arr_del_rep(update_cgdd_djbh)
                    If Not IsNothing(t_cgddbh) Then

                        For i As Integer = 0 To t_cgddbh.GetUpperBound(0)

                            Dim rk_State As Boolean = Cgdd_Check_rk_State(t_cgddbh(i))
                            If rk_State = False Then
                                If LOA_Str_state_cgdd_set_cgrkd_bfrk <> "" Then
                                    Ywdj_Set_DjZT(t_cgddbh(i), "采购订单", LOA_Str_state_cgdd_set_cgrkd_bfrk, YwdjType, YwdjDjbh)
                                End If
                            Else
                                If LOA_Str_state_cgdd_set_cgrkd_qbrk <> "" Then
                                    Ywdj_Set_DjZT(t_cgddbh(i), "采购订单", LOA_Str_state_cgdd_set_cgrkd_qbrk, YwdjType, YwdjDjbh)


                                    '更新对应的 生产任务单 的状态==全部入库!
                                    If LOA_Str_state_scrwd_set_cgdd_qbrk <> "" Then
                                        update_scrwd_djbh = get_scrwd_djbh_from_cgdd(t_cgddbh(i))
                                        Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_cgdd_qbrk, _
                                                 "采购订单", t_cgddbh(i))
                                    End If

                                End If
                            End If

                        Next
                    End If
                End If


            Case "生产入库单"

                '根据 生产任务单得到 销售订单的单据编号
                ReDim update_xsdd_djbh(0)
                update_xsdd_djbh(0) = get_xsdd_djbh_from_scrwd(update_scrwd_djbh)
                If YwdjOper = "sh" And update_scrwd_djbh <> "" Then
                    '更新 生产任务单明细 的已入库的数量
                    Scrwd_Update_Already_rksl(update_scrwd_djbh, cpbh, sl, True)
                    ' Evaluated after Scrwd_Update_Already_rksl, so the full/partial decision
                    ' includes this receipt's quantities.
                    Dim rk_state As Boolean = Scrwd_check_rk_state(update_scrwd_djbh)
                    ' Each status is set only when its own setting is non-empty: the production
                    ' task's by LOA_Str_state_scrwd_set_scrkd_bfrk or _qbrk, the sales order's by
                    ' LOA_Str_state_xsdd_set_scrwd_bfrk or _qbrk.
                    If rk_state = False Then
                        If LOA_Str_state_scrwd_set_scrkd_bfrk <> "" Then

                            Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_scrkd_bfrk, YwdjType, YwdjDjbh)
                        End If

                        ' The sales order change names the production task as its source, not the
                        ' production receipt being audited.
                        If update_xsdd_djbh(0) <> "" And LOA_Str_state_xsdd_set_scrwd_bfrk <> "" Then _
                            Ywdj_Set_DjZT(update_xsdd_djbh(0), "销售订单", LOA_Str_state_xsdd_set_scrwd_bfrk, _
                            "生产任务单", update_scrwd_djbh)
                    Else
                        If LOA_Str_state_scrwd_set_scrkd_qbrk <> "" Then
                            Ywdj_Set_DjZT(update_scrwd_djbh, "生产任务单", LOA_Str_state_scrwd_set_scrkd_qbrk, YwdjType, YwdjDjbh)
                        End If
                        If update_xsdd_djbh(0) <> "" And LOA_Str_state_xsdd_set_scrwd_qbrk <> "" Then _
                            Ywdj_Set_DjZT(update_xsdd_djbh(0), "销售订单", LOA_Str_state_xsdd_set_scrwd_qbrk, _
                                   "生产任务单", update_scrwd_djbh)



                    End If
                End If

        End Select
        ' Reached by every audit path and by any type/operation pair that matches no branch above.
        Return ""
    End Function


    ''' <summary>
    ''' Declared without As, so it returns Object, holding either "" or the string from
    ''' OC_DbFiledVal_Ret_StrVal. An empty number returns "" without querying, and only the first
    ''' matching row is read.
    ''' </summary>
    Public Function get_xsdd_djbh_from_scrwd(ByVal scrwd_djbh As String)
        If scrwd_djbh = "" Then Return ""
        Dim mytable As OleDbDataReader = Nothing
        Try
            ' Single quotes in the number are doubled so the value stays inside the SQL string
            ' literal.
            Dim strSql As String = "select 订单单据编号 from 业务单据 where 业务类型='生产任务单' and 单据编号='" & Replace(scrwd_djbh, "'", "''") & "'"
            CNmain.RunSql(strSql, mytable)

            ' A missing task gives "", the same result as a failed query after its message.
            If mytable.HasRows = False Then Return ""
            mytable.Read()

            Return OC_DbFiledVal_Ret_StrVal(mytable("订单单据编号"))
        Catch ex As Exception
            MessageBox.Show("从生产任务单中获取销售订单编号失败!" & vbNewLine & ex.Message)
            Return ""
        Finally
            ' Runs on every exit, including the early Returns, so the reader is always closed.
            If Not IsNothing(mytable) Then mytable.Close()
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as get_xsdd_djbh_from_scrwd, but reads 生产任务单_单据编号 from the 采购订单 header
    ''' row.
    ''' </summary>
    Public Function get_scrwd_djbh_from_cgdd(ByVal cgdd_djbh As String)
        If cgdd_djbh = "" Then Return ""
        Dim mytable As OleDbDataReader = Nothing
        Try
            Dim strSql As String = "select 生产任务单_单据编号 from 业务单据 where 业务类型='采购订单' and 单据编号='" & Replace(cgdd_djbh, "'", "''") & "'"
            CNmain.RunSql(strSql, mytable)

            If mytable.HasRows = False Then Return ""
            mytable.Read()

            Return OC_DbFiledVal_Ret_StrVal(mytable("生产任务单_单据编号"))
        Catch ex As Exception
            MessageBox.Show("从采购订单,获取生产任务单号 失败!" & vbNewLine & ex.Message)
            Return ""
        Finally
            If Not IsNothing(mytable) Then mytable.Close()
        End Try
    End Function

    ''' <summary>
    ''' Adds HgSL to 盘点前金额 and BHgSL to 盈亏数量 on one detail line of the order, and adds the same
    ''' amounts to the header totals 合计盘点前金额 and 合计盈亏数量. Returns True on success or on a no-op.
    ''' </summary>
    Function Cgdd_Update_Already_YSsl(ByVal djbh As String, ByVal Cpbh As String, _
                                     ByVal HgSL As Decimal, ByVal BHgSL As Decimal) As Boolean
        'desc: 采购订单 验收数量 +HgSL ,  盈亏数量 + BHgSL
        Dim mytable As OleDbDataReader = Nothing
        Try
            ' When both amounts are zero, it returns True before checking that the order exists.
            If HgSL = 0 And BHgSL = 0 Then Return True

            ' The order must exist, not be 作废 and be 已审核. Each failed check shows its own message
            ' and returns False before anything is written.
            If Ywdj_Check_Djbh_Exist(djbh, "采购订单") = False Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 不存在，操作失败！")
                Return False
            End If
            If Ywdj_Read_State(djbh, "采购订单", "作废") = True Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 已被作废，操作失败！")
                Return False
            End If
            If Ywdj_Read_State(djbh, "采购订单", "已审核") = False Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 还没有审核，操作失败！")
                Return False
            End If

            Dim Djid As Long = -1
            If Not IsNothing(mytable) Then mytable.Close()
            ' "order by id" with a single Read means only the lowest-id line for the product is
            ' updated. With lines id 5 and id 9 for the same product, only id 5 changes.
            CNmain.RunSql("select id from 业务单据明细 where 单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='采购订单' and 产品编号='" & _
                          Replace(Cpbh, "'", "''") & "' order by id", mytable)

            If mytable.HasRows = False Then
                MessageBox.Show("采购订单 单据编号:" & djbh & " 中没有产品:" & Cpbh & " ，操作失败！")
                Return False
            End If
            mytable.Read()
            Djid = OC_DbFiledVal_Ret_LongVal(mytable("id"))

            If Not IsNothing(mytable) Then mytable.Close()
            CNmain.RunSql("update 业务单据明细 set 盘点前金额= 盘点前金额 + " & HgSL & _
                          " ,盈亏数量= 盈亏数量 + " & BHgSL & " where  id = " & Djid)

            CNmain.RunSql("update 业务单据 set 合计盘点前金额= 合计盘点前金额 + " & HgSL & _
                          " , 合计盈亏数量= 合计盈亏数量 + " & BHgSL & " where  单据编号='" & Replace(djbh, "'", "''") & "' and 业务类型='采购订单' ")
            Return True
        Catch ex As Exception
            MessageBox.Show("更新采购订单的 验收数 失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(mytable) Then mytable.Close()
        End Try
    End Function


    ''' <summary>
    ''' Gate for using an order: it must exist, not be 作废, be 已审核, and its status read by
    ''' Ywdj_Read_Djzt must not be 已完成. The first failed check shows a message and returns False.
    ''' </summary>
    Function Check_xsDd_cgdd_scrwd_Allow_Use(ByVal djbh As String, ByVal ywlx As String) As Boolean
        If Ywdj_Check_Djbh_Exist(djbh, ywlx) = False Then
            MessageBox.Show(ywlx & " 单据编号:" & djbh & " 不存在，操作失败！")
            Return False
        End If
        If Ywdj_Read_State(djbh, ywlx, "作废") = True Then
            MessageBox.Show(ywlx & " 单据编号:" & djbh & " 已被作废，操作失败！")
            Return False
        End If
        If Ywdj_Read_State(djbh, ywlx, "已审核") = False Then
            MessageBox.Show(ywlx & " 单据编号:" & djbh & " 还没有审核，操作失败！")
            Return False
        End If

        Dim sql_djzt As String = Ywdj_Read_Djzt(djbh, ywlx)
        If sql_djzt = "已完成" Then
            MessageBox.Show(ywlx & " 单据编号:" & djbh & " 单据状态=已完成，不可以再使用！" & vbNewLine & _
                            vbNewLine & "可以在查询订单窗口,找到订单并修改单据状态!")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True to let the audit proceed. LOA_Int_ywdj_SH_Check_DD_State = 0 turns off the
    ''' whole check, while LOA_Int_ywdj_SH_Check_DD_SL = 0 turns off only the quantity part. Ddbh,
    ''' DjCpbh and DjSL are read index by index.
    ''' </summary>
    Function Ywdj_SH_Check_DD(ByVal DJ_TH_Flag As Boolean, ByVal Djywlx As String,
                              ByVal DDywlx As String, ByVal Ddbh() As String, ByVal DjCpbh() As String,
                              ByVal DjSL() As Decimal) As Boolean

        '此函数用在:业务单据转仓单,流程图2中:
        '   单据审核时,检查订单是否可以使用(订单未作废,未完成,...),

        '检查订单的数量是否超出了订单中所记录的数量!
        '参数:
        '   DJ_TH_Flag: True,退货,   不用检查数量
        '   DJ_TH_Flag: False,不是退货,  要检查数量
        'Djywlx:单据业务类型,
        'DDywlx:订单业务类型,可以为:采购订单,生产任务单,销售订单,
        'Ddbh,订单编号
        'djcpbh,对应的产品编号,
        'DjSL(),录入的本单的数量,

        Try

            '检查单据是否可用! 有可能管理员禁止了!
            If LOA_Int_ywdj_SH_Check_DD_State = 0 Then Return True

            If Ddbh Is Nothing Then Return True
            If DjCpbh Is Nothing Then Return True

            '1:检查订单的有效性,允许订单,只作废,已完成 不可以使用,  其他的可以接受
            Dim tmpDdbh() As String = Nothing
            ' Builds tmpDdbh as a list of distinct, non-blank order numbers, so each order's state
            ' is checked once even when many lines reference it. jbcont starts at -1 and holds the
            ' last used index.
            Dim jbcont As Integer = -1
            For i As Integer = 0 To Ddbh.GetUpperBound(0)
                If OC_DbFiledVal_Ret_StrVal(Ddbh(i)) = "" Then Continue For

                '支持:重复的单据编号,    会不会订单量有问题'
                If Check_arr_samp_strval(tmpDdbh, Ddbh(i)) = False Then
                    jbcont += 1
                    ReDim Preserve tmpDdbh(jbcont)
                    tmpDdbh(jbcont) = Ddbh(i)
                End If
            Next

            If Not IsNothing(tmpDdbh) Then
                '检查:订单的单据状态,
                For i As Integer = 0 To tmpDdbh.GetUpperBound(0)
                    If Check_xsDd_cgdd_scrwd_Allow_Use(tmpDdbh(i), DDywlx) = False Then Return False
                Next
            End If

            ' A return (DJ_TH_Flag True) skips the quantity comparison entirely.
            If DJ_TH_Flag = False Then
                If LOA_Int_ywdj_SH_Check_DD_SL = 0 Then Return True

                '检查是否允许使用数量
                '判断数量,是否超出允许的范围!
                Dim Ddcpsl As Decimal
                Dim MessageStr As String
                ' Iterates the original Ddbh, not tmpDdbh, because each line pairs with DjCpbh(i)
                ' and DjSL(i). Those arrays must be at least as long as Ddbh.
                For i As Integer = 0 To Ddbh.GetUpperBound(0)
                    If Ddbh(i) = "" Then Continue For
                    Ddcpsl = 0
                    MessageStr = ""

                    ' Djywlx picks the column expression that gives the remaining amount. For
                    ' example, 采购入库单 uses "数量-已入库数量": with 数量 50 and 已入库数量 40 the remaining amount
                    ' is 10. A type outside these cases leaves Ddcpsl at 0.
                    Select Case Djywlx
                        Case "采购入库单"
                            Ddcpsl = Get_Dj_cpsl(DDywlx, Ddbh(i), DjCpbh(i), "数量-已入库数量")

                            MessageStr = "录入的数量超出了订单的数量,你确认要继续吗?" & vbNewLine & _
                                vbNewLine & "订单:" & Ddbh(i) & _
                                         vbNewLine & "产品:" & DjCpbh(i) & _
                                         vbNewLine & "订单待入库数量:" & Ddcpsl.ToString(OC_format_Num) & _
                                         vbNewLine & "入库数量:" & DjSL(i).ToString(OC_format_Num)

                        Case "采购验收"
                            Ddcpsl = Get_Dj_cpsl(DDywlx, Ddbh(i), DjCpbh(i), "数量-盘点前金额")

                            MessageStr = "录入的数量超出了订单的数量,你确认要继续吗?" & vbNewLine & _
                                vbNewLine & "订单:" & Ddbh(i) & _
                                         vbNewLine & "产品:" & DjCpbh(i) & _
                                         vbNewLine & "订单待验收数量:" & Ddcpsl.ToString(OC_format_Num) & _
                                         vbNewLine & "验收数量:" & DjSL(i).ToString(OC_format_Num)

                        Case "采购到货单"
                            Ddcpsl = Get_Dj_cpsl(DDywlx, Ddbh(i), DjCpbh(i), "数量-盘点前数量")

                            MessageStr = "录入的数量超出了订单的数量,你确认要继续吗?" & vbNewLine & _
                                vbNewLine & "订单:" & Ddbh(i) & _
                                         vbNewLine & "产品:" & DjCpbh(i) & _
                                         vbNewLine & "订单待到货数量:" & Ddcpsl.ToString(OC_format_Num) & _
                                         vbNewLine & "到货数量:" & DjSL(i).ToString(OC_format_Num)

                        Case "销售出库单"
                            Ddcpsl = Get_Dj_cpsl(DDywlx, Ddbh(i), DjCpbh(i), "数量-已出库数量")

                            MessageStr = "录入的数量超出了订单的数量,你确认要继续吗?" & vbNewLine & _
                                vbNewLine & "订单:" & Ddbh(i) & _
                                         vbNewLine & "产品:" & DjCpbh(i) & _
                                         vbNewLine & "订单待出货数量:" & Ddcpsl.ToString(OC_format_Num) & _
                                         vbNewLine & "出货数量:" & DjSL(i).ToString(OC_format_Num)
                        Case "生产入库单"
                            '数量-计划数量
                            Ddcpsl = Get_Dj_cpsl(DDywlx, Ddbh(i), DjCpbh(i), "数量-已入库数量")
                            MessageStr = "录入的数量超出了任务单的数量,你确认要继续吗?" & vbNewLine & _
                            vbNewLine & "任务单:" & Ddbh(i) & _
                                     vbNewLine & "产品:" & DjCpbh(i) & _
                                     vbNewLine & "任务单待入库数量:" & Ddcpsl.ToString(OC_format_Num) & _
                                     vbNewLine & "入库数量:" & DjSL(i).ToString(OC_format_Num)
                    End Select
                    ' Only a strictly larger entry prompts; entering exactly the remaining amount
                    ' passes. With 10 remaining and 12 entered, "No" aborts the whole check with
                    ' False, while "Yes" moves on to the next line.
                    If DjSL(i) > Ddcpsl Then
                        If MessageBox.Show(MessageStr, "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
                    End If

                Next
            End If
            Return True
        Catch ex As Exception
            ' Any exception is reported and returns False, which blocks the audit.
            MessageBox.Show("单据审核检查失败!" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SL_Fields_Name is placed into sum() unescaped, so it must be a column or an expression over
    ''' 业务单据明细 columns. The sum covers every detail line of that order and product: lines with 数量
    ''' 30, 已入库数量 10 and 数量 20, 已入库数量 20 give 20 + 0 = 20.
    ''' </summary>
    Function Get_Dj_cpsl(ByVal DDYwlx As String, ByVal djbh As String, ByVal cpbh As String, ByVal SL_Fields_Name As String) As Decimal
        Dim mytable As OleDbDataReader = Nothing
        Try
            SqlStr = "select  sum(" & SL_Fields_Name & ") as SL from 业务单据明细 where 单据编号='" & Replace(djbh, "'", "''") & _
                    "' and 业务类型='" & Replace(DDYwlx, "'", "''") & "' and 产品编号='" & Replace(cpbh, "'", "''") & "'"
            If Not IsNothing(mytable) Then mytable.Close()
            CNmain.RunSql(SqlStr, mytable)

            ' An aggregate without GROUP BY returns one row even when no line matches, so a NULL
            ' sum goes through OC_DbFiledVal_Ret_DecimalVal; the HasRows branch is only a
            ' fallback.
            Dim Hs As Boolean = mytable.HasRows
            If Hs = False Then
                Return 0
            End If

            mytable.Read()

            Return OC_DbFiledVal_Ret_DecimalVal(mytable("SL"))

        Catch ex As Exception
            MessageBox.Show("读取订单的产品数量失败！" & vbNewLine & ex.Message)
            ' On failure it returns 0, so in Ywdj_SH_Check_DD any positive entered quantity then
            ' counts as exceeding and prompts.
            Return 0
        Finally
            If Not IsNothing(mytable) Then mytable.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the note dialog closes with OK. The form receives the document
    ''' numbers and the type.
    ''' </summary>
    Function Chg_Djbz_Window(ByVal Djbh() As String, ByVal Ywlx As String) As Boolean
        Dim frm As New frminput_chg_bz(Djbh, Ywlx)
        If frm.ShowDialog = DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    Function Chg_DjZT_Window(ByVal Djbh() As String, ByVal Ywlx As String) As Boolean
        Dim frm As New frminput_chg_DjState(Djbh, Ywlx)
        ' If the form is already disposed after construction, it returns False without showing it;
        ' otherwise only OK yields True.
        If IsNothing(frm) OrElse frm.IsDisposed Then Return False
        If frm.ShowDialog = DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function


End Module
End Namespace
