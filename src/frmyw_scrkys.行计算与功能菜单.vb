' Keeps each quantity column and its second-unit partner in step for one grid row, and wires the
' form's menu and button handlers around that grid. Re_Cmp_RowVal works on a single row. The
' barcode-dialog and merge handlers run it over every row with 合格数量 as the changed column, then
' call Re_Cmp_HjVal to refresh the totals. Other handlers step to the neighbouring document, open
' the history, remark and status dialogs (reloading through Load_Dj after a change), and copy the
' qualified quantities into a newly opened inbound form.
Imports System.Data.OleDb
Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes row R after the column named ChgSouColName was edited. It reads the row's numeric
    ''' cells, converts the edited quantity into its paired column through the shared conversion
    ''' helpers, then re-reads the cells and formats the row. Returns True on success. Any
    ''' exception, for example from a cell whose Value is Nothing, shows a message and returns
    ''' False, so a caller's loop over rows carries on with the next row.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Cpbh As String = ""
        Dim DW_zsl As Decimal = 0
        Dim Dw2_zsl As Decimal = 0
        Dim Dw_dzl As Decimal = 0
        Dim Dw_DJ As Decimal = 0
        Dim DW_jhsl As Decimal = 0
        Dim DW_jhsl2 As Decimal = 0
        Dim DW_ykTHsl As Decimal = 0
        Dim DW_ykthSl2 As Decimal = 0
        Dim CHSL As Decimal = 0

        Try
            Cpbh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString
            DW_zsl = 0
            ' IsNumeric guards CDec, so blank or text cells count as 0 instead of throwing; "12.5"
            ' gives 12.5, "abc" gives 0.
            If IsNumeric(Me.DGV.Rows(R).Cells("总数量").Value.ToString) Then DW_zsl = CDec(Me.DGV.Rows(R).Cells("总数量").Value.ToString)
            Dw2_zsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("总数量2").Value.ToString) Then Dw2_zsl = CDec(Me.DGV.Rows(R).Cells("总数量2").Value.ToString)
            Dw_dzl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dw_dzl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            Dw_DJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dw_DJ = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            DW_jhsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量").Value.ToString) Then DW_jhsl = CDec(Me.DGV.Rows(R).Cells("合格数量").Value.ToString)
            DW_jhsl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString) Then DW_jhsl2 = CDec(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString)
            DW_ykTHsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString) Then DW_ykTHsl = CDec(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString)
            DW_ykthSl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString) Then DW_ykthSl2 = CDec(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString)
            Dw_DJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dw_DJ = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)

            ' Only the edited column drives the conversion. A first-unit column writes its "2"
            ' partner through Cmp_DwSL_To_Dw2SL, and a "2" column writes back through
            ' Cmp_Dw2SL_To_DwSL. Any other name matches no case and leaves the quantities
            ' unchanged, so only the formatting below runs.
            Select Case ChgSouColName '开始根据改变的原始列，算其它的列
                Case "总数量"
                    ' Both trailing arguments are passed as the literal -987654321, so the product
                    ' code and the quantity are the only inputs that vary.
                    Me.DGV.Rows(R).Cells("总数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, DW_zsl, "-987654321", "-987654321")
                Case "总数量2"
                    Me.DGV.Rows(R).Cells("总数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, Dw2_zsl)
                Case "不合格数量"
                    Me.DGV.Rows(R).Cells("不合格数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, DW_ykTHsl, "-987654321", "-987654321")
                Case "不合格数量2"
                    Me.DGV.Rows(R).Cells("不合格数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, DW_ykthSl2)
                Case "合格数量"
                    Me.DGV.Rows(R).Cells("合格数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cpbh, DW_jhsl, "-987654321", "-987654321")
                Case "合格数量2"
                    Me.DGV.Rows(R).Cells("合格数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cpbh, DW_jhsl2)
            End Select

            ' The cells are read again after the write, so the locals hold the converted value;
            ' after an edit to 总数量, for instance, Dw2_zsl holds the freshly written 总数量2.
            DW_zsl = 0

            If IsNumeric(Me.DGV.Rows(R).Cells("总数量").Value.ToString) Then DW_zsl = CDec(Me.DGV.Rows(R).Cells("总数量").Value.ToString)
            Dw2_zsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("总数量2").Value.ToString) Then Dw2_zsl = CDec(Me.DGV.Rows(R).Cells("总数量2").Value.ToString)
            Dw_dzl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) Then Dw_dzl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            Dw_DJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dw_DJ = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            DW_jhsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量").Value.ToString) Then DW_jhsl = CDec(Me.DGV.Rows(R).Cells("合格数量").Value.ToString)
            DW_jhsl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString) Then DW_jhsl2 = CDec(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString)
            DW_ykTHsl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString) Then DW_ykTHsl = CDec(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString)
            DW_ykthSl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString) Then DW_ykthSl2 = CDec(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString)
            Dw_DJ = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) Then Dw_DJ = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            '格式化数字
            Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)

            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Re_Cmp_RowVal = False
        End Try

    End Function
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Row movement is delegated to the grid's YwDjTable helper, which is handed the grid
        ' itself.
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click

        ' Answering No leaves the grid untouched; Yes rebuilds it through Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim R1 As String

        ' Looks up the neighbouring document number of the same type from the current one; an
        ' empty string means there is none.
        R1 = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, "生产验收单")
        If R1 = "" Then
            MessageBox.Show("没有找到上一张单据!")
        Else
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(R1, "生产验收单", False, "", False)
            ' With this field at zero, this form closes once the other document is open, so the
            ' viewer replaces it; any other value keeps both windows open.
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then
                Me.Close()
            End If
        End If

    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim R1 As String

        R1 = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, "生产验收单")
        If R1 = "" Then
            MessageBox.Show("没有找到下一张单据!")
        Else
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(R1, "生产验收单", False, "", False)
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("生产验收单", Me.TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim I As Integer
        Dim FrmInputFrm As frmInput_txm

        ' The dialog receives the grid and the 合格数量 column name. ShowDialog blocks until it
        ' closes, so the recompute loop below sees whatever the dialog left in the grid.
        FrmInputFrm = New frmInput_txm("生产验收单", "", Me.DGV, "合格数量", "")
        FrmInputFrm.ShowDialog()

        For I = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim R As Integer
        ' The loop bound is read after the merge, so only the rows that remain are recomputed from
        ' 合格数量, and the totals follow.
        Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "合格数量")
        For R = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产验收单查询()
    End Sub

    Private Sub 导入生产到货单的产品清单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入生产到货单的产品清单ToolStripMenuItem.Click
        ' Imported lines are placed relative to the current row's index, so a selected row is
        ' required.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim CollsInData1 As Class_MyInData
        CollsInData1 = New Class_MyInData()
        ' A False result ends the handler before the grid is touched.
        If CollsInData1.InData_From_Djbh("生产验收单", "生产到货单", "") = False Then Exit Sub
        导入增加行(Me.DGV.CurrentRow.Index, CollsInData1, True)
    End Sub

    Private Sub btncreat_scrkd_Click(sender As Object, e As EventArgs) Handles btncreat_scrkd.Click
        ' The user needs at least one of the two inbound-save permissions; the action is refused
        ' only when both checks fail.
        If (False = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产入库单_存为待审核单", False, "") And False = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产入库单_存为正式单", False, "")) Then
            MsgBox("权限不够:您没有生产入库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        Dim InData1 As Class_MyInData
        Dim spbh As String
        Dim pos As Integer
        ' RC1 starts at -1 so the first kept row lands at index 0. Rows with an empty product code
        ' are skipped, which keeps the arrays dense: grid rows A, blank, B give RC1 = 1, with A at
        ' 0 and B at 1.
        Dim RC1 As Integer = -1

        InData1 = New Class_MyInData()
        InData1.IN_Read_ywlx = "生产验收单"
        For pos = 0 To Me.DGV.Rows.Count - 1
            spbh = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(pos).Cells("产品编号").Value.ToString)
            If spbh = "" Then
            Else
                RC1 += 1
                ' Every parallel array is grown to the same length before any is written, keeping
                ' index RC1 aligned across all of them.
                ReDim Preserve InData1.IN_spbh(RC1)
                ReDim Preserve InData1.IN_yksl(RC1)
                ReDim Preserve InData1.IN_SL(RC1)
                ReDim Preserve InData1.IN_DJ(RC1)
                ReDim Preserve InData1.IN_ZK(RC1)
                ReDim Preserve InData1.IN_SuiLi(RC1)
                ReDim Preserve InData1.IN_DDbh(RC1)
                InData1.IN_spbh(RC1) = spbh
                InData1.IN_SL(RC1) = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(pos).Cells("合格数量").Value.ToString)
                ' IN_SL and IN_yksl both take the qualified quantity; the not-qualified columns
                ' are not carried over.
                InData1.IN_yksl(RC1) = InData1.IN_SL(RC1)
                InData1.IN_DJ(RC1) = -987654321D '这里时需录入金额的
                InData1.IN_ZK(RC1) = -987654321D
                InData1.IN_SuiLi(RC1) = -987654321D
                InData1.IN_DDbh(RC1) = ""
            End If
        Next
        ' IN_Rec_num holds the highest index, not the count, so two kept rows give 1.
        InData1.IN_Rec_num = InData1.IN_spbh.GetUpperBound(0)
        InData1.IN_Sou_Text = InData1.IN_spbh
        ' Only a returned form receives the rows. They are inserted from row 0, and the form is
        ' then restored to the normal window state.
        Dim frm As frmyw_scrkd = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_生产入库()
        If Not IsNothing(frm) Then
            frm.导入增加行(0, InData1, False)
            frm.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' A False date check leaves the document untouched. After a successful dialog, the
        ' document is reloaded so the form shows the new remark.
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Me.DTPrq.Value) = False Then Exit Sub
        Dim Djbhs(0) As String
        Djbhs(0) = Me.TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Djbhs, "生产验收单") Then
            Me.Load_Dj(Me.TxtDjbh.Text)
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If MyProg.Mdl_公共子程序.Check_JZ_Date(Me.DTPrq.Value) = False Then Exit Sub
        ' The dialog takes an array of document numbers; here it holds just the current one.
        Dim Djbhs(0) As String
        Djbhs(0) = Me.TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Djbhs, "生产验收单") Then
            Me.Load_Dj(Me.TxtDjbh.Text)
        End If
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The change menu pops up at the cursor's screen position.
        ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        ' An empty box means there is nothing to open.
        If Me.txtscrwdh.Text <> "" Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggling first and then relabelling keeps the link text matched to the new visibility.
        Me.UC_ywdj_pic_list1.Visible = Not Me.UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If Me.UC_ywdj_pic_list1.Visible = True Then
            Me.lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            Me.lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_scrkys_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' While saving is possible, the change button is hidden, so it shows only when the save
        ' button is hidden or disabled.
        If Me.BtnSave.Visible And Me.BtnSave.Enabled Then
            Me.btnchg.Visible = False
        End If

    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(Me.DGV, True)
    End Sub
End Class
