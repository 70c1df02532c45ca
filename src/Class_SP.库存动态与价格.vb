' Keeps per-warehouse and per-product stock totals, write-off counts and a stock movement log in
' the database, and reads remembered customer and supplier prices. kcdtb_add_And_AddKcSL logs a
' movement row and then applies its signed quantity through KcSL_Chg and PC_Chg_SL, plus
' outsourcing or borrow/lend counters for some business types. kcdtb_del_And_DecKcSL reverses a
' document by deleting its movement rows and applying the negated quantities through the same
' helpers. Kcbs_add books a write-off and deducts the stock. Every statement is built by string
' concatenation with single quotes doubled and run through CNmain.RunSql, and a step that fails
' returns False after earlier statements have already been executed.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports System
Imports System.Windows
Partial Public Class Class_SP

    ''' <summary>
    ''' Books a write-off of SL units for one product in warehouse CK and batch PC, then lowers
    ''' stock by the same amount. For example, SL = 3 adds 3 to 报损数 in both the warehouse row and
    ''' the product row and then subtracts 3 from 数量 in both.
    ''' </summary>
    Public Function Kcbs_add(ByVal cpbh As String, ByVal SL As Decimal, ByVal CK As String, ByVal PC As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim N As Integer
        Try
            ' N is checked afterwards as the count of warehouse rows this update touched.
            SqlStr = "update [仓库] set [报损数]=[报损数] + " & SL & " where [产品编号]='" & Replace(cpbh, "'", "''") & "' and [仓库]='" & Replace(CK, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, N)
            ' No existing warehouse row for this product means the update changed nothing, so a
            ' row is created with quantity 0 and the write-off already set to SL.
            If N < 1 Then
                CNmain.RunSql("insert into [仓库] (产品编号,仓库,数量,报损数) values ('" & Replace(cpbh, "'", "''") & "','" & Replace(CK, "'", "''") & "',0," & SL & ")")
            End If
            CNmain.RunSql("update [产品信息] set [报损数]=[报损数] + " & SL & " where [产品编号]='" & Replace(cpbh, "'", "''") & "'")
            ' The quantity is negated here so KcSL_Chg, which only adds, lowers the stock.
            If KcSL_Chg(cpbh, -SL, CK) = False Then
                Return False
            End If
            ' The batch is reduced with empty date strings and a False flag, the same arguments
            ' the reversal path uses.
            If PC_Chg_SL(cpbh, CK, PC, -SL, "", "", False) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("更新库存数量失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Adds a signed quantity to one product's stock in one warehouse and to the product's overall
    ''' total. Increases and decreases both go through this helper, and Kcbs_add,
    ''' kcdtb_add_And_AddKcSL and kcdtb_del_And_DecKcSL all rely on it.
    ''' </summary>
    Private Function KcSL_Chg(ByVal Cpbh As String, ByVal SL As Decimal, ByVal CK As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim N As Integer
        Try
            SqlStr = "update [仓库] set [数量]=[数量] + " & SL & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "' and [仓库]='" & Replace(CK, "'", "''") & "'"
            CNmain.RunSql(SqlStr.ToString, N)
            ' When no warehouse row exists, the row is inserted with SL as its starting quantity.
            ' A first change of -5 therefore creates a row holding -5.
            If N < 1 Then
                CNmain.RunSql("insert into [仓库] (产品编号,仓库,数量,报损数) values ('" & Replace(Cpbh, "'", "''") & "','" & Replace(CK, "'", "''") & "'," & SL & ",0)")
            End If
            CNmain.RunSql("update [产品信息] set [数量]=[数量] + " & SL & " where [产品编号]='" & Replace(Cpbh, "'", "''") & "'")
            Return True
        Catch ex As Exception
            MessageBox.Show("更新库存数量失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Logs one stock movement and then updates every stock figure it affects. Sl is signed, so one
    ''' routine serves both receipts and issues.
    ''' </summary>
    Public Function kcdtb_add_And_AddKcSL(ByVal NewAdd_kcdtb As _Kcdtb) As Boolean
        Try

            SqlStr = "insert into [库存动态表] (业务类型,单据编号,单位类型,单位编号,单位名称,日期,仓库,产品编号,数量,单价,金额,成本单价,成本金额,工号,机器编号,批次)  "
            SqlStr = SqlStr & " values ("
            SqlStr = SqlStr & " '" & Replace(NewAdd_kcdtb.Ywlx, "'", "''") & "'"    ''业务类型
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Djbh, "'", "''") & "'"    ''单据编号

            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Dwlx, "'", "''") & "'"   ''单位类型
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Dwlx_dwbh, "'", "''") & "'"   ''单位编号
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Dwlx_dwmc, "'", "''") & "'"   ''单位名称

            ' The date is written as a quoted literal in the OC_format_DateTime format.
            SqlStr = SqlStr & ",'" & NewAdd_kcdtb.Rq.ToString(OC_format_DateTime) & "'"   ''日期
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Ck, "'", "''") & "'"   ''仓库
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Cpbh, "'", "''") & "'"   ''产品编号

            SqlStr = SqlStr & "," & NewAdd_kcdtb.Sl    ''数量
            SqlStr = SqlStr & "," & NewAdd_kcdtb.Dj    ''单价
            SqlStr = SqlStr & "," & NewAdd_kcdtb.Je    ''金额

            SqlStr = SqlStr & "," & NewAdd_kcdtb.Cbdj    ''成本单价
            SqlStr = SqlStr & "," & NewAdd_kcdtb.Cbje    ''成本金额

            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Gh, "'", "''") & "'"   ''工号
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.Jqbh, "'", "''") & "'"    ''机器编号
            SqlStr = SqlStr & ",'" & Replace(NewAdd_kcdtb.PC, "'", "''") & "'"    ''批次

            SqlStr = SqlStr & ")"
            CNmain.RunSql(SqlStr.ToString) ''写入库存动态表

            ' A zero-quantity movement is still logged, but it skips every stock, batch and
            ' counter update below.
            If NewAdd_kcdtb.Sl <> 0 Then
                If KcSL_Chg(NewAdd_kcdtb.Cpbh, NewAdd_kcdtb.Sl, NewAdd_kcdtb.Ck) = False Then  ''产品库存数量变化 
                    Return False
                End If

                ' PC_Chg_Type is passed to PC_Chg_SL together with the production and expiry
                ' dates. It is True for the listed inbound business types. A 转仓单 row sets it only
                ' when its quantity is positive: Sl = 10 gives True, and Sl = -10 gives False.
                Dim PC_Chg_Type As Boolean = False
                Select Case NewAdd_kcdtb.Ywlx
                    Case "采购入库单", "其它入库", "生产入库单", "外加工入库单", "借入", "盘点单"
                        PC_Chg_Type = True
                    Case "转仓单"
                        If NewAdd_kcdtb.Sl > 0 Then
                            PC_Chg_Type = True
                        End If
                    Case Else
                        PC_Chg_Type = False
                End Select

                If PC_Chg_SL(NewAdd_kcdtb.Cpbh, NewAdd_kcdtb.Ck, NewAdd_kcdtb.PC, NewAdd_kcdtb.Sl, NewAdd_kcdtb.Scrq, NewAdd_kcdtb.Dqrq, PC_Chg_Type) = False Then        ''产品批次库存变化       
                    Return False
                End If

                ' Outsourcing documents adjust the product's outsourcing count by Sl and set its
                ' outsourcing flag. Borrow and lend documents pass the counterparty name, unit
                ' price and amount to SpJqs_Chg.
                Select Case NewAdd_kcdtb.Ywlx
                    Case "外加工出库单", "外加工入库单"
                        If SP_Chg_Wjgs(NewAdd_kcdtb.Cpbh, NewAdd_kcdtb.Sl) = False Then '20181121：产品当前外加工数增加
                            Return False
                        End If
                        If SP_Chg_Wjg_Flag(NewAdd_kcdtb.Cpbh, True) = False Then '20181121：更新产品外加工标识
                            Return False
                        End If

                    Case "借入", "借入还回", "借出", "借出还回"
                        If SpJqs_Chg(NewAdd_kcdtb.Cpbh, NewAdd_kcdtb.Dwlx_dwmc, NewAdd_kcdtb.Sl, NewAdd_kcdtb.Dj, NewAdd_kcdtb.Je) = False Then
                            Return False
                        End If
                End Select
            End If

            Return True
        Catch ex As Exception
            MsgBox("库存变更失败，增加库存动态表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Undoes every movement row for one document number and business type. Each row is deleted,
    ''' and its quantity is subtracted from the warehouse, product and batch stock and from the
    ''' type-specific counters. With no matching rows, it returns True.
    ''' </summary>
    Public Function kcdtb_del_And_DecKcSL(ByVal djbh As String, ByVal ywlx As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim N As Integer = -1
        Dim KcSLs() As Decimal = Nothing
        Dim KcPCids() As Integer = Nothing
        Dim KcPCs() As String = Nothing
        Dim Ress() As String = Nothing
        Dim Cpbhs() As String = Nothing
        Dim chengbenjine As Decimal() = Nothing
        Dim chengbenjine_dw As Decimal() = Nothing
        Dim dances() As String = Nothing
        Try
            ' id identifies each row for the later delete. The other columns hold what is needed
            ' to reverse that row's effects.
            SqlStr = "select id,数量,批次,仓库,产品编号,单位名称,单价,金额 from [库存动态表] where [单据编号]='" & Replace(djbh, "'", "''") & "' and [业务类型]='" & Replace(ywlx, "'", "''") & "' "
            CNmain.RunSql(SqlStr.ToString, Dr)

            If Dr.HasRows = False Then Return True

            ' N starts at -1 and each row grows the parallel arrays by one slot, so after k rows N
            ' = k - 1. The later loop 0 To N then visits each row once. chengbenjine holds the
            ' row's 单价, and chengbenjine_dw holds its 金额.
            Do While Dr.Read = True
                N += 1
                ReDim Preserve KcSLs(N)
                KcSLs(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("数量"))

                ReDim Preserve KcPCids(N)
                KcPCids(N) = OC_DbFiledVal_Ret_IntegetVal(Dr("id"))


                ReDim Preserve KcPCs(N)
                KcPCs(N) = OC_DbFiledVal_Ret_StrVal(Dr("批次"))

                ReDim Preserve Ress(N)
                Ress(N) = OC_DbFiledVal_Ret_StrVal(Dr("仓库"))

                ReDim Preserve Cpbhs(N)
                Cpbhs(N) = OC_DbFiledVal_Ret_StrVal(Dr("产品编号"))

                ReDim Preserve chengbenjine(N)
                chengbenjine(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))

                ReDim Preserve chengbenjine_dw(N)
                chengbenjine_dw(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("金额"))

                ReDim Preserve dances(N)
                dances(N) = OC_DbFiledVal_Ret_StrVal(Dr("单位名称"))
            Loop

            ' The reader is closed before any delete or update runs, so the writes below never
            ' overlap an open reader.
            If IsNothing(Dr) = False Then Dr.Close()

            For AA As Integer = 0 To N
                ' The movement row is deleted even when its quantity is 0. Only nonzero rows
                ' change stock, so deleting a row with 数量 8 in warehouse A lowers A's stock by 8.
                CNmain.RunSql("delete * from [库存动态表] where  id=" & KcPCids(AA))

                If KcSLs(AA) <> 0 Then '库存数量和批次数可以为0
                    If KcSL_Chg(Cpbhs(AA), -KcSLs(AA), Ress(AA)) = False Then ''产品库存数量变化
                        Return False
                    End If

                    ' Batch reversal always passes False and empty dates, whatever the business
                    ' type.
                    If PC_Chg_SL(Cpbhs(AA), Ress(AA), KcPCs(AA), -KcSLs(AA), "", "", False) = False Then ''产品批次库存变化       
                        Return False
                    End If

                    ' The counter branches follow the ywlx argument rather than each row's stored
                    ' type. The outsourcing flag set when the row was added is not touched here.
                    Select Case ywlx
                        Case "外加工出库单", "外加工入库单"
                            If SP_Chg_Wjgs(Cpbhs(AA), -KcSLs(AA)) = False Then '20181121：产品当前外加工数增加
                                Return False
                            End If

                        Case "借入", "借入还回", "借出", "借出还回"
                            ' The reversal passes this row's unit price and its negated
                            ' amount.
                            If SpJqs_Chg(Cpbhs(AA), dances(AA), -KcSLs(AA), chengbenjine(AA), -chengbenjine_dw(AA)) = False Then
                                Return False
                            End If
                    End Select


                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox("删除库存动态表失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the customer's remembered price and tax rate for a product. Both outputs are reset
    ''' to 0 first. The result is False only for an empty product code or a read error.
    ''' </summary>
    Public Function Get_kh_dj(ByVal Cpbh As String, ByVal Khbh As String, ByRef retdj As Decimal, ByRef retsuili As Decimal) As Boolean
        If Cpbh = "" Then Return False
        Dim Dr As OleDbDataReader = Nothing
        retdj = 0
        retsuili = 0
        Try
            SqlStr = "select [单价],税率  from [记忆价格] where [产品编号]='" & Replace(Cpbh, "'", "''") & "' and [单位编号]='" & Replace(Khbh, "'", "''") & "' and 单位类型='客户'"
            CNmain.RunSql(SqlStr.ToString, Dr)
            ' With no remembered customer price, it falls back to the product's 销售价 from
            ' Get_Sp_Dj, and the tax rate stays 0.
            If Dr.HasRows = False Then
                retdj = Get_Sp_Dj(Cpbh, "销售价")
            Else
                ' Only the first matching row is read. The query has no ordering, so if several
                ' rows match, which one is read is not fixed.
                Dr.Read()
                retdj = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))
                retsuili = OC_DbFiledVal_Ret_DecimalVal(Dr("税率"))
            End If
            Return True
        Catch ex As Exception
            MsgBox("读取客户记忆单价时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the supplier code, supplier name, price and date from the newest supplier price row
    ''' for the product. It returns False when no such row exists and does not fall back to a
    ''' standard price.
    ''' </summary>
    Public Function Get_sp_lastrq_cg_dwmc_and_dj_rq(ByVal Cpbh As String,
                                                    ByRef Ret_Gysbh As String, ByRef Ret_Gysmc As String,
                                                    ByRef Ret_cg_dj As Decimal,
                                                    ByRef Ret_cg_rq_str As String) As Boolean
        If Cpbh = "" Then Return False
        Dim Dr As OleDbDataReader = Nothing
        Ret_Gysbh = ""
        Ret_Gysmc = ""
        Ret_cg_dj = 0
        Ret_cg_rq_str = ""
        Try
            ' Sorting by 日期 descending puts the latest purchase first. The left join keeps price
            ' rows whose supplier record is missing.
            SqlStr = "select [gys].[供应商编号],[gys].[供应商],[jg].[单价],[jg].[税率],[jg].[数量] as [供应商采购数],[日期] as [最后发生日期],jg.备注 " &
                     "from [记忆价格] as [jg] " &
                     "left join [供应商信息] as [gys] on [jg].[单位编号]=[gys].[供应商编号] " &
                     "where [jg].[单位类型]='供应商' and [jg].[产品编号]='" & Replace(Cpbh, "'", "''") & "'  order by [jg].[日期]  desc"

            CNmain.RunSql(SqlStr.ToString, Dr)
            If Dr.HasRows = False Then
                Return False
            Else
                Dr.Read()
                Ret_Gysbh = OC_DbFiledVal_Ret_StrVal(Dr("供应商编号"))
                Ret_Gysmc = OC_DbFiledVal_Ret_StrVal(Dr("供应商"))

                Ret_cg_dj = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))
                ' The date is returned as text in the OC_format_Date format, not as a Date value.
                Ret_cg_rq_str = OC_DbFiledVal_Ret_DateVal(Dr("最后发生日期")).ToString(OC_format_Date)
            End If
            Return True
        Catch ex As Exception
            MsgBox("读取产品最新的采购信息失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the purchase lookup using customer price rows and the 客户信息 table. It returns False
    ''' when the product has no customer price history.
    ''' </summary>
    Public Function Get_sp_lastrq_sale_dwmc_and_dj_rq(ByVal Cpbh As String,
                                                      ByRef Ret_khbh As String, ByRef Ret_khmc As String,
                                                      ByRef Ret_sale_dj As Decimal,
                                                      ByRef Ret_sale_rq_str As String) As Boolean
        If Cpbh = "" Then Return False
        Dim Dr As OleDbDataReader = Nothing
        Ret_khbh = ""
        Ret_khmc = ""
        Ret_sale_dj = 0
        Ret_sale_rq_str = ""
        Try
            SqlStr = "select [kh].[客户编号],[kh].[客户],[jg].[单价],[jg].[税率],[jg].[数量] as [客户购买数],[日期] as [最后发生日期],jg.备注 " &
                     "from [记忆价格] as [jg] " &
                     "left join [客户信息] as [kh] on [jg].[单位编号]=[kh].[客户编号] " &
                     "where [jg].[单位类型]='客户' and [jg].[产品编号]='" & Replace(Cpbh, "'", "''") & "'  order by [jg].[日期]  desc"

            CNmain.RunSql(SqlStr.ToString, Dr)
            If Dr.HasRows = False Then
                Return False
            Else
                Dr.Read()
                Ret_khbh = OC_DbFiledVal_Ret_StrVal(Dr("客户编号"))
                Ret_khmc = OC_DbFiledVal_Ret_StrVal(Dr("客户"))
                Ret_sale_dj = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))
                ' As in the purchase lookup, only the first and newest row is read, and its date
                ' is formatted with OC_format_Date.
                Ret_sale_rq_str = OC_DbFiledVal_Ret_DateVal(Dr("最后发生日期")).ToString(OC_format_Date)
            End If
            Return True
        Catch ex As Exception
            MsgBox("读取产品最新的销信信息失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Get_kh_dj for suppliers. It reads the remembered supplier price and tax rate, or
    ''' falls back to the product's 进货价 with a tax rate of 0.
    ''' </summary>
    Public Function Get_Gys_dj(ByVal Cpbh As String, ByVal Gysbh As String, ByRef retdj As Decimal, ByRef retsuili As Decimal) As Boolean
        If Cpbh = "" Then Return False
        Dim Dr As OleDbDataReader = Nothing
        retdj = 0
        retsuili = 0
        Try
            SqlStr = "select [单价],税率   from [记忆价格] where [产品编号]='" & Replace(Cpbh, "'", "''") & "' and [单位编号]='" & Replace(Gysbh, "'", "''") & "' and 单位类型='供应商'"
            CNmain.RunSql(SqlStr.ToString, Dr)
            If Dr.HasRows = False Then
                retdj = Get_Sp_Dj(Cpbh, "进货价")
            Else
                ' The first matching row supplies both the price and the tax rate.
                Dr.Read()
                retdj = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))
                retsuili = OC_DbFiledVal_Ret_DecimalVal(Dr("税率"))
            End If
            Return True
        Catch ex As Exception
            MsgBox("读取供应商记忆单价时出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If IsNothing(Dr) = False Then Dr.Close()
        End Try
    End Function


End Class
