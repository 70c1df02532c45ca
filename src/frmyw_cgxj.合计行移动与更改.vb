' Code for the purchase inquiry form (采购询价) that recalculates line values in the grid DGV, sums
' them into the total labels and handles the form's menus, buttons and navigation. Re_Cmp_RowVal
' reads one row, syncs its two quantity units, then derives prices and amounts from whichever
' column was edited. Re_Cmp_HjVal then sums the rows into the labels, so bulk edits must recompute
' every row before totals. Row moves, clearing, merging and barcode entry go through DGV.YwDjTable
' or dialogs, and changing the document's remarks or status reloads it with Load_Dj.
Imports System.Data.SqlClient
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 计算明细数量的合计数
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Re_Cmp_HjVal() As Boolean
        ' Any exception from reading or summing cells shows a message and returns False, so the
        ' labels keep their previous totals.
        Try


            Dim AddNum As Decimal = 0
            Dim AddHtje As Decimal = 0
            Dim AddBHsje As Decimal = 0
            Dim AddzlHj As Decimal = 0

            Dim R As Integer = 0
            ' Every row is scanned, but only rows with a non-empty product code are counted.
            For R = 0 To DGV.Rows.Count - 1
                If DGV.Rows(R).Cells("产品编号").Value.ToString <> "" Then

                    ' Non-numeric or blank cells add nothing: quantities 2, blank and 3 give a
                    ' total of 5.
                    If IsNumeric(DGV.Rows(R).Cells("数量").Value) = True Then
                        AddNum = AddNum + DGV.Rows(R).Cells("数量").Value
                    End If

                    If IsNumeric(DGV.Rows(R).Cells("含税金额").Value) = True Then
                        AddHtje = AddHtje + DGV.Rows(R).Cells("含税金额").Value
                    End If

                    If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value) = True Then
                        AddBHsje = AddBHsje + DGV.Rows(R).Cells("不含税金额").Value
                    End If

                    If IsNumeric(DGV.Rows(R).Cells("重量小计").Value) = True Then
                        AddzlHj = AddzlHj + DGV.Rows(R).Cells("重量小计").Value
                    End If
                End If
            Next


            '---备注各项合计
            LBhjsl.Text = AddNum.ToString(OC_format_Num)
            ' Amounts use the LOA_Str_dj_xsd format, while quantity and weight totals use
            ' OC_format_Num.
            lbhjsqje.Text = AddBHsje.ToString(LOA_Str_dj_xsd)
            lbhjje.Text = AddHtje.ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = AddzlHj.ToString(OC_format_Num)

            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 修改数量、单价、金额或税率时，重新核算该行的单价、金额、重量和成本金额。
    ''' </summary>
    ''' <param name="R"></param>
    ''' <param name="ChgSouColName"></param>
    ''' <remarks></remarks>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        ' On failure a message is shown and False returned; cells already written before the error
        ' keep their new values.
        Try


            Dim SL As Decimal = 0
            Dim DSL2 As Decimal = 0
            Dim Dcode As String = ""
            Dim DzlDj As Decimal = 0
            Dim Dcbprice As Decimal = 0
            Dim Dbhsprice As Decimal = 0
            Dim DhtPrice As Decimal = 0
            Dim Dbhsje As Decimal = 0
            Dim Dhtje As Decimal = 0
            Dim Dzk As Decimal = 0
            Dim dtaxRate As Decimal = 0

            ' Every numeric input is read as Decimal, and a cell that is not numeric counts as 0.
            Dcode = DGV.Rows(R).Cells("产品编号").Value.ToString
            SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                SL = DGV.Rows(R).Cells("数量").Value.ToString
            End If

            DSL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                DSL2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If

            DzlDj = 0

            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                DzlDj = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If

            Dcbprice = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Dcbprice = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If

            Dbhsprice = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) = True Then
                Dbhsprice = DGV.Rows(R).Cells("不含税单价").Value.ToString
            End If

            DhtPrice = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) = True Then
                DhtPrice = DGV.Rows(R).Cells("含税单价").Value.ToString
            End If
            Dzk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                Dzk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            dtaxRate = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                dtaxRate = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            Dhtje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) = True Then
                Dhtje = DGV.Rows(R).Cells("含税金额").Value.ToString
            End If
            Dbhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) = True Then
                Dbhsje = DGV.Rows(R).Cells("不含税金额").Value.ToString
            End If
            Dcbprice = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Dcbprice = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If

            ' Unit sync comes first: editing 数量 recomputes 数量2 through Cmp_DwSL_To_Dw2SL, and
            ' editing 数量2 recomputes 数量 through Cmp_Dw2SL_To_DwSL.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Dcode, SL, "-987654321", "-987654321") '计算副单位数量
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Dcode, DSL2)  '计算主单位数量
            End Select


            ' Quantities are re-read after the sync. Without this, an edit to 数量2 would price the
            ' row with the old 数量.
            SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) = True Then
                SL = DGV.Rows(R).Cells("数量").Value.ToString
            End If

            DSL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) = True Then
                DSL2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If


            DzlDj = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                DzlDj = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If


            Dcbprice = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Dcbprice = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If

            Dbhsprice = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) = True Then
                Dbhsprice = DGV.Rows(R).Cells("不含税单价").Value.ToString
            End If

            DhtPrice = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) = True Then
                DhtPrice = DGV.Rows(R).Cells("含税单价").Value.ToString
            End If
            Dzk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) = True Then
                Dzk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If
            dtaxRate = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) = True Then
                dtaxRate = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            Dhtje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) = True Then
                Dhtje = DGV.Rows(R).Cells("含税金额").Value.ToString
            End If

            Dbhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) = True Then
                Dbhsje = DGV.Rows(R).Cells("不含税金额").Value.ToString
            End If


            ' The edited column decides which values are kept as inputs and which are derived.
            ' Throughout, tax-inclusive amount = untaxed price × quantity × discount × (1 + tax
            ' rate).
            Select Case ChgSouColName
                Case "含税金额"
                    Dim chushu As Decimal
                    ' Example: quantity 10, discount 1, rate 0.13 and tax-inclusive amount 1130
                    ' give a divisor of 11.3 and an untaxed price of 100. That yields a
                    ' tax-inclusive price of 113 and an untaxed amount of 1000.
                    chushu = SL * Dzk * (1 + dtaxRate) '除数
                    ' When quantity or discount is 0, the divisor is 0 and the untaxed price stays
                    ' as read from the cell.
                    If chushu <> 0 Then
                        ' The quotient is turned into text with LOA_Str_dj_xsd and back into
                        ' Decimal, so the stored price is what that format renders.
                        Dbhsprice = (Dhtje / chushu).ToString(LOA_Str_dj_xsd)
                    End If
                    '-----------
                    DGV.Rows(R).Cells("含税单价").Value = Dbhsprice * (1 + dtaxRate)
                    DGV.Rows(R).Cells("不含税单价").Value = Dbhsprice

                    DGV.Rows(R).Cells("不含税金额").Value = Dbhsprice * SL * Dzk  '--重新计算税前
                Case "不含税金额"
                    '-----------
                    Dim chushu As Decimal
                    ' The divisor has no tax factor because the untaxed amount already excludes
                    ' tax.
                    chushu = SL * Dzk
                    If chushu <> 0 Then
                        Dbhsprice = (Dbhsje / chushu).ToString(LOA_Str_dj_xsd)
                    End If
                    '-----------
                    DGV.Rows(R).Cells("含税单价").Value = Dbhsprice * (1 + dtaxRate)
                    DGV.Rows(R).Cells("不含税单价").Value = Dbhsprice

                    DGV.Rows(R).Cells("含税金额").Value = Dbhsprice * SL * Dzk * (1 + dtaxRate)
                Case "含税单价"
                    ' The tax-inclusive price is kept and the untaxed price derived: 113 at rate
                    ' 0.13 gives 100. The tax-inclusive amount uses the entered price directly,
                    ' not the re-derived one.
                    Dbhsprice = (DhtPrice / (1 + dtaxRate)).ToString(LOA_Str_dj_xsd)

                    DGV.Rows(R).Cells("不含税单价").Value = Dbhsprice
                    DGV.Rows(R).Cells("含税金额").Value = DhtPrice * SL * Dzk
                    DGV.Rows(R).Cells("不含税金额").Value = Dbhsprice * SL * Dzk
                Case "不含税单价"
                    ' The entered untaxed price is kept, and the tax-inclusive price is formatted
                    ' the same way before it feeds both amounts.
                    DhtPrice = (Dbhsprice * (1 + dtaxRate)).ToString(LOA_Str_dj_xsd)

                    DGV.Rows(R).Cells("含税单价").Value = DhtPrice
                    DGV.Rows(R).Cells("含税金额").Value = DhtPrice * SL * Dzk
                    DGV.Rows(R).Cells("不含税金额").Value = Dbhsprice * SL * Dzk
                Case "税率"
                    ' A rate change keeps the tax-inclusive price fixed and rewrites only the
                    ' untaxed price and untaxed amount. The tax-inclusive amount cell is left as
                    ' it was.
                    Dbhsprice = (DhtPrice / (1 + dtaxRate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = Dbhsprice
                    DGV.Rows(R).Cells("不含税金额").Value = Dbhsprice * SL * Dzk
                ' All other columns, including 数量, 数量2 and 折扣, keep the untaxed price as the
                ' anchor. Example: price 100, rate 0.13, quantity 10, discount 1 give 113, then
                ' 1130 and 1000.
                Case Else

                    DhtPrice = (Dbhsprice * (1 + dtaxRate)).ToString(LOA_Str_dj_xsd)
                    '----计算价格
                    DGV.Rows(R).Cells("含税单价").Value = DhtPrice
                    DGV.Rows(R).Cells("含税金额").Value = DhtPrice * SL * Dzk
                    '----计算金额
                    DGV.Rows(R).Cells("不含税金额").Value = Dbhsprice * SL * Dzk
            End Select

            '----计算重量

            DGV.Rows(R).Cells("重量小计").Value = SL * DzlDj
            ' Like the weight subtotal, the cost amount is always rebuilt from quantity, whatever
            ' column was edited.
            DGV.Rows(R).Cells("成本金额").Value = SL * Dcbprice
            ' Class_Ywdj_Table.cell_val_format runs only after every cell of row R is written, so
            ' it sees the final values.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
            '---结束核算
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Moving rows is handled entirely by the grid's YwDjTable helper.
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only a Yes answer goes on to Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim Updjbh As String
        ' Get_Up_Djbh returns an empty string when there is no earlier 采购询价 document to open.
        Updjbh = Get_Up_Djbh(TxtDjbh.Text, "采购询价")
        If Updjbh = "" Then

            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Updjbh, "采购询价", False, "", False)
        ' This form closes only when LOC_Int_LookNextDj_New_Window_Open is 0; otherwise the loaded
        ' document and this one both stay open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Updjbh As String
        ' Mirrors the previous-document handler, using Get_Down_Djbh for the next number.
        Updjbh = Get_Down_Djbh(TxtDjbh.Text, "采购询价")
        If Updjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Updjbh, "采购询价", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnRead_htfb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRead_htfb.Click
        Dim Frmhf As New frmhtfb_find

        ' The select button is shown so the dialog can return a choice. Only an OK result replaces
        ' TxtOther_ydsx with Ret_Bz.
        Frmhf.BtnSelect.Visible = True
        If Frmhf.ShowDialog = Windows.Forms.DialogResult.OK Then

            TxtOther_ydsx.Text = Frmhf.Ret_Bz()

        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        Frmhf.Dispose()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("采购询价", TxtDjbh.Text)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab-stop control, wrapping at the end, for the listed header
    ''' fields.
    ''' </summary>
    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDjbh.KeyDown, cmbDj_State.KeyDown, DTPyxrq.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, DTPrq.KeyDown, cmbfzr.KeyDown, cmbfkfs.KeyDown, cmbjhfs.KeyDown, cmbcg_type.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim Frmtxm As frmInput_txm

        ' The barcode dialog gets the supplier code, the grid and the names of the quantity and
        ' untaxed price columns.
        Frmtxm = New frmInput_txm("采购询价", Uc_Gys1.GetBh, DGV, "数量", "不含税单价")

        Frmtxm.ShowDialog()
        Frmtxm.Dispose()
        ' After the dialog, each row is recomputed as a quantity edit and only then are totals
        ' summed, because Re_Cmp_HjVal reads the cells those recalculations write.
        For i As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()

    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes rows through the 数量 column, so every row is recomputed before the
        ' totals, as in the barcode handler.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")

        Dim i As Integer = 0

        For i = 0 To DGV.Rows.Count - 1

            Re_Cmp_RowVal(i, "数量")
        Next

        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("采购业务")
    End Sub

    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' Copies the supplier code into the grid helper's Dwbh whenever the supplier control loses
        ' focus, keeping the two in step.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        Menu_采购询价单查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Check_JZ_Date on the document date must pass before the remark can change. The single
        ' document number goes in as a one-element array, and the form reloads only when
        ' Chg_Djbz_Window returns True.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim DJbhstr() As String
        ReDim DJbhstr(0)
        DJbhstr(0) = TxtDjbh.Text
        If Chg_Djbz_Window(DJbhstr, "采购询价") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        ' Same gate and reload as the remark change, using Chg_DjZT_Window.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim DJbhstr() As String
        ReDim DJbhstr(0)
        DJbhstr(0) = TxtDjbh.Text
        If Chg_DjZT_Window(DJbhstr, "采购询价") = True Then Load_Dj(TxtDjbh.Text)

    End Sub

 
    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub
    Private Sub lbdispic_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list, then refreshes the link text so it matches the new visibility.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_cgxj_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' When saving is possible the change button is hidden. It stays visible only for a form
        ' whose save button is hidden or disabled.
        If BtnSave.Visible And BtnSave.Enabled Then
            btnchg.Visible = False
        End If
    End Sub

    Private Sub TxtOther_ydsx_MouseUp(sender As Object, e As MouseEventArgs) Handles TxtOther_ydsx.MouseUp
        ' Only a right click opens the copy, cut and paste menu, at the cursor position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip_richtextbox.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub


    Private Sub richtextbox_复制ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles richtextbox_复制ToolStripMenuItem.Click
        TxtOther_ydsx.Copy()
    End Sub

    Private Sub richtextbox_剪切ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles richtextbox_剪切ToolStripMenuItem.Click
        TxtOther_ydsx.Cut()
    End Sub

    Private Sub richtextbox_粘贴ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles richtextbox_粘贴ToolStripMenuItem.Click
        TxtOther_ydsx.Paste()
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
