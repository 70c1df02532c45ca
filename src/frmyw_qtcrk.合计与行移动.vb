' Recalculates line values and handles row and navigation commands for a stock document form, with
' separate branches for other inbound (其它入库) and other outbound (其它出库) documents as selected by
' DjYwlx. Re_Cmp_RowVal is the per-row engine. It reads the row's numeric cells, links the two
' quantity columns, then either back-solves the unit price or recomputes the amount, and fills the
' weight and cost subtotals. The bulk handlers and the warehouse-change handler call it once per
' row and then call Re_Cmp_HjVal so the document totals match. The other handlers move, merge or
' clear rows, open adjacent documents, fill the counterpart box and toggle the picture panel.
Imports lanrinia.MyProg

Imports lanrinia.MyDJ

Imports NPOI.SS.UserModel

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmyw_qtcrk
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the row is recalculated, and False after showing a message if anything
    ''' throws, including a cell whose Value is Nothing. ChgSouColName names the edited column. "数量"
    ''' pushes a converted value into 数量2, and "数量2" pushes one into 数量. "金额" back-solves 单价, and
    ''' any other value, including the empty default, recomputes 金额.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, Optional ByVal ChgSouColName As String = "") As Boolean

        '仅计算行数值小计

        Dim Cpbh As String = ""

        Dim Sl As Decimal = 0
        Dim Sl2 As Decimal = 0
        Dim Zl As Decimal = 0
        Dim Cbdj As Decimal = 0
        Dim Dj As Decimal = 0
        Dim Je As Decimal = 0
        Dim Cbje As Decimal = 0
        Dim Zk As Decimal = 0
        Dim Sl16 As Decimal = 0
        Try
            Cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString

            '小计计算
            Sl = 0
            ' Each read follows the same pattern: a blank or non-numeric cell leaves the variable
            ' at 0, and a numeric string is converted implicitly to Decimal.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                Sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If
            Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Sl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If
            Zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If
            Cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If
            Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单价").Value.ToString) = True Then
                Dj = DGV.Rows(R).Cells("单价").Value.ToString
            End If
            Zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                Zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            Sl16 = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                Sl16 = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            Je = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) = True Then
                Je = DGV.Rows(R).Cells("金额").Value.ToString
            End If
            '成本金额计算
            Cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If


            '分源头计算   
            Select Case ChgSouColName
                Case "数量"
                    ' The quantity in the first unit is converted to the second unit for this
                    ' product. Only Cpbh, Sl and Sl2 from the first read pass affect this step.
                    DGV.Rows(R).Cells("数量2").Value = lanrinia.MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, Sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = lanrinia.MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, Sl2)
            End Select
            '---------两个数量联动---------------------
            Sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                Sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If
            Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Sl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If
            Zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                Zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If
            Cbdj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Cbdj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If
            Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单价").Value.ToString) = True Then
                Dj = DGV.Rows(R).Cells("单价").Value.ToString
            End If
            Zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                Zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            Sl16 = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                Sl16 = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            Je = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) = True Then
                Je = DGV.Rows(R).Cells("金额").Value.ToString
            End If
            Select Case ChgSouColName
                Case "金额"
                    Dim Dec_temp_cal As Decimal = 0
                    ' Back-solves the unit price from the amount. For example, Je 110, Sl 10, Zk 1
                    ' and Sl16 0.1 give a divisor of 11, so Dj is 10. When the divisor is 0, Dj
                    ' keeps the value read from the cell and that value is written back unchanged.
                    Dec_temp_cal = Sl * Zk * (1 + Sl16)
                    If Dec_temp_cal <> 0 Then
                        Dec_temp_cal = Je / Dec_temp_cal
                        ' Rounding happens by formatting with LOA_Str_dj_xsd and converting the
                        ' string back to Decimal, so the stored price has that format's precision.
                        Dj = Dec_temp_cal.ToString(Mdl_全局变量.LOA_Str_dj_xsd)
                    End If
                    DGV.Rows(R).Cells("单价").Value = Dj
                Case Else
                    Dim Dec_temp_cal As Decimal = 0
                    ' Recomputes the amount forward. For example, Dj 10, Sl 10, Zk 0.9 and Sl16
                    ' 0.13 give 101.7. A blank discount reads as 0, so it produces an amount of 0.
                    Dec_temp_cal = Dj * Sl * Zk * (1 + Sl16)
                    Je = Dec_temp_cal.ToString(Mdl_全局变量.LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("金额").Value = Je
            End Select


            ' The weight and cost subtotals use only the quantity, not the discount or tax rate,
            ' and are refreshed whichever column was edited.
            DGV.Rows(R).Cells("重量小计").Value = Sl * Zl

            DGV.Rows(R).Cells("成本金额").Value = Sl * Cbdj

            '其它入库需要修改日期列
            If DjYwlx = "其它入库" Then
                ' Other inbound documents also recompute the row's expiry date column through the
                ' table helper.
                DGV.YwDjTable.cmp_dqrq(DGV, R)
            End If

            ' Formatting runs last so that it sees every value written above.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)


            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Row moving is delegated entirely to the table helper.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        '向上移动行
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    ''' <summary>
    ''' The dialog has only Yes and No buttons, so any answer other than No rebuilds the grid
    ''' through Dgv_init.
    ''' </summary>
    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim djbh As String

        ' Get_Up_Djbh returns an empty string when there is no earlier document for this document
        ' type.
        djbh = lanrinia.MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, DjYwlx)
        If djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If

        lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, DjYwlx, False, "", False)
        ' When LOC_Int_LookNextDj_New_Window_Open is 0, the opened document replaces this window;
        ' otherwise both stay open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim djbh As String

        ' This mirrors BtnDj_Up_Click but asks for the next document number.
        djbh = lanrinia.MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, DjYwlx)
        If djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If

        lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(djbh, DjYwlx, False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        lanrinia.MyProg.Mdl_公共子程序.Dj_Operation_History_Look(DjYwlx, Me.TxtDjbh.Text)

    End Sub

    ''' <summary>
    ''' Cur_CK is set first so that the table helper uses the new warehouse in later lookups. Each
    ''' row with a product code then gets its stock level and batch dates refreshed, and rows
    ''' without a code are skipped.
    ''' </summary>
    Private Sub cmbck_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbck.TextChanged
        '根据仓库自动计算库存
        DGV.YwDjTable.Cur_CK = cmbck.Text
        Dim Cpbh As String
        With DGV
            For Each dr As DataGridViewRow In .Rows
                Cpbh = OC_DbFiledVal_Ret_StrVal(dr.Cells("产品编号").Value)
                If Cpbh <> "" Then

                    dr.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
                    Dim temp_scrq As String = ""
                    Dim temp_dqrq As String = ""
                    Dim temp_baozhiqi As String = ""

                    Dim temp_sl16 As Decimal = 0

                    ' Besides the three date strings, this call also fills temp_sl16 with a batch
                    ' quantity, which is used only in the other outbound branch below.
                    Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(dr.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(dr.Cells("批次").Value), temp_scrq, temp_dqrq, temp_baozhiqi, temp_sl16)

                    dr.Cells("保质期").Value = temp_baozhiqi
                    dr.Cells("生产日期").Value = temp_scrq
                    dr.Cells("到期日期").Value = temp_dqrq

                    Select Case DjYwlx

                        Case "其它出库"

                            ' For other outbound documents, when the fill setting is 1 and the row
                            ' has a batch, the quantity is replaced by the batch value. The row is
                            ' then recalculated as a quantity edit, and the totals are refreshed
                            ' after each such row.
                            If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(dr.Cells("批次").Value) <> "" Then
                                dr.Cells("数量").Value = temp_sl16
                                Me.Re_Cmp_RowVal(dr.Index, "数量")
                                Me.Re_Cmp_HjVal()
                            End If
                    End Select
                End If

            Next
        End With
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click

        ' The dialog edits DGV directly, so after it closes every row is recalculated as a
        ' quantity edit and the totals are refreshed once.
        Dim frm As New frmInput_txm(DjYwlx, "", DGV, "数量", "")
        frm.ShowDialog()

        For i As Integer = 0 To DGV.Rows.Count - 1
            Me.Re_Cmp_RowVal(i, "数量")
        Next
        Me.Re_Cmp_HjVal()

    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After rows with the same product code are merged with their 数量 summed, every row is
        ' recalculated so that 数量2, the amounts and the subtotals follow the merged quantities.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For i As Integer = 0 To DGV.Rows.Count - 1
            Me.Re_Cmp_RowVal(i, "数量")
        Next
        Me.Re_Cmp_HjVal()
    End Sub


    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnselect_gys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_gys.Click
        ' The supplier, customer and employee pickers all write their choice into the same
        ' counterpart box, cmbjqr.
        Dim a1 As New Class_GYS
        Me.cmbjqr.Text = a1.Select_Mc
    End Sub

    Private Sub btnselect_kh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_kh.Click
        Dim a1 As New Class_Kh
        Me.cmbjqr.Text = a1.Select_Mc
    End Sub

    Private Sub btnselect_yg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_yg.Click
        ' The current counterpart text is passed to the employee picker.
        Me.cmbjqr.Text = lanrinia.MyYgxx.Mdl_相关函数_员工.Select_XM(Me.cmbjqr.Text)

    End Sub

    Private Sub btnrktype_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrktype.Click
        ' Set_info opens the list maintenance, and the combo is refilled afterwards so that edits
        ' appear at once.
        Set_info("其它入库业务类型")
        Fill_qtrktype(Me.cmbcrktype, False)
    End Sub

    Private Sub btncktype_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncktype.Click
        Set_info("其它出库业务类型")
        Fill_qtcktype(Me.cmbcrktype, False)
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        ' Opens the query window that matches this document's type. Any other DjYwlx does nothing.
        Select Case DjYwlx
            Case "其它入库"
                lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它入库_查询()
            Case "其它出库"
                lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它出库_查询()
        End Select
    End Sub
    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' The link text is refreshed after each toggle so its wording stays in step with whether
        ' the picture panel is visible.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        ' Product pictures are looked up from the grid rows.
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
