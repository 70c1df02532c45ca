' Builds a list of component codes and required quantities for a set of products, and returns it
' as a Class_MyInData whose arrays run from index 0 to IN_Rec_num. In_ZZQD_ALL hands the whole
' calculation to a frmzzyl form and copies that form's grid rows. In_ZZQD_first walks each
' product's direct children, can skip children marked by Get_Sp_ZZ_Flag, and merges repeated codes
' through check_samp. Both paths show a message and return Nothing when no rows result. The
' remaining structures are plain records shared across Class_SP.
Partial Public Class Class_SP
    ''' <summary>
    ''' Accumulator row for In_ZZQD_first: one entry per distinct component code, with its quantity
    ''' summed over all requested products.
    ''' </summary>
    Structure qd_info
        Dim cpbh As String
        Dim zzs As Decimal
    End Structure
    Private Function In_ZZQD_ALL(ByVal CP_Cpbh() As String, CP_SL() As Decimal) As Class_MyInData
        ' Using disposes the form when the function returns, whichever Return is taken; the values
        ' are copied out of the grid before that.
        Using frm_zzlist As New frmzzyl
        ' The checkbox states are set before Cmp_ZZYL is called, so anything that reads them
        ' during that call sees these values.
        frm_zzlist.chkCp_Nokcs.Checked = True
        frm_zzlist.chknokcs.Checked = True
        frm_zzlist.chknoxql.Checked = True
        frm_zzlist.chkDispCPQD.Checked = False
        Dim dt_tmp As New DataTable
        dt_tmp = frm_zzlist.Cmp_ZZYL(CP_Cpbh, CP_SL)
        ' The result is read from the DGVkcyl grid rather than from the returned table, and an
        ' empty grid ends with a message and Nothing.
        If frm_zzlist.DGVkcyl.Rows.Count = 0 Then
            MessageBox.Show("没有读取到材料清单!")
            Return Nothing
        End If
        Dim mydata As New Class_MyInData
        ' IN_Rec_num holds the last index, not the count: 5 grid rows give 4, and init_arr and the
        ' loop then cover indexes 0 to 4.
        mydata.IN_Rec_num = frm_zzlist.DGVkcyl.Rows.Count - 1

        mydata.init_arr(mydata.IN_Rec_num)
        For i = 0 To mydata.IN_Rec_num
            ' Cells are looked up by column name, so renaming the 产品编号 or 本次需求 columns breaks this
            ' copy.
            mydata.IN_spbh(i) = frm_zzlist.DGVkcyl.Rows(i).Cells("产品编号").Value
            mydata.IN_SL(i) = frm_zzlist.DGVkcyl.Rows(i).Cells("本次需求").Value
        Next
        Return mydata
        End Using
    End Function
    ''' <summary>
    ''' When bcp_in_flag is True, children for which Get_Sp_ZZ_Flag is set are kept; when it is
    ''' False they are skipped. CP_SL needs an entry for every index of CP_Cpbh.
    ''' </summary>
    Private Function In_ZZQD_first(ByVal CP_Cpbh() As String, CP_SL() As Decimal, ByVal bcp_in_flag As Boolean) As Class_MyInData
        Dim zzqd() As qd_info = Nothing
        ' Num2 tracks the upper bound of zzqd, and -1 means nothing has been added yet.
        Dim Num2 As Long = -1
        For i = 0 To CP_Cpbh.GetUpperBound(0)
            Dim zzc() As String = Nothing
            Dim kcs() As Decimal = Nothing
            Dim kczy() As Boolean = Nothing
            ' zzc and kcs come back as parallel arrays: a child code and its per-unit quantity at
            ' the same index.
            ZZ_get_zzsp_son(CP_Cpbh(i), zzc, kcs, False, kczy)
            ' A product with no children adds nothing, and the next product is checked.
            If (Not IsNothing(zzc)) And (Not IsNothing(kcs)) Then
                For j = 0 To zzc.GetUpperBound(0)
                    If Not bcp_in_flag Then
                        If Get_Sp_ZZ_Flag(zzc(j)) Then
                            Continue For
                        End If
                    End If
                    ' Repeated codes are merged. For example, product A with quantity 2 needing 3
                    ' of X, and product B with quantity 1 needing 4 of X, leave a single X entry
                    ' of 2*3+1*4 = 10.
                    Dim k As Long = check_samp(zzqd, zzc(j))
                    If k <> -1 Then
                        zzqd(k).zzs = zzqd(k).zzs + kcs(j) * CP_SL(i)
                    Else
                        Num2 = Num2 + 1
                        ' The array grows by one slot for each new code, and Preserve keeps the
                        ' totals already summed.
                        ReDim Preserve zzqd(Num2)
                        zzqd(Num2).cpbh = zzc(j)
                        zzqd(Num2).zzs = kcs(j) * CP_SL(i)
                    End If
                Next
            End If
        Next
        If Num2 = -1 Then
            MessageBox.Show("没有读取到材料清单!")
            Return Nothing
        Else
            Dim mydata As New Class_MyInData
            mydata.init_arr(zzqd.GetUpperBound(0))
            For ii As Integer = 0 To zzqd.GetUpperBound(0)
                mydata.IN_spbh(ii) = zzqd(ii).cpbh
                mydata.IN_SL(ii) = zzqd(ii).zzs
            Next
            ' Set to the upper bound, not the count, to match the convention In_ZZQD_ALL uses.
            mydata.IN_Rec_num = mydata.IN_spbh.GetUpperBound(0)
            Return mydata
        End If
    End Function
    ''' <summary>
    ''' Linear search by exact code equality that returns the first matching index, or -1 when there
    ''' is no match or zzqd is Nothing (before the first entry exists).
    ''' </summary>
    Private Function check_samp(zzqd() As qd_info, ByVal cpbh As String) As Long
        If IsNothing(zzqd) Then Return -1
        For i = 0 To zzqd.GetUpperBound(0)
            If zzqd(i).cpbh = cpbh Then
                Return i
            End If
        Next
        Return -1
    End Function
    Structure _CopyDj
        Dim Cpbh As String
        Dim SL As Decimal
        Dim Dj As Decimal
        Dim SuiLi As Decimal
        Dim Bz As String
    End Structure
    Structure _Cp_KL
        Dim SL As Decimal
        Dim klrq As Integer
    End Structure
    Structure _Doc_Path
        Dim Cpbh As String
        Dim Name As String
        Dim Path As String
    End Structure
    Structure _GxJjDj
        Dim Cpbh As String
        Dim Scgx As String
        Dim Dj As Decimal
        Dim Bz As String
    End Structure
    Structure _XLH
        Dim Spbh As String   '产品编号
        Dim Xlh As String   '序列号
        Dim Djbh As String  '将要进行出入库的单据编号
    End Structure
    Public Structure _Jyjg
        Dim Cpbh As String
        Dim Dwlx As String
        Dim Dwlx_Dwbh As String
        Dim Dj As Decimal
        Dim SuiLi As Decimal
        Dim Sl As Decimal
        Dim Rq_Str As String
        Dim Bz As String
    End Structure
    '库存结构
    Structure _Kcdtb
        Dim Ywlx As String
        Dim Djbh As String
        Dim Dwlx As String
        Dim Dwlx_dwbh As String
        Dim Dwlx_dwmc As String
        Dim Rq As Date
        Dim Ck As String
        Dim Cpbh As String
        Dim Sl As Decimal
        Dim Dj As Decimal
        Dim Je As Decimal
        Dim Cbdj As Decimal
        Dim Cbje As Decimal
        Dim Gh As String
        Dim Jqbh As String
        Dim PC As String
        Dim Scrq As String
        Dim Dqrq As String
    End Structure
    Structure _KcTable
        Dim Cpbh As String
        Dim Ckname As String
        Dim Sl As Decimal
        Dim Bsl As Decimal
        Dim Hjsl As Decimal
    End Structure
    Structure _PcTable
        Dim Cpbh As String
        Dim Ckname As String
        Dim PC As String
        Dim Sl As Decimal
        Dim Scrq_str As String
        Dim Dqrq_str As String
    End Structure
    Structure _SP
        Dim Cpbh As String
        Dim Fzbh1 As String
        Dim Fzbh2 As String
        Dim Cpmc As String
        Dim Cpmc_Py As String
        Dim Ggxh As String
        Dim Lb As String
        Dim Cz As String
        Dim Pp As String
        Dim Cd As String
        Dim Hjh As String
        Dim Cpzt As String
        Dim Dw As String
        Dim Dw2 As String
        Dim Dw2_Hs As Decimal
        Dim Jhj As Decimal
        Dim Xsj As Decimal
        Dim Wjgdj As Decimal
        Dim Cbj As Decimal
        Dim Zhjhj As Decimal
        Dim Dpzl As Decimal
        Dim Kcsl As Decimal
        Dim KcSx As Decimal
        Dim KcXx As Decimal
        Dim Bsl As Decimal
        Dim Xql As Decimal
        Dim Qql As Decimal
        Dim Kll As Decimal
        Dim Zzsp_Flag As Boolean
        Dim Use_Flag As Boolean
        Dim Stop_Flag As Boolean
        Dim Wjg_Flag As Boolean
        Dim Pic_Path_Filename As String
        Dim SPjj As String
        Dim Zhchgsj As String
        Dim Zhjhsj As String
        Dim Creatsj As String
        Dim Qtsx As String
        Dim GYS As String
        Dim wjgs As Decimal
        Dim Bzq As String
        Dim MinCgSL As Decimal
        Dim zjlb As String
        Dim Scrq_str As String
        Dim Dqrq_str As String
        Dim Gy1 As String
        Dim Gy2 As String
        Dim Gy3 As String
        Dim Gy4 As String
        Dim Gy5 As String
    End Structure
    Structure _Zzqd
        Dim Cpbh As String
        Dim ZzCpbh As String
        Dim Sl As Decimal
        Dim Bz As String
        Dim KtyCpbh As String
    End Structure
    '生产工序
    Structure _ScGx
        Dim Cpbh As String
        Dim Name As String
        Dim Bz As String
        Dim Sort As Integer
    End Structure
End Class
