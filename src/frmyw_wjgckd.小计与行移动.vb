' Holds the row arithmetic and the menu and button handlers of the 外加工出库单 form. Re_Cmp_RowVal
' keeps one grid row consistent after an edit: the two quantity units, unit price, amount, weight
' subtotal and cost amount. Handlers that change quantities in bulk (a warehouse change, barcode
' entry, merging rows) call it for each affected row and then call Re_Cmp_HjVal once for the
' document totals. Other handlers pass row moves, clearing, document navigation, history and
' picture display to shared helpers.
Imports System.Windows.Forms
Imports lanrinia.MyProg
Imports lanrinia.MyDJ

Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form
    '外加工出库单


#Region "部分重复运行的子程序"
    '*************************
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        '计算表格行数值小计
        Dim cpbh As String = ""
        Dim sl, Dw2_sl, dj, P_zl, cbjj As Decimal
        sl = 0
        Dw2_sl = 0
        P_zl = 0
        cbjj = 0
        Dim jine As Decimal = 0
        dj = 0
        Dim zk, sl2 As Decimal
        zk = 0
        sl2 = 0
        ' Any exception in the calculation is caught, shown in a message box, and makes the
        ' function return False; callers here ignore that result.
        Try
            cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            sl = 0
            ' Each numeric cell that does not pass IsNumeric, such as a blank cell, counts as 0.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If
            Dw2_sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Dw2_sl = DGV.Rows(R).Cells("数量2").Value.ToString
            End If
            P_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                P_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If
            cbjj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                cbjj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If
            dj = 0
            If IsNumeric(DGV.Rows(R).Cells("出库单价").Value.ToString) = True Then
                dj = DGV.Rows(R).Cells("出库单价").Value.ToString
            End If

            zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                sl2 = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            jine = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) = True Then
                jine = DGV.Rows(R).Cells("金额").Value.ToString
            End If
            cbjj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                cbjj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If
            '*******************
            Select Case ChgSouColName
                ' An edit to 数量 recalculates 数量2 from the product number through
                ' Cmp_DwSL_To_Dw2SL, and an edit to 数量2 recalculates 数量; each edit drives only one
                ' direction.
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(cpbh, sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(cpbh, Dw2_sl)
            End Select
            '*******************
            sl = 0
            ' All cells are read again because the unit conversion above may have just changed 数量
            ' or 数量2, and the amount must use the new values.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If
            Dw2_sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                Dw2_sl = DGV.Rows(R).Cells("数量2").Value.ToString
            End If
            P_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                P_zl = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If
            cbjj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                cbjj = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If
            dj = 0
            If IsNumeric(DGV.Rows(R).Cells("出库单价").Value.ToString) = True Then
                dj = DGV.Rows(R).Cells("出库单价").Value.ToString
            End If
            zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                sl2 = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            jine = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) = True Then
                jine = DGV.Rows(R).Cells("金额").Value.ToString
            End If
            '*************************
            Select Case ChgSouColName
                ' When the user typed the amount, the unit price is solved backwards as jine / (sl
                ' * zk * (1 + sl2)) and rounded with the LOA_Str_dj_xsd format. For example, 113 /
                ' (10 * 1 * 1.13) = 10. If the divisor is 0, dj keeps the price already in the
                ' cell.
                Case "金额"
                    Dim tmp_jine2 As Decimal
                    tmp_jine2 = 0
                    tmp_jine2 = sl * zk * (1 + sl2)
                    If tmp_jine2 <> 0 Then
                        dj = CDec((jine / (tmp_jine2)).ToString(LOA_Str_dj_xsd))
                    End If
                    DGV.Rows(R).Cells("出库单价").Value = dj
                ' For any other source column, the amount is computed forwards, e.g. 10 * 10 * 1 *
                ' (1 + 0.13) = 113. Because 折扣 multiplies directly, a blank or 0 discount gives an
                ' amount of 0.
                Case Else
                    '金额
                    jine = CDec((dj * sl * zk * (1 + sl2)).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("金额").Value = jine
            End Select
            '*************************
            '重量小计
            DGV.Rows(R).Cells("重量小计").Value = sl * P_zl
            ' Weight subtotal and cost amount are plain products of quantity, with no rounding
            ' format applied.
            DGV.Rows(R).Cells("成本金额").Value = sl * cbjj
            Call Class_Ywdj_Table.cell_val_format(DGV, "", R)


            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Row moves are handled by the grid's YwDjTable helper.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        '上移
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        '下移
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub


    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        '清空表格
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        ' Dgv_init runs only after the user answers Yes.
        Call Dgv_init()

    End Sub


    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        '查看上一张单据
        Dim Djbh_Str As String
        ' An empty result from Get_Up_Djbh means there is no earlier document of this type.
        Djbh_Str = Get_Up_Djbh(TxtDjbh.Text, "外加工出库单")
        If Djbh_Str = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Call Ywdj_Look_DJ(Djbh_Str, "外加工出库单", False, "", False)
        ' The current form closes only when LOC_Int_LookNextDj_New_Window_Open is 0; any other
        ' value leaves it open next to the newly shown document.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        '查看下一张单据
        Dim Djbh_Str As String
        ' Mirrors the previous-document handler, but uses Get_Down_Djbh.
        Djbh_Str = Get_Down_Djbh(TxtDjbh.Text, "外加工出库单")
        If Djbh_Str = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Call Ywdj_Look_DJ(Djbh_Str, "外加工出库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        '查看单据的修改历史
        Call Dj_Operation_History_Look("外加工出库单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        '选择生产任务单对话框
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        '查看生产任务单
        If txtscrwdh.Text = "" Then
            Exit Sub
        End If
        Call Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbck.TextChanged
        '当仓库改变时，重新获取可用库存数量
        Dim r As DataGridViewRow
        Dim CpBh As String
        ' The new warehouse is stored on the grid's table object before the rows are refreshed.
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each r In DGV.Rows
            CpBh = OC_DbFiledVal_Ret_StrVal(r.Cells("产品编号").Value)
            ' Rows without a product number are skipped.
            If CpBh <> "" Then
                r.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(CpBh, cmbck.Text, 0)

                Dim tmp_scrq, tmp_dqrq, tmp_bzq As String
                Dim tmp_kcsl As Decimal
                tmp_scrq = ""
                tmp_dqrq = ""
                tmp_bzq = ""
                tmp_kcsl = 0
                ' The locals start empty or zero before this call. Whatever they hold afterwards
                ' is written to the shelf-life, production-date and expiry cells.
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(r.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(r.Cells("批次").Value), tmp_scrq, tmp_dqrq, tmp_bzq, tmp_kcsl)
                r.Cells("保质期").Value = tmp_bzq
                r.Cells("生产日期").Value = tmp_scrq
                r.Cells("到期日期").Value = tmp_dqrq
                ' When LOA_Int_PC_Use_fill_sl is 1 and the row has a batch, the quantity is
                ' overwritten with the batch stock returned above. The row is then recalculated as
                ' a quantity edit, so 数量2 and 金额 follow the new quantity.
                If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(r.Cells("批次").Value) <> "" Then
                    r.Cells("数量").Value = tmp_kcsl
                    Call Re_Cmp_RowVal(r.Index, "数量")
                End If
            End If
        Next
        ' Totals are recomputed once, after every row has been refreshed.
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        '以对话框方式录入便于条形码扫描操作
        Dim input_dlg As frmInput_txm
        Dim i As Integer

        ' The dialog receives the supplier number, the grid itself, and the names of the quantity
        ' and price columns it fills.
        input_dlg = New frmInput_txm("外加工出库单", Uc_Gys1.GetBh, DGV, "数量", "出库单价")
        input_dlg.ShowDialog()

        ' After the modal dialog closes, every row is recalculated as a quantity edit, because the
        ' dialog may have added or changed any row.
        For i = 0 To DGV.Rows.Count - 1 Step 1
            Call Re_Cmp_RowVal(i, "数量")
        Next
        Call Re_Cmp_HjVal()

    End Sub


    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        '相同产品的数量合并为一行
        Dim i As Integer
        ' Merging changes the quantities and the row count, so all rows and the totals are
        ' recalculated afterwards.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For i = 0 To DGV.Rows.Count - 1 Step 1
            Call Re_Cmp_RowVal(i, "数量")
        Next
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        '帮助
        Show_Help("仓库管理")
    End Sub

    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' The supplier number is copied to the grid's table object whenever the supplier control
        ' loses focus.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工出库单查询()
    End Sub
    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list, then updates the label so its text matches the new visibility.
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
        '查看产品图片
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
