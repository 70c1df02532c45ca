' Keeps each product row of the 委托外加工单 order grid consistent and handles the form's menus and
' buttons. Re_Cmp_RowVal recalculates one row: the two quantity columns, then the unit price or
' the amount, then the weight and cost subtotals. Bulk edits, such as barcode entry or merging
' rows with the same product, recompute every row with "数量" as the changed column and then call
' Re_Cmp_HjVal, so rows are always settled before the totals. The remaining handlers move or clear
' grid rows, step to the previous or next order, pick contract appendix text, show the operation
' history and help, and toggle the picture panel.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MySp

Imports System.Math


Partial Public Class frmyw_wtwjgd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 重新计算表格某行产品的小计（开单时使用）
    ''' </summary>
    ''' <param name="R">当前行号</param>
    ''' <param name="ChgSouColName">改变的源</param>
    ''' <remarks></remarks>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        ' All numeric inputs are read from the row's cells into locals, with any non-numeric text
        ' read as 0. ChgSouColName names the column the user changed and decides which values are
        ' derived from it, and the function returns False when any step throws.
        Dim CpId As String = ""
        Dim Sl As Decimal = 0
        Dim D_Sl2 As Decimal = 0
        Dim Dp_zl As Decimal = 0
        Dim Dp_cbj As Decimal = 0
        Dim Dp_Dj As Decimal = 0
        Dim Dp_Je As Decimal = 0
        Dim Dp_ZK As Decimal = 0
        Dim Dp_sl_zl As Decimal = 0
        Try

            ' Calling ToString on a cell whose Value is Nothing throws, which lands in the Catch
            ' and makes the function return False.
            CpId = DGV.Rows(R).Cells("产品编号").Value.ToString

            Sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Sl = CDec(DGV.Rows(R).Cells("数量").Value.ToString)
            D_Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then D_Sl2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)
            Dp_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dp_zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            Dp_cbj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dp_cbj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)
            Dp_Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单价").Value.ToString) Then Dp_Dj = CDec(DGV.Rows(R).Cells("单价").Value.ToString)
            Dp_ZK = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Dp_ZK = CDec(DGV.Rows(R).Cells("折扣").Value.ToString)
            Dp_sl_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Dp_sl_zl = CDec(DGV.Rows(R).Cells("税率").Value.ToString)
            Dp_Je = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) Then Dp_Je = CDec(DGV.Rows(R).Cells("金额").Value.ToString)

            Dp_cbj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dp_cbj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            '订单数量和数量2
            Select Case ChgSouColName
                ' Only a change to 数量 or 数量2 converts one quantity into the other, and any other
                ' source column leaves both untouched.
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(CpId, Sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(CpId, D_Sl2)
            End Select

            ' The cells are read again because the conversion above may have rewritten 数量 or 数量2,
            ' and the price, amount and subtotals must use the updated quantity.
            Sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then Sl = CDec(DGV.Rows(R).Cells("数量").Value.ToString)
            D_Sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then D_Sl2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)
            Dp_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dp_zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            Dp_cbj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dp_cbj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)
            Dp_Dj = 0
            If IsNumeric(DGV.Rows(R).Cells("单价").Value.ToString) Then Dp_Dj = CDec(DGV.Rows(R).Cells("单价").Value.ToString)
            Dp_ZK = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Dp_ZK = CDec(DGV.Rows(R).Cells("折扣").Value.ToString)
            Dp_sl_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Dp_sl_zl = CDec(DGV.Rows(R).Cells("税率").Value.ToString)
            Dp_Je = 0
            If IsNumeric(DGV.Rows(R).Cells("金额").Value.ToString) Then Dp_Je = CDec(DGV.Rows(R).Cells("金额").Value.ToString)

            '单价和金额
            Select Case ChgSouColName
                Case "金额"
                    Dim Temp_Dec As Decimal = 0
                    ' Example: 金额 30.51, 数量 3, 折扣 0.9, 税率 0.13 gives a divisor of 3 × 0.9 × 1.13 =
                    ' 3.051, so 单价 becomes 10.
                    Temp_Dec = Sl * Dp_ZK * (1 + Dp_sl_zl)
                    ' When the divisor is 0 (zero quantity, zero discount or a tax rate of -1), 单价
                    ' keeps the value read from the cell. Passing the result through ToString with
                    ' LOA_Str_dj_xsd and back rounds it to that format.
                    If Temp_Dec <> 0 Then Dp_Dj = CDec((Dp_Je / Temp_Dec).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("单价").Value = Dp_Dj
                Case Else
                    ' Example: 单价 10, 数量 3, 折扣 0.9, 税率 0.13 gives 10 × 3 × 0.9 × 1.13 = 30.51,
                    ' rounded through the LOA_Str_dj_xsd format.
                    Dp_Je = CDec((Dp_Dj * Sl * Dp_ZK * (1 + Dp_sl_zl)).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("金额").Value = Dp_Je
            End Select


            '重量小计
            DGV.Rows(R).Cells("重量小计").Value = Sl * Dp_zl
            '成本小计
            DGV.Rows(R).Cells("成本金额").Value = Sl * Dp_cbj


            '格式化该行
            Class_Ywdj_Table.cell_val_format(DGV, "", R)

            ' Success is reported only after the subtotals are written and the row has been
            ' formatted.
            Re_Cmp_RowVal = True

        Catch ex As Exception
            ' The user sees the error text, and the caller gets False to decide what to do next.
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Re_Cmp_RowVal = False
        End Try


    End Function

#Region "表格菜单--------------------------------------------------------------------"
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        '上移当前行
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        '下移当前行
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        '清空表格
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub


        ' Dgv_init runs only when the user confirms, so choosing No leaves the rows unchanged.
        Dgv_init()

    End Sub
#End Region


#Region "单据操作--------------------------------------------------------------------"

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        '查看上一张单据
        Dim Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "委托外加工单")
        ' An empty order number means the lookup found no earlier order.
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
        Else
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, "委托外加工单", False, "", False)
            ' The current form closes only when LOC_Int_LookNextDj_New_Window_Open is 0. Otherwise
            ' it stays open beside the order just opened.
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        '查看下一张单据
        Dim Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "委托外加工单")
        ' An empty order number means the lookup found no later order.
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
        Else
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, "委托外加工单", False, "", False)
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
        End If
    End Sub

    Private Sub BtnRead_htfb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRead_htfb.Click
        '读取合同附表
        Dim Dg As frmhtfb_find
        Dg = New frmhtfb_find
        Dg.BtnSelect.Visible = True
        ' The text box is filled only when the dialog closes with OK, and cancelling keeps the
        ' existing text.
        If Dg.ShowDialog() = DialogResult.OK Then
            TxtOther_ydsx.Text = Dg.Ret_Bz
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        '操作记录查看
        Dj_Operation_History_Look("委托外加工单", TxtDjbh.Text)
    End Sub
    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPrq.KeyDown, DTPyxrq.KeyDown, cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbDj_State.KeyDown, TxtDjbh.KeyDown, cmbfkfs.KeyDown, cmbjhfs.KeyDown, cmbfzr.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next tab stop, including controls inside containers, and
            ' wraps from the last control back to the first.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        '录入商品
        Dim FrmIn_Txm As frmInput_txm
        FrmIn_Txm = New frmInput_txm("委托外加工单", Uc_Gys1.GetBh, DGV, "数量", "单价")
        FrmIn_Txm.ShowDialog()
        Dim i As Integer
        ' The barcode dialog edits DGV directly, so every row is recomputed from its quantity and
        ' then the totals are refreshed.
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next i
        Re_Cmp_HjVal()
    End Sub
#End Region

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer

        '数量合并
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")

        ' Merging changes quantities and removes rows, so each remaining row is recomputed before
        ' Re_Cmp_HjVal sums them.
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next i

        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHelp.Click
        MyProg.Mdl_公共子程序.Show_Help("仓库管理") '显示帮助信息
    End Sub


    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Uc_Gys1.LostFocus
        ' The value from Uc_Gys1.GetBh is copied into the grid's YwDjTable every time the control
        ' loses focus, so later grid operations see the latest selection.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_委托外加工单查询()
    End Sub

    Private Sub lbdispic_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list first, so lbdispic_text reads the new visibility and sets the
        ' matching label.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        Call lbdispic_text()

    End Sub

    Private Sub lbdispic_text()

        ' The arrow in the label points up while the panel is shown and down while it is hidden.
        If UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If

    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
