' Partial form class for the "采购合同" document, built around the grid DGV. Re_Cmp_RowVal is the
' core: it reads one row's numeric cells, keeps 数量 and 数量2 in step through unit conversion, then
' derives the prices and amounts from whichever column was edited. Handlers that change many rows
' at once (barcode dialog input, merging same products) call it for every row with "数量" and then
' Re_Cmp_HjVal for the totals. The other handlers move or clear rows, import data, step between
' documents, change remarks or status, and drive the picture panel and the text box context menu.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu
Partial Public Class frmyw_cght
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While BtnSave is both visible and enabled, btnchg is hidden; otherwise btnchg keeps whatever
    ''' visibility it already had.
    ''' </summary>
    Private Sub frmyw_cght_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If Me.BtnSave.Visible And Me.BtnSave.Enabled Then Me.btnchg.Visible = False

    End Sub

    '1.更改行的数量…………修改单位2数量等
    '修改指定行的数值,并计算 小计等
    '输入行 列名称
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean

        ' Returns True after rewriting row R, or False after showing a message. ChgSouColName
        ' picks the column treated as the user's input, and every other derived cell in the row is
        ' overwritten from it.
        Dim Dwbh As String = ""
        Dim SL As Decimal = 0
        Dim SL2 As Decimal = 0
        Dim Dhjg As Decimal = 0
        Dim Hjje As Decimal = 0
        Dim Bhsje As Decimal = 0
        Dim Hsdj As Decimal = 0
        Dim bhsdj As Decimal = 0
        Dim Zk_Bl As Decimal = 0
        Dim Sl_Bl As Decimal = 0
        Dim Dp_Zl As Decimal = 0

        ' Each cell goes through IsNumeric, so blank or text cells count as 0. A cell whose Value
        ' is Nothing makes ToString throw, which goes to the Catch below.
        Try
            Dwbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then SL = CDec(DGV.Rows(R).Cells("数量").Value.ToString)

            SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)

            Dp_Zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dp_Zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)

            Dhjg = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dhjg = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then bhsdj = CDec(DGV.Rows(R).Cells("不含税单价").Value.ToString)

            Hsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then Hsdj = CDec(DGV.Rows(R).Cells("含税单价").Value.ToString)

            Zk_Bl = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Zk_Bl = CDec(DGV.Rows(R).Cells("折扣").Value.ToString)

            Sl_Bl = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Sl_Bl = CDec(DGV.Rows(R).Cells("税率").Value.ToString)

            Hjje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then Hjje = CDec(DGV.Rows(R).Cells("含税金额").Value.ToString)

            Bhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then Bhsje = CDec(DGV.Rows(R).Cells("不含税金额").Value.ToString)

            Dhjg = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dhjg = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            ' First pass converts only between the two quantity units. The strings "-987654321"
            ' are passed as they are to Cmp_DwSL_To_Dw2SL.
            Select Case ChgSouColName
                Case "数量"

                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Dwbh, SL, "-987654321", "-987654321")

                Case "数量2"

                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Dwbh, SL2)

            End Select

            ' All values are read again because the first switch may have rewritten 数量 or 数量2.
            ' After editing 数量2, the price and amount math below must use the converted 数量, not
            ' the one read earlier.
            SL = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then SL = CDec(DGV.Rows(R).Cells("数量").Value.ToString)

            SL2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then SL2 = CDec(DGV.Rows(R).Cells("数量2").Value.ToString)

            Dp_Zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dp_Zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)

            Dhjg = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dhjg = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)

            bhsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then bhsdj = CDec(DGV.Rows(R).Cells("不含税单价").Value.ToString)

            Hsdj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then Hsdj = CDec(DGV.Rows(R).Cells("含税单价").Value.ToString)

            Zk_Bl = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then Zk_Bl = CDec(DGV.Rows(R).Cells("折扣").Value.ToString)

            Sl_Bl = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then Sl_Bl = CDec(DGV.Rows(R).Cells("税率").Value.ToString)

            Hjje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then Hjje = CDec(DGV.Rows(R).Cells("含税金额").Value.ToString)

            Bhsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then Bhsje = CDec(DGV.Rows(R).Cells("不含税金额").Value.ToString)

            ' 不含税单价 is the base value: each case derives it (rounded with the LOA_Str_dj_xsd
            ' format) or reads it, then builds the rest. 折扣 multiplies amounts directly, so 1
            ' means no discount. Example for 含税金额 = 113, 数量 = 10, 折扣 = 1, 税率 = 0.13: divisor 11.3,
            ' 不含税单价 10, 含税单价 11.3, 不含税金额 100.
            Select Case ChgSouColName
                Case "含税金额"

                    Dim Tmp_attone_val As Decimal = 0
                    Tmp_attone_val = SL * Zk_Bl * (1 + Sl_Bl)

                    ' If 数量 or 折扣 is 0 the divisor is 0, so bhsdj keeps the value read from its
                    ' cell instead of dividing by zero.
                    If Tmp_attone_val <> 0 Then bhsdj = CDec((Hjje / Tmp_attone_val).ToString(LOA_Str_dj_xsd))

                    DGV.Rows(R).Cells("含税单价").Value = bhsdj * (1 + Sl_Bl)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * SL * Zk_Bl

                Case "不含税金额"

                    Dim Tmp_attone_val As Decimal = 0
                    Tmp_attone_val = SL * Zk_Bl

                    ' Same zero guard as above, but without the tax factor, because 不含税金额 excludes
                    ' tax.
                    If Tmp_attone_val <> 0 Then bhsdj = CDec((Bhsje / Tmp_attone_val).ToString(LOA_Str_dj_xsd))

                    DGV.Rows(R).Cells("含税单价").Value = bhsdj * (1 + Sl_Bl)
                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("含税金额").Value = bhsdj * SL * Zk_Bl * (1 + Sl_Bl)

                Case "含税单价"

                    ' Example: 含税单价 11.3 with 税率 0.13 gives 10. A 税率 of -1 makes this divide by
                    ' zero, which goes to the Catch.
                    bhsdj = CDec((Hsdj / (1 + Sl_Bl)).ToString(LOA_Str_dj_xsd))

                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    ' 含税金额 uses the entered, unrounded 含税单价, while 不含税金额 uses the rounded 不含税单价.
                    ' The two amounts can therefore differ by more than the tax alone.
                    DGV.Rows(R).Cells("含税金额").Value = Hsdj * SL * Zk_Bl
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * SL * Zk_Bl

                Case "不含税单价"
                    Hsdj = CDec((bhsdj * (1 + Sl_Bl)).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("含税单价").Value = Hsdj
                    DGV.Rows(R).Cells("含税金额").Value = Hsdj * SL * Zk_Bl
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * SL * Zk_Bl


                Case "税率"

                    ' A 税率 change keeps 含税单价 and 含税金额 as they are and recomputes only the untaxed
                    ' price and amount.
                    bhsdj = CDec((Hsdj / (1 + Sl_Bl)).ToString(LOA_Str_dj_xsd))

                    DGV.Rows(R).Cells("不含税单价").Value = bhsdj
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * SL * Zk_Bl


                ' Reached for 数量, 数量2, 折扣 and any other column name. 不含税单价 is held fixed, and the
                ' taxed price and both amounts are rebuilt from it.
                Case Else

                    Hsdj = CDec((bhsdj * (1 + Sl_Bl)).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("含税单价").Value = Hsdj
                    DGV.Rows(R).Cells("含税金额").Value = Hsdj * SL * Zk_Bl
                    DGV.Rows(R).Cells("不含税金额").Value = bhsdj * SL * Zk_Bl
            End Select

            ' Weight and cost subtotals are recomputed from the final 数量 whatever column was
            ' edited. Example: 数量 10 × 单品重量 2.5 gives 25.
            DGV.Rows(R).Cells("重量小计").Value = SL * Dp_Zl
            DGV.Rows(R).Cells("成本金额").Value = SL * Dhjg

            ' Called only after every cell of the row has been written, with the grid, an empty
            ' string and the row index.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)

            Return True
        Catch ex As Exception
            ' Cells written before the failure keep their new values; only the return value
            ' signals the error.
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function


    '上移
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click

        ' Moving the selected row is done entirely by the grid's YwDjTable helper.
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)

    End Sub

    '下移
    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only a Yes answer reaches Dgv_init; No leaves the grid untouched.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
        Else
            Dgv_init()
        End If
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As System.EventArgs) Handles BtnDj_Up.Click

        Dim CurUpDjbh As String

        ' An empty result means there is no earlier document. After opening one, this form closes
        ' unless LOC_Int_LookNextDj_New_Window_Open is nonzero.
        CurUpDjbh = Get_Up_Djbh(TxtDjbh.Text, "采购合同")

        If CurUpDjbh = "" Then MessageBox.Show("没有找到上一张单据!") : Exit Sub
        Call Ywdj_Look_DJ(CurUpDjbh, "采购合同", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()

    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As System.EventArgs) Handles BtnDj_Down.Click
        Dim CurDownDjbh As String

        ' Mirrors the previous-document handler, using Get_Down_Djbh instead.
        CurDownDjbh = Get_Down_Djbh(TxtDjbh.Text, "采购合同")

        If CurDownDjbh = "" Then MessageBox.Show("没有找到下一张单据!") : Exit Sub
        Call Ywdj_Look_DJ(CurDownDjbh, "采购合同", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub


    Private Sub BtnRead_htfb_Click(sender As Object, e As System.EventArgs) Handles BtnRead_htfb.Click

        ' The search form is modal with its select button shown. Only an OK result copies Ret_Bz
        ' into TxtOther_ydsx, and the form is disposed either way.
        Dim MyForm As New frmhtfb_find

        MyForm.BtnSelect.Visible = True

        If MyForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            TxtOther_ydsx.Text = MyForm.Ret_Bz
        End If
        MyForm.Dispose()

    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("采购合同", TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click

        Dim MyForm As frmInput_txm

        ' The dialog writes into DGV's 数量 and 不含税单价 columns for the supplier now in Uc_Gys1.
        ' Afterwards every row is recomputed as if 数量 changed, then the totals.
        MyForm = New frmInput_txm("采购合同", Uc_Gys1.GetBh, DGV, "数量", "不含税单价")

        MyForm.ShowDialog()
        MyForm.Dispose()

        For R As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "数量")
        Next

        Re_Cmp_HjVal()

    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim R As Integer

        ' Merging changes quantities and row count, so each remaining row and the totals are
        ' recomputed afterwards.
        Call DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")

        For R = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "数量")
        Next R

        Re_Cmp_HjVal()

    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As System.EventArgs) Handles BtnHelp.Click

        Show_Help("采购业务")

    End Sub

    Private Sub 从采购询价导入ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 从采购询价导入ToolStripMenuItem.Click

        Dim Tmp_MyInData As Class_MyInData

        Tmp_MyInData = New Class_MyInData

        ' Imported rows are placed at the current row's index, so there must be a current row. The
        ' handler also stops when InData_From_Djbh returns False.
        If DGV.CurrentRow Is Nothing Then Exit Sub
        If Not Tmp_MyInData.InData_From_Djbh("采购合同", "采购询价", "") Then Exit Sub

        导入增加行(DGV.CurrentRow.Index, Tmp_MyInData, True)

    End Sub

    '按员工工号查询对应员工编号
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' The current gh is passed to Select_gh, and its result is written back to CmbJsr.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    Private Sub Uc_gys1_LostFocus(sender As Object, e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' Keeps the grid helper's Dwbh equal to the supplier chosen in Uc_Gys1 each time that
        ' control loses focus.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        Menu_采购合同查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click

        ' Check_JZ_Date must accept the document date before the remark can change; the document
        ' is reloaded only when the change window returns True.
        If Not Check_JZ_Date(DTPrq.Value) Then Exit Sub

        If Chg_Djbz_Window({Me.TxtDjbh.Text}, "采购合同") Then Load_Dj(Me.TxtDjbh.Text)

    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click

        ' Same date check and reload rule as the remark change, applied to the status window.
        If Not Check_JZ_Date(DTPrq.Value) Then Exit Sub

        If Chg_DjZT_Window({Me.TxtDjbh.Text}, "采购合同") Then Load_Dj(Me.TxtDjbh.Text)

    End Sub

    Private Sub btnchg_Click(sender As Object, e As System.EventArgs) Handles btnchg.Click

        ' Opens ContextMenuStrip_chg at the current cursor position.
        ContextMenuStrip_chg.Show(MousePosition)

    End Sub


    Private Sub lbdispic_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Visibility is toggled first because lbdispic_text reads it to choose the label text.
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

    Private Sub TxtOther_ydsx_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtOther_ydsx.MouseUp
        ' Only a right-button release opens ContextMenuStrip_richtextbox at the cursor.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            Me.ContextMenuStrip_richtextbox.Show(MousePosition.X, MousePosition.Y)

        End If

    End Sub

    Private Sub richtextbox_复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_复制ToolStripMenuItem.Click
        Me.TxtOther_ydsx.Copy()
    End Sub

    Private Sub richtextbox_剪切ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_剪切ToolStripMenuItem.Click
        Me.TxtOther_ydsx.Cut()
    End Sub

    Private Sub richtextbox_粘贴ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles richtextbox_粘贴ToolStripMenuItem.Click
        Me.TxtOther_ydsx.Paste()
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
