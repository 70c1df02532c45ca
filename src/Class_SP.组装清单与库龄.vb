' Works with product assembly lists over OleDb through the shared CNmain connection. Components of
' an assembled product come from 产品组装表, and the 组装 field of 产品信息 marks which components are
' themselves assembled. Lists are expanded level by level up to a fixed depth. The same code
' counts how many finished units current stock can build, computes a quantity-weighted average
' stock age from 库存动态表, opens product images, and guides the user from a business document to
' importing its assembly list. Every reader is closed in Finally, and errors are shown in a
' MessageBox and returned as Nothing, False or -1.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports System.Data.OleDb

Partial Public Class Class_SP


    ''' <summary>
    ''' Returns the document's product codes followed by the codes from up to five rounds of
    ''' ZZcp_get_bcpANDsl, each round fed only the previous round's output. It stops early when a
    ''' round returns Nothing, and returns Nothing for an empty document or on error.
    ''' </summary>
    Public Function get_all_bcp_from_ywdj(ByVal djbh As String, ByVal ywlx As String) As String()
        Dim Stemp$ = ""
        Dim BK_dr1 As OleDbDataReader = Nothing

        Dim All_cpbh_arr() As String = Nothing
        Dim All_sl_arr() As Decimal = Nothing
        ' Holds the upper index of both arrays, so -1 means empty and the first ReDim Preserve
        ' makes index 0.
        Dim All_cpbh_arr_cnt As Integer = -1

        Try

            '读取业务单据里的所有产品信息
            Stemp = "select 产品编号 from 业务单据明细 where 单据编号='" + Replace(djbh, "'", "''") + "' and 业务类型='" + Replace(ywlx, "'", "''") + "'"
            ' Single quotes are doubled so a code containing an apostrophe stays inside the SQL
            ' literal.
            CNmain.RunSql(Stemp, BK_dr1)
            While BK_dr1.Read
                '1.先把从业务单据里的产品都加入。
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = BK_dr1("产品编号")

                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                ' Each line is given quantity 1 because the 数量 column is not read, and All_sl_arr
                ' itself is never returned.
                All_sl_arr(All_cpbh_arr_cnt) = 1
            End While

            ' An empty document gives Nothing rather than an empty array, so callers must test
            ' IsNothing.
            If All_cpbh_arr_cnt = -1 Then
                Return Nothing
            End If

            '2.循环找出各个产品的子半成品 是否有子半成品，如果有就加入到半成品中

            Dim Temp_Cp_Arr() As String = Nothing
            Dim Temp_sl_arr() As Decimal = Nothing
            ZZcp_get_bcpANDsl(All_cpbh_arr, All_sl_arr, Temp_Cp_Arr, Temp_sl_arr)
            If IsNothing(Temp_Cp_Arr) Then
                Return All_cpbh_arr
            End If

            ' Results are appended without a duplicate check, so a code reached through two
            ' parents appears twice.
            For k As Integer = 0 To Temp_Cp_Arr.GetUpperBound(0)
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = Temp_Cp_Arr(k)
                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                All_sl_arr(All_cpbh_arr_cnt) = 1
            Next


            '3.循环找出各个产品的子半成品 是否有子半成品，如果有就加入到半成品中
            Dim Temp_Cp_Arr2() As String = Nothing
            Dim Temp_sl_arr2() As Decimal = Nothing
            ' Only the previous round's output is passed in, so each level is expanded once
            ' instead of re-expanding the whole list.
            ZZcp_get_bcpANDsl(Temp_Cp_Arr, Temp_sl_arr, Temp_Cp_Arr2, Temp_sl_arr2)
            If IsNothing(Temp_Cp_Arr2) Then
                Return All_cpbh_arr
            End If

            For k As Integer = 0 To Temp_Cp_Arr2.GetUpperBound(0)
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = Temp_Cp_Arr2(k)
                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                All_sl_arr(All_cpbh_arr_cnt) = 1
            Next

            ' The two buffer pairs alternate between input and output. Clearing the pair about to
            ' receive output keeps the IsNothing check below from seeing the codes of an earlier
            ' level.
            Temp_Cp_Arr = Nothing
            Temp_sl_arr = Nothing
            ZZcp_get_bcpANDsl(Temp_Cp_Arr2, Temp_sl_arr2, Temp_Cp_Arr, Temp_sl_arr)
            If IsNothing(Temp_Cp_Arr) Then
                Return All_cpbh_arr
            End If

            For k As Integer = 0 To Temp_Cp_Arr.GetUpperBound(0)
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = Temp_Cp_Arr(k)
                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                All_sl_arr(All_cpbh_arr_cnt) = 1
            Next

            Temp_Cp_Arr2 = Nothing
            Temp_sl_arr2 = Nothing
            ZZcp_get_bcpANDsl(Temp_Cp_Arr, Temp_sl_arr, Temp_Cp_Arr2, Temp_sl_arr2)
            If IsNothing(Temp_Cp_Arr2) Then
                Return All_cpbh_arr
            End If

            For k As Integer = 0 To Temp_Cp_Arr2.GetUpperBound(0)
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = Temp_Cp_Arr2(k)
                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                All_sl_arr(All_cpbh_arr_cnt) = 1
            Next


            Temp_Cp_Arr = Nothing
            Temp_sl_arr = Nothing
            ' This is the fifth and last round; any deeper level is not collected.
            ZZcp_get_bcpANDsl(Temp_Cp_Arr2, Temp_sl_arr2, Temp_Cp_Arr, Temp_sl_arr)
            If IsNothing(Temp_Cp_Arr) Then
                Return All_cpbh_arr
            End If

            For k As Integer = 0 To Temp_Cp_Arr.GetUpperBound(0)
                All_cpbh_arr_cnt += 1
                ReDim Preserve All_cpbh_arr(All_cpbh_arr_cnt)
                All_cpbh_arr(All_cpbh_arr_cnt) = Temp_Cp_Arr(k)
                ReDim Preserve All_sl_arr(All_cpbh_arr_cnt)
                All_sl_arr(All_cpbh_arr_cnt) = 1
            Next

            Return All_cpbh_arr
        Catch ex As Exception
            MessageBox.Show("获取产品的所有半成品清单失败!" & vbCrLf & ex.Message)
            Return Nothing
        Finally
            If IsNothing(BK_dr1) = False Then
                BK_dr1.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Reports whether a product's 组装 field is set. An unknown code or any error gives False, so a
    ''' failed lookup reads the same as "not assembled".
    ''' </summary>
    Private Function check_cpbh_have_zz_flag(ByVal cpbh As String) As Boolean
        Dim Dr1 As OleDbDataReader = Nothing
        Try
            Dim SqlStr = "select 组装  from [产品信息] where 产品编号='" + Replace(cpbh, "'", "''") + "'"
            CNmain.RunSql(SqlStr, Dr1)
            If Dr1.HasRows = False Then
                Return False
            End If

            Dr1.Read()

            Return OC_DbFiledVal_Ret_BooleanVal(Dr1("组装"))

        Catch ex As Exception
            MessageBox.Show("检查产品信息里的 组装 失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(Dr1) = False Then
                Dr1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Collects components flagged as assembled beneath the given codes. cmp_level 1 returns only
    ''' the direct level, and any other value runs up to five rounds. Input codes appear in the
    ''' result only if they are also someone's component.
    ''' </summary>
    Public Function ZZcp_check_son_have_cbp(ByVal spbh() As String, ByVal cmp_level As Integer) As String()
        Dim TempSp_All_Sons() As String = Nothing

        TempSp_All_Sons = ZZcp_check_son_have_cbp_proc(spbh)
        If IsNothing(TempSp_All_Sons) Then
            Return Nothing
        End If

        If cmp_level = 1 Then
            Return TempSp_All_Sons
        End If

        Dim Temp_all_sons2() As String = Nothing
        Temp_all_sons2 = ZZcp_check_son_have_cbp_proc(TempSp_All_Sons)
        If IsNothing(Temp_all_sons2) Then
            Return TempSp_All_Sons
        End If


        Dim All_Sons() As String = Nothing
        Dim All_sons_cnt As Integer = -1
        Dim Temp_all_sons3() As String = Nothing
        Dim Temp_all_sons4() As String = Nothing
        Dim Temp_all_sons5() As String = Nothing

        ' ReDim Preserve allocates a new array, so growing All_Sons leaves TempSp_All_Sons
        ' untouched.
        All_Sons = TempSp_All_Sons
        All_sons_cnt = All_Sons.GetUpperBound(0)

        For k As Integer = 0 To Temp_all_sons2.GetUpperBound(0)
            If Check_arr_samp_strval(All_Sons, Temp_all_sons2(k)) = False Then
                All_sons_cnt += 1
                ReDim Preserve All_Sons(All_sons_cnt)
                All_Sons(All_sons_cnt) = Temp_all_sons2(k)
            End If
        Next

        ' Later rounds are fed the whole accumulated list, not just the new level, and the
        ' duplicate check keeps only new codes. Example: A→B→C, both assembled: round 1 gives {B},
        ' round 2 adds C, and round 3 on {B,C} finds C again and skips it.
        Temp_all_sons3 = ZZcp_check_son_have_cbp_proc(All_Sons)
        If IsNothing(Temp_all_sons3) Then
            Return All_Sons
        End If

        For k As Integer = 0 To Temp_all_sons3.GetUpperBound(0)
            If Check_arr_samp_strval(All_Sons, Temp_all_sons3(k)) = False Then
                All_sons_cnt += 1
                ReDim Preserve All_Sons(All_sons_cnt)
                All_Sons(All_sons_cnt) = Temp_all_sons3(k)
            End If
        Next

        Temp_all_sons4 = ZZcp_check_son_have_cbp_proc(All_Sons)
        If IsNothing(Temp_all_sons4) Then
            Return All_Sons
        End If

        For k As Integer = 0 To Temp_all_sons4.GetUpperBound(0)
            If Check_arr_samp_strval(All_Sons, Temp_all_sons4(k)) = False Then
                All_sons_cnt += 1
                ReDim Preserve All_Sons(All_sons_cnt)
                All_Sons(All_sons_cnt) = Temp_all_sons4(k)
            End If
        Next

        ' Fifth and last call; levels beyond this are not reached.
        Temp_all_sons5 = ZZcp_check_son_have_cbp_proc(All_Sons)
        If IsNothing(Temp_all_sons5) Then
            Return All_Sons
        End If

        For k As Integer = 0 To Temp_all_sons5.GetUpperBound(0)
            If Check_arr_samp_strval(All_Sons, Temp_all_sons5(k)) = False Then
                All_sons_cnt += 1
                ReDim Preserve All_Sons(All_sons_cnt)
                All_Sons(All_sons_cnt) = Temp_all_sons5(k)
            End If
        Next

        Return All_Sons
    End Function

    ''' <summary>
    ''' Queries each input code's components with the flag check on and keeps only those flagged as
    ''' assembled, deduplicated across all inputs. spbh must be an array, since GetUpperBound is
    ''' called on it; the result is Nothing when nothing qualifies.
    ''' </summary>
    Private Function ZZcp_check_son_have_cbp_proc(ByVal spbh() As String) As String()
        Dim All_Sons() As String = Nothing
        Dim All_sons_cnt As Integer = -1

        For k As Integer = 0 To spbh.GetUpperBound(0)
            Dim Temp_Zz_Sons() As String = Nothing
            Dim Temp_zz_cls() As Decimal = Nothing
            Dim son_zzcp_flag() As Boolean = Nothing
            ZZ_get_zzsp_son(spbh(k), Temp_Zz_Sons, Temp_zz_cls, True, son_zzcp_flag)
            If Not IsNothing(Temp_Zz_Sons) Then
                For j As Integer = 0 To Temp_Zz_Sons.GetUpperBound(0)
                    ' son_zzcp_flag is index-aligned with Temp_Zz_Sons because ZZ_get_zzsp_son
                    ' grows both in the same loop step.
                    If son_zzcp_flag(j) = True Then
                        If Check_arr_samp_strval(All_Sons, Temp_Zz_Sons(j)) = False Then
                            All_sons_cnt += 1
                            ReDim Preserve All_Sons(All_sons_cnt)
                            All_Sons(All_sons_cnt) = Temp_Zz_Sons(j)
                        End If
                    End If
                Next
            End If

        Next

        Return All_Sons

    End Function

    ''' <summary>
    ''' Fills three parallel ByRef arrays: component code, 组装数量 per unit, and an optional assembled
    ''' flag. When the product has no rows, all three are Nothing.
    ''' </summary>
    Public Sub ZZ_get_zzsp_son(ByVal spbh As String, ByRef son() As String, ByRef son_dzs() As Decimal, ByVal check_zzcp_flag As Boolean, ByRef son_zzcp_flag() As Boolean)

        Dim Dr1 As OleDbDataReader = Nothing

        ' Outputs are cleared first so an early exit or an exception never hands back the caller's
        ' previous arrays.
        son = Nothing
        son_dzs = Nothing
        son_zzcp_flag = Nothing

        Try
            ' Output order follows the id column of 产品组装表.
            Dim SqlStr = "select 组装产品编号,组装数量  from [产品组装表] where 产品编号='" + Replace(spbh, "'", "''") + "'" + " order by id"
            CNmain.RunSql(SqlStr, Dr1)
            If Dr1.HasRows = False Then
                son = Nothing
                son_dzs = Nothing
                son_zzcp_flag = Nothing
                Exit Sub
            End If

            Dim son_cnt As Integer = -1

            ' All three arrays are extended together, keeping index k in each one for the same
            ' component row.
            Do While Dr1.Read
                son_cnt += 1
                ReDim Preserve son(son_cnt)
                ReDim Preserve son_dzs(son_cnt)
                ReDim Preserve son_zzcp_flag(son_cnt)

                son(son_cnt) = Dr1("组装产品编号")

                son_dzs(son_cnt) = Dr1("组装数量")

                If check_zzcp_flag = True Then
                    ' Each flagged row costs one more query through check_cpbh_have_zz_flag, run
                    ' while Dr1 is still open.
                    son_zzcp_flag(son_cnt) = check_cpbh_have_zz_flag(son(son_cnt))
                Else
                    son_zzcp_flag(son_cnt) = False
                End If
            Loop

        Catch ex As Exception
            ' After an error the arrays keep whatever rows were read before it.
            MessageBox.Show("读取产品组装清单失败！" & vbCrLf & ex.Message)
        Finally
            If IsNothing(Dr1) = False Then
                Dr1.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Finds how many finished units the chosen warehouses' component stock can build (the smallest
    ''' per-component limit) and shows each component's usage in a non-modal report. It returns True
    ''' once shown and False on cancel, no list or error.
    ''' </summary>
    Public Function CMP_CP_KCSL_Allow_ZZSL(ByVal Cpbh As String) As Boolean
        Dim Dr1 As OleDbDataReader = Nothing
        Try


            Dim SqlStr$ = ""

            Dim select_ck_list$
            Dim temp_str$ = ""
            ' An empty code makes the user pick a product, and declining either prompt returns
            ' False.
            If Cpbh = "" Then
                If MessageBox.Show("1.选择需要核算的成品:", "计算成品最多可组装", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                    Return False
                End If

                Dim select_cp = Select_cpbh("单选", "")
                If IsNothing(select_cp) Then
                    Return False
                End If

                Cpbh = select_cp(0)
            End If

            select_ck_list = ""
            ' If the warehouse dialog is not confirmed, select_ck_list stays empty and all
            ' warehouses are used.
            Dim Frm As New frmselect_ck("2.选择配件所在的仓库:", "所有仓库")

            If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                select_ck_list = Frm.UC_Select_Ck1.Get_Select_Ck_To_Str
            End If
            ' For all warehouses stock comes from 产品信息.数量; otherwise it is summed from 仓库 per
            ' product, with select_ck_list inserted verbatim into the IN list.
            If select_ck_list = "" Or select_ck_list = "所有仓库" Then
                temp_str = "select 产品编号 as 组装产品编号, 数量 as 库存数 from 产品信息"
            Else
                temp_str = "select 产品编号 as 组装产品编号, sum(数量) as 库存数 from 仓库 where 仓库 in (" + select_ck_list + ") " + " group by 产品编号"
            End If

            ' The left join keeps components that have no stock row, leaving their 库存数 null.
            SqlStr = "select 产品组装表.组装产品编号,组装数量,kc.库存数" + _
                    " from 产品组装表 left join (" + temp_str + ") as kc on 产品组装表.组装产品编号=kc.组装产品编号" + _
                    " where 产品编号='" + Replace(Cpbh, "'", "''") + "'"

            ' Adds name, spec and unit from 产品信息 and renames 组装数量 to 组装率 for the report.
            SqlStr = "select 组装产品编号,产品名称,规格型号,单位,组装数量 as 组装率,库存数 from (" + SqlStr + ") as zz left join 产品信息 as cp on zz.组装产品编号=cp.产品编号"

            If IsNothing(Dr1) = False Then
                Dr1.Close()
            End If
            CNmain.RunSql(SqlStr, Dr1)

            If Dr1.HasRows = False Then
                MessageBox.Show("产品没有组装清单!")
                Return False
            End If

            ' Dt is a class field, so each call replaces the table left by the previous one.
            Dt = New DataTable
            Dt.Load(Dr1)


            Dt.Columns.Add("组装用数量", GetType(Long))

            ' Starts far above any realistic count, and HasRows guarantees at least one row to
            ' lower it. Example: rate 2 with stock 7 gives Int(3.5)=3; rate 1 with stock 5 gives
            ' 5; the minimum is 3.
            Dim zz_min As Decimal = 100000000

            For k As Integer = 0 To Dt.Rows.Count - 1
                Dim temp_cpbh As String = Dt.Rows(k)("组装产品编号")
                Dim temp_ZZL As Decimal = Dt.Rows(k)("组装率")
                Dim temp_kcsl As Decimal = OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(k)("库存数"))
                Dim max_zz_sl As Long = 0
                ' Zero or negative stock limits that component to 0, which forces the overall
                ' result to 0.
                If temp_kcsl <= 0 Then
                    max_zz_sl = 0
                Else
                    ' A zero rate is treated as one unit per product, which avoids dividing by
                    ' zero.
                    If temp_ZZL = 0 Then '如果是0，请更正过来
                        max_zz_sl = Int(temp_kcsl)
                    Else
                        max_zz_sl = Int(temp_kcsl / temp_ZZL)
                    End If
                End If

                If max_zz_sl < zz_min Then
                    zz_min = max_zz_sl

                End If
            Next


            For k As Integer = 0 To Dt.Rows.Count - 1
                ' Quantity of each component consumed to build zz_min units; in the example above,
                ' 3×2=6.
                Dt.Rows(k)("组装用数量") = zz_min * Dt.Rows(k)("组装率")
            Next

            '获取产品信息
            Dim mc As String = "", ggxh As String = "", dw As String = ""

            Get_Sp_mc_ggxh_dw(Cpbh, mc, ggxh, dw)

            Dim frm2 As New frmFrom_Report
            frm2.Text = "计算材料当前库存可组装出的成品数"
            frm2.LBmain.Text = frm2.Text
            frm2.LB1.Text = "成品:" + Cpbh + " , 名称=" + mc + "  , 最多可组装出的数量:" + zz_min.ToString(OC_format_Num) + " " + dw
            frm2.lb2.Text = "材料清单及所需的数量:"
            frm2.WindowState = FormWindowState.Maximized
            frm2.Show()

            Dim DT_DGV As New Class_SQLRD_DT_DGV
            DT_DGV.T_Dt = Dt
            DT_DGV.T_Dgv = frm2.DGV
            DT_DGV.T_Sumcol_Text = ""
            DT_DGV.T_Sumcol_hjcols = New String() {}
            DT_DGV.T_Add_NO = True
            DT_DGV.T_RowHeadersVisible = True
            DT_DGV.T_table_Name = ""
            DT_DGV.OC_Dt_To_Dgv()

            Return True

        Catch ex As Exception
            MessageBox.Show("计算组装数失败!" + vbCrLf + ex.Message)
            Return False
        Finally
            If IsNothing(Dr1) = False Then
                Dr1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns average stock age in days, rounded to one decimal. Current stock is matched against
    ''' the newest positive receipts, on the view that older units left first. It returns 0 when
    ''' there is no stock and -1 on error.
    ''' </summary>
    Public Function Get_Sp_KL(ByVal Cpbh As String) As Decimal
        Dim Dr3 As OleDbDataReader = Nothing
        Dim kcsl As Decimal = 0

        Dim kl_info() As _Cp_KL = Nothing
        '循环库存动态表，数量从库存到0，根据日期，循环减，最后得到，每个配件的库龄，及数量, 算出平均库龄
        Dim Sum_kl_kcsl As Decimal = 0
        Dim kl_info_index As Integer = -1

        Try
            '读出此零件的库存数
            kcsl = Get_SP_KCSL(Cpbh, "", 2)
            ' No or negative stock returns 0, the same value as stock received today.
            If kcsl <= 0 Then
                Return 0
            End If

            '读出此零件现所有入库，有库存的入库单号，数量
            SqlStr = "select 数量,日期 from 库存动态表 where 产品编号='" + Replace(Cpbh, "'", "''") + "' and 数量>0 order by 日期 desc "
            CNmain.RunSql(SqlStr, Dr3)
            Dim Temp_dcl As Decimal
            Dim Temp_Rq As Date

            While Dr3.Read
                ' Stops once receipts already account for the whole stock quantity.
                If Sum_kl_kcsl >= kcsl Then
                    Exit While '库龄数量超过上限，
                End If
                Temp_dcl = OC_DbFiledVal_Ret_DecimalVal(Dr3("数量"))
                Temp_Rq = OC_DbFiledVal_Ret_DateVal(Dr3("日期"))

                ' A receipt that fits is taken whole; otherwise only the remainder up to kcsl is
                ' taken. Example: stock 10, receipts 6 (5 days old) then 8 (20 days old) give
                ' slices 6@5 and 4@20.
                If Sum_kl_kcsl + Temp_dcl <= kcsl Then
                    kl_info_index += 1
                    ReDim Preserve kl_info(kl_info_index)
                    kl_info(kl_info_index).SL = Temp_dcl
                    kl_info(kl_info_index).klrq = DateDiff(DateInterval.Day, Temp_Rq, Now)
                    Sum_kl_kcsl = Sum_kl_kcsl + Temp_dcl

                Else
                    kl_info_index += 1
                    ReDim Preserve kl_info(kl_info_index)
                    kl_info(kl_info_index).SL = kcsl - Sum_kl_kcsl
                    kl_info(kl_info_index).klrq = DateDiff(DateInterval.Day, Temp_Rq, Now)
                    Sum_kl_kcsl = kcsl
                End If
            End While

            '计算平均库龄:
            Dim Sum_cpkl As Decimal = 0

            For i As Integer = 0 To kl_info_index
                ' Each slice is weighted by its share of kcsl: 6/10×5 + 4/10×20 = 11.0. If
                ' receipts total less than kcsl, the uncovered part adds 0 days.
                Sum_cpkl = Sum_cpkl + (kl_info(i).SL / kcsl) * kl_info(i).klrq
            Next
            Sum_cpkl = Math.Round(Sum_cpkl, 1)
            Return Sum_cpkl

        Catch ex As Exception
            MessageBox.Show("计算产品库龄失败!" + vbCrLf + ex.Message)
            Return -1
        Finally
            If IsNothing(Dr3) = False Then
                Dr3.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads 产品编号 from the current row and passes it to the string overload. It exits silently when
    ''' there is no current row, no data source, no such column or an empty code.
    ''' </summary>
    Public Sub lookdocpic(ByVal DGV As System.Windows.Forms.DataGridView, ByVal prompt_flag As Boolean)
        If IsNothing(DGV.CurrentRow) = True Then
            Exit Sub
        End If

        If DGV.DataSource Is Nothing Then
            Exit Sub
        End If

        If Check_DGV_ColName_Exist_Flag(DGV, "产品编号") = False Then
            Exit Sub
        End If

        Dim Cpbh = OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("产品编号").Value.ToString)

        If Cpbh = "" Then
            Exit Sub
        End If
        lookdocpic(Cpbh, prompt_flag)
    End Sub

    ''' <summary>
    ''' Builds a new UC_imglist on every call and initialises it with the code under the 商品
    ''' category.
    ''' </summary>
    Public Sub lookdocpic(ByVal cpbh As String, ByVal prompt_flag As Boolean)
        Dim uc As New UC_imglist
        uc.init(cpbh.ToString, "商品")
        uc.look(cpbh, 0, prompt_flag)
    End Sub


    ''' <summary>
    ''' Loads a document through Class_MyInData and lets the user pick lines, then expands them with
    ''' ZZcp_get_bcpANDsl. frm3.select_val decides the step: 0 repeats the pick on the expanded
    ''' list; 1 and 3 call In_ZZQD_first with True or False; 2 calls In_ZZQD_ALL; anything else
    ''' returns Nothing.
    ''' </summary>
    Public Function from_ywdj_get_in_zzqd(ByVal rec_ywlx As String, ByVal ywlx As String, ByVal djbh As String) As Class_MyInData
        '1.首先打开一个选择业务单据的页面，让用户选择一个业务单据
        Dim InD As New Class_MyInData
        If InD.InData_From_Djbh(rec_ywlx, ywlx, djbh) = False Then
            Return Nothing
        End If

        ' The type and number actually loaded replace the parameters passed in.
        ywlx = InD.IN_Read_ywlx
        djbh = InD.IN_Ret_Djbh

        If djbh = "" Or ywlx = "" Then
            MessageBox.Show("请先选择要导入的单据编号! ")
            Return Nothing
        End If

        '2.当选择了一个业务单据后，如果再点击此按钮，则必需弹出一个页面，将业务单据传进来的产品列表显示出来，让用户选择 ，用户所选择的项目，一定要是传进来的单据编号传的所有产品中的一部分
        '如果用户想要传进来的所有单据中的产品清单，则见3
        Dim Parr_sel_cpbh$() = Nothing
        Dim Parr_sel_sl() As Decimal = Nothing

        Dim Parr_zz_cpbh$() = Nothing
        Dim Parr_zz_sl() As Decimal = Nothing


        Dim Sp As New Class_SP


        Dim first_flag As Boolean = True
AA1:
        '3.查看业务单据里有哪些产品信息
        Dim frm As New frmselect_dgv_mult_select
        ' The first pass lists the document's lines. After choice 0 it lists the previous
        ' expansion instead, so the user can descend one level per pass.
        If first_flag = True Then
            frm.load_cpbh_and_sl(InD.IN_spbh, InD.IN_SL)
        Else
            frm.load_cpbh_and_sl(Parr_zz_cpbh, Parr_zz_sl)
        End If

        first_flag = False

        If frm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return Nothing
        End If

        Parr_sel_cpbh = frm.Select_Cpbh
        Parr_sel_sl = frm.Select_SL

        Sp.ZZcp_get_bcpANDsl(Parr_sel_cpbh, Parr_sel_sl, Parr_zz_cpbh, Parr_zz_sl)

        Dim frm3 As New frmyw_llckd_select_scrwd_in

        ' With nothing to expand, only btnall stays visible and its caption is changed.
        If IsNothing(Parr_zz_cpbh) Then
            frm3.btnall.Text = "1、导入：选中产品的组装清单"
            frm3.btnselect.Visible = False
            frm3.btnfirst_have_bcp.Visible = False
            frm3.btnfirst_no_bcp.Visible = False
        End If

        frm3.ShowDialog()

        ' Jumping back rebuilds the selection form; first_flag is already False, so the expanded
        ' list is shown.
        If frm3.select_val = 0 Then
            GoTo AA1
        End If

        If frm3.select_val = 1 Then
            Return In_ZZQD_first(Parr_sel_cpbh, Parr_sel_sl, True)
        End If

        If frm3.select_val = 2 Then
            Return In_ZZQD_ALL(Parr_sel_cpbh, Parr_sel_sl)
        End If

        If frm3.select_val = 3 Then
            Return In_ZZQD_first(Parr_sel_cpbh, Parr_sel_sl, False)
        End If
        Return Nothing

    End Function

End Class
