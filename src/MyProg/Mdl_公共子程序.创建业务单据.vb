' Turns rows picked from customer orders into business-document entry forms, one form per
' supplier. Cread_YwDj takes seven index-aligned arrays (product, quantity, price, supplier, order
' number, date, remark) and sorts them by supplier. It then cuts them into runs of equal supplier
' and hands each run to one of the private Creat_ builders, chosen by the document-type string.
' Each builder packs its run into a Class_MyInData, opens the matching form, sets supplier and
' remark, and passes the rows to the form's 导入增加行. Get_jjgz_dj_From_scgxANDcpbh stands apart: it
' reads one product's unit price for one production process from the database.
Option Strict Off
Option Explicit On
Imports System.Net.Mail

Namespace MyProg
Partial Module Mdl_公共子程序

    '由客户订单创建业务单据调用
    Public Function Cread_YwDj(ByVal Cread_Ywdj_Type As String, ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Gys() As String, _
                            ByVal ddbh() As String, ByVal Jhrq() As Date, ByVal Djbz() As String) As Boolean

        '检查参数有效性，参数传错
        If IsNothing(Cpbh) Then
            ' Only a Nothing product array is rejected here. The other arrays are read at the same
            ' positions as Cpbh, up to Cpbh's upper bound, so each must be at least as long as
            ' Cpbh.
            Return False
        End If

        '按供应商排序
        Dim CpbhTemp As String = ""
        Dim GysTemp As String = ""
        Dim ddbhTemp As String = ""
        Dim JhrqTemp As Date = Now()
        Dim djbzTemp As String = ""
        Dim SlTemp As Decimal = 0
        Dim DjTemp As Decimal = 0
        ' Exchange sort on the supplier string: after pass i, position i holds the smallest
        ' remaining supplier. Rows with equal suppliers can change order. For example, suppliers
        ' {"B","B","A"} from rows r0, r1, r2 end as A, B(r1), B(r0), because pass 0 skips the
        ' equal r1 and swaps r0 with r2.
        For i = 0 To Cpbh.GetUpperBound(0) - 1
            For j = i + 1 To Cpbh.GetUpperBound(0)
                If Gys(i) > Gys(j) Then
                    '供应商
                    djbzTemp = Djbz(i)
                    GysTemp = Gys(i)
                    CpbhTemp = Cpbh(i)
                    ddbhTemp = ddbh(i)
                    JhrqTemp = Jhrq(i)
                    DjTemp = Dj(i)
                    SlTemp = SL(i)
                    Djbz(i) = Djbz(j)
                    Gys(i) = Gys(j)
                    Cpbh(i) = Cpbh(j)
                    ddbh(i) = ddbh(j)
                    Jhrq(i) = Jhrq(j)
                    Dj(i) = Dj(j)
                    SL(i) = SL(j)
                    Djbz(j) = djbzTemp
                    Gys(j) = GysTemp
                    Cpbh(j) = CpbhTemp
                    ddbh(j) = ddbhTemp
                    Jhrq(j) = JhrqTemp
                    Dj(j) = DjTemp
                    SL(j) = SlTemp
                End If
            Next
        Next

        '按供应商创建到货单等
        Dim Cpbh1() As String = Nothing
        Dim ddbh1() As String = Nothing
        Dim Jhrq1() As Date = Nothing
        Dim SL1() As Decimal = Nothing
        Dim Dj1() As Decimal = Nothing
        Dim djbz1() As String = Nothing
        Dim Gys1() As String = Nothing
        Dim Index As Integer = -1
        ' The run is seeded from the first sorted row. djbzTemp changes only when the supplier
        ' changes, so a whole run uses the remark of its first row.
        GysTemp = Gys(0)
        djbzTemp = Djbz(0)
        For i = 0 To Cpbh.GetUpperBound(0)
            '得到子订单明细
            If GysTemp = Gys(i) Then
                Index = Index + 1
                ' ReDim Preserve grows each run array by one element and keeps the rows already
                ' gathered.
                ReDim Preserve Cpbh1(Index)
                ReDim Preserve ddbh1(Index)
                ReDim Preserve Jhrq1(Index)
                ReDim Preserve SL1(Index)
                ReDim Preserve Dj1(Index)
                ReDim Preserve Gys1(Index)
                ReDim Preserve djbz1(Index)
                Cpbh1(Index) = Cpbh(i)
                ddbh1(Index) = ddbh(i)
                Jhrq1(Index) = Jhrq(i)
                SL1(Index) = SL(i)
                Dj1(Index) = Dj(i)
                Gys1(Index) = Gys(i)
                djbz1(Index) = Djbz(i)
            Else
                '创建订单、根据传入的业务流程
                '创建单据
                Select Case Cread_Ywdj_Type

                    ' The type string must match one of these literals exactly. Any other value
                    ' creates nothing, yet the function still returns True. Builder results are
                    ' discarded, so a failed form does not stop later suppliers. This same list is
                    ' repeated in the final flush below, and both must be changed together.
                    Case "采购订单"
                        Creat_Cgdd(Cpbh1, SL1, Dj1, GysTemp, djbzTemp)

                    Case "采购到货单"
                        Creat_Cgdhd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                    Case "采购验收"
                        Creat_Cgysd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                    Case "采购入库单"
                        Creat_Cgrkd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, djbzTemp)

                    Case "外加工验收单"
                        Creat_wjgysd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                    Case "外加工入库单"
                        Creat_wjgrkd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, djbzTemp)

                    ' Production builders receive no supplier, order numbers or dates.
                    Case "生产验收单"
                        Creat_scrkysd(Cpbh1, SL1, Dj1, djbzTemp)

                    Case "生产入库单"
                        Creat_scrkd(Cpbh1, SL1, Dj1, djbzTemp)


                End Select
                ' The new supplier and remark are taken before reseeding, so the next flush is
                ' labelled with the new run.
                GysTemp = Gys(i)
                djbzTemp = Djbz(i)
                '从第一行开始
                Index = 0
                ' ReDim Preserve to Index 0 shrinks each run array to one element, dropping the
                ' rows just sent; the current row becomes the first row of the new run.
                ReDim Preserve Cpbh1(Index)
                ReDim Preserve ddbh1(Index)
                ReDim Preserve Jhrq1(Index)
                ReDim Preserve SL1(Index)
                ReDim Preserve Dj1(Index)
                ReDim Preserve Gys1(Index)
                ReDim Preserve djbz1(Index)
                Cpbh1(Index) = Cpbh(i)
                ddbh1(Index) = ddbh(i)
                Jhrq1(Index) = Jhrq(i)
                SL1(Index) = SL(i)
                Dj1(Index) = Dj(i)
                Gys1(Index) = Gys(i)
                djbz1(Index) = Djbz(i)
            End If
        Next
        ' The loop flushes only when the supplier changes, so the last run is always still pending
        ' here.
        If Index > -1 Then
            '创建订单、根据传入的业务流程
            '创建单据
            Select Case Cread_Ywdj_Type
                Case "采购订单"
                    Creat_Cgdd(Cpbh1, SL1, Dj1, GysTemp, djbzTemp)

                Case "采购到货单"
                    Creat_Cgdhd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                Case "采购验收"
                    Creat_Cgysd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                Case "采购入库单"
                    Creat_Cgrkd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, djbzTemp)

                Case "外加工验收单"
                    Creat_wjgysd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, Jhrq1, djbzTemp)

                Case "外加工入库单"
                    Creat_wjgrkd(Cpbh1, SL1, Dj1, ddbh1, GysTemp, djbzTemp)

                Case "生产验收单"
                    Creat_scrkysd(Cpbh1, SL1, Dj1, djbzTemp)

                Case "生产入库单"
                    Creat_scrkd(Cpbh1, SL1, Dj1, djbzTemp)

            End Select
        End If
        ' True only means Cpbh was not Nothing; it does not report whether any form opened.
        Return True
    End Function

    '创建生产入库验收单
    Private Function Creat_scrkysd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal InDjbz As String) As Frmyw_scrkys
        ' Packs the run with 生产到货单 as source type and no source document number or order numbers,
        ' then opens the production receipt inspection form.
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            MyInData.IN_Read_ywlx = "生产到货单"
            MyInData.IN_Ret_Djbh = ""
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Nothing
            ' IN_Rec_num gets the upper bound, i.e. the last index, not the count: a three-row run
            ' gives 2. The other builders do the same.
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                ' Every row's IN_ZK and IN_SuiLi receive the same fixed value -987654321 before
                ' the data reaches the form; all builders here do this.
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
            Next
            ' The form is shown before its remark is set and its rows are imported.
            Dim NewDj As New Frmyw_scrkys(True)
            NewDj.Show()
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            ' The exception is reported and swallowed; the caller receives Nothing.
            MessageBox.Show("生成生产入库单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    '创建生产入库单
    Private Function Creat_scrkd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal InDjbz As String) As Frmyw_scrkd
        Try
            Dim MyInData As New Class_MyInData
            ' Same packing as Creat_scrkysd, but the source type is 生产验收单.
            MyInData.IN_Read_ywlx = "生产验收单"
            MyInData.IN_Ret_Djbh = ""
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Nothing
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
            Next
            Dim NewDj As New Frmyw_scrkd(True)
            NewDj.Show()
            ' Dj_TH_Flag is cleared before the rows are imported.
            NewDj.Dj_TH_Flag = False
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成生产入库单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function
    '创建采购入库单
    Private Function Creat_Cgrkd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Ddbh() As String, _
                                 ByVal InGys As String, ByVal InDjbz As String) As Frmyw_cgrkd
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            MyInData.IN_Read_ywlx = "采购订单"
            ' Only the first row's order number becomes IN_Ret_Djbh, while IN_DDbh still carries
            ' every row's order number.
            MyInData.IN_Ret_Djbh = Ddbh(0)
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Ddbh
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
            Next
            Dim NewDj As New Frmyw_cgrkd(True)
            NewDj.Show()
            NewDj.Dj_TH_Flag = False
            ' An empty supplier leaves the form's supplier control as it opened. Otherwise the
            ' supplier value is passed through Class_GYS.Get_Gys_BH, and the result goes to
            ' Uc_Gys1.SetBh.
            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成采购入库单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    '创建外加工入库单
    Private Function Creat_wjgrkd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Ddbh() As String, _
                                  ByVal InGys As String, ByVal InDjbz As String) As frmyw_wjgrkd
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            ' Mirrors Creat_Cgrkd step for step, but with 外加工验收单 as the source type.
            MyInData.IN_Read_ywlx = "外加工验收单"
            MyInData.IN_Ret_Djbh = Ddbh(0)
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Ddbh
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
            Next
            Dim NewDj As New Frmyw_wjgrkd(True)
            NewDj.Show()
            NewDj.Dj_TH_Flag = False
            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成外加工入库单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function


    '创建采购订单
    Private Function Creat_Cgdd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal InGys As String, ByVal InDjbz As String) As Frmyw_cgdd
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            ' Unlike the other builders, no source type, source document number or order numbers
            ' are set; only products, quantities and prices are passed.
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
            Next
            Dim NewDj As New Frmyw_cgdd(True)
            NewDj.Show()
            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成采购订单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    '创建采购到货单
    Private Function Creat_Cgdhd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Ddbh() As String, _
                                 ByVal InGys As String, ByVal Jhrq() As Date, ByVal InDjbz As String) As Frmyw_cgdhd
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            MyInData.IN_Read_ywlx = "采购订单"
            MyInData.IN_Ret_Djbh = Ddbh(0)
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Ddbh
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            ' IN_Pd_Qsl is sized to the run and zeroed for every row, alongside the fixed IN_ZK
            ' and IN_SuiLi values.
            ReDim MyInData.IN_Pd_Qsl(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
                MyInData.IN_Pd_Qsl(i) = 0
            Next
            Dim NewDj As New Frmyw_cgdhd(True)
            NewDj.Show()

            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            ' The whole form gets the first row's date; dates on later rows of the run are not
            ' used.
            NewDj.DTPjhrq.Value = Jhrq(0)
            NewDj.cmbdjbz.Text = InDjbz
            NewDj.导入增加行(0, MyInData, False)
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成采购到货单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    '创建采购验收单
    Private Function Creat_Cgysd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Ddbh() As String, _
                                 ByVal InGys As String, ByVal Jhrq() As Date, ByVal InDjbz As String) As Frmyw_cgys
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            ' Source type is 采购到货单. IN_Ret_Djbh is not set, and IN_Pd_Qje is sized and zeroed per
            ' row.
            MyInData.IN_Read_ywlx = "采购到货单"
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Ddbh
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_Pd_Qje(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
                MyInData.IN_Pd_Qje(i) = 0
            Next
            Dim NewDj As New Frmyw_cgys(True)
            NewDj.Show()
            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            ' Here the rows are imported before the date and remark are set, the reverse of the
            ' order in Creat_Cgdhd.
            NewDj.导入增加行(0, MyInData, False)
            NewDj.DTPyxrq.Value = Jhrq(0)

            NewDj.cmbdjbz.Text = InDjbz
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成采购验收单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    '创建外加工验收单
    Private Function Creat_wjgysd(ByVal Cpbh() As String, ByVal SL() As Decimal, ByVal Dj() As Decimal, ByVal Ddbh() As String, _
                                  ByVal InGys As String, ByVal Jhrq() As Date, ByVal InDjbz As String) As frmyw_wjgys
        Try
            '创建明细
            Dim MyInData As New Class_MyInData
            ' Mirrors Creat_Cgysd with 外加工到货单 as source type and the outsourced-processing
            ' inspection form.
            MyInData.IN_Read_ywlx = "外加工到货单"
            MyInData.IN_spbh = Cpbh
            MyInData.IN_SL = SL
            MyInData.IN_DJ = Dj
            MyInData.IN_DDbh = Ddbh
            MyInData.IN_Rec_num = Cpbh.GetUpperBound(0)
            MyInData.IN_Sou_Text = Cpbh
            ReDim MyInData.IN_ZK(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_SuiLi(Cpbh.GetUpperBound(0))
            ReDim MyInData.IN_Pd_Qje(Cpbh.GetUpperBound(0))
            For i = 0 To Cpbh.GetUpperBound(0)
                MyInData.IN_ZK(i) = -987654321
                MyInData.IN_SuiLi(i) = -987654321
                MyInData.IN_Pd_Qje(i) = 0
            Next
            Dim NewDj As New frmyw_wjgys(True)
            NewDj.Show()
            If InGys <> "" Then
                Dim myGys As New Class_GYS
                NewDj.Uc_Gys1.SetBh(myGys.Get_Gys_BH(InGys))
            End If
            NewDj.导入增加行(0, MyInData, False)
            NewDj.DTPyxrq.Value = Jhrq(0)

            NewDj.cmbdjbz.Text = InDjbz
            NewDj.WindowState = FormWindowState.Normal
            Return NewDj
        Catch ex As Exception
            MessageBox.Show("生成采购验收单失败！" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function
    '得到产品的生产工序单价
    Public Function Get_jjgz_dj_From_scgxANDcpbh(ByVal scgx As String, ByVal cpbh As String) As Decimal
        ' myda is declared outside Try so that Finally can close it after a found row, no row, or
        ' an exception.
        Dim myda As OleDb.OleDbDataReader = Nothing
        Dim IReader As IDataReader
        Try
            ' SqlStr is replaced with a fresh builder so text from an earlier query is not carried
            ' over. Single quotes in both inputs are doubled so each value stays inside its SQL
            ' string literal.
            SqlStr = New Text.StringBuilder
            SqlStr.Append("select 单价 from [产品工序单价] where [生产工序]='" & Replace(scgx, "'", "''") & _
                           "' and 产品编号='" & Replace(cpbh, "'", "''") & "'")
            ' RunSql fills IReader, which is then used as an OleDbDataReader.
            CNmain.RunSql(SqlStr.ToString, IReader)
            myda = IReader
            ' No matching row returns 0, the same value as an error, so a caller cannot tell a
            ' missing price from a price of zero.
            If Not myda.HasRows Then
                Return 0
            End If
            ' Only the first matching row is read; any further matches are ignored.
            myda.Read()
            Return OC_DbFiledVal_Ret_DecimalVal(myda.Item("单价"))
        Catch ex As Exception
            ' Any failure, including the cast or a missing 单价 column, is shown as a critical
            ' message, and 0 is returned.
            MsgBox("得到产品的生产工序单价操作失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        Finally


            If Not IsNothing(myda) Then
                myda.Close()
            End If

        End Try

    End Function
End Module
End Namespace
