' Imports rows into the document grid, keeps each row's derived values and the form's totals in
' step with the grid, and handles toolbar actions: row moves, clearing, paging between documents,
' warehouse changes and picture display. 导入增加行 places each imported product into an empty row,
' sets its quantity and calls Re_Cmp_RowVal for that row. Its Finally block then calls
' Re_Cmp_HjVal. The barcode-dialog and merge commands follow the same order: first recompute every
' row, then the totals. Re_Cmp_HjVal reads only the subtotal cells, so Re_Cmp_RowVal must run
' first or the totals will be stale.
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu

Partial Public Class frmyw_jq
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False with nothing added when IN_Rec_num is -1. The Finally block still recomputes
    ''' totals on that early exit. A record that Add_row rejects goes into MyInData's error list
    ''' rather than stopping the import.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Jdt As frmproc_in = Nothing
        Try
            导入增加行 = False
            If MyInData.IN_Rec_num = -1 Then Exit Function
            Me.DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")  '需要通过选定单元格使DGV获得焦点, 否则在取值时, 如果当前选定单元格为修改的单元格时, 将会发生错误.
            DGV.EndEdit()
            ' The progress window is sized to the record count, IN_Rec_num + 1.
            Jdt = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            Jdt.Show(Me)
            MyInData.InData_Err_Init()  '初始化导入错误记录变量
            Dim R As Integer, Irow As Integer = Start_Row
            For R = 0 To MyInData.IN_Rec_num
                ' DoEvents keeps the progress window responsive, so its end flag can be set
                ' mid-import and the loop stops at the current record.
                If Jdt.Get_End_Flag = True Then Exit For Else Jdt.Add_1() : Application.DoEvents()
                ' If the target index is past the last row, an empty row is appended at the end.
                If Irow > (DGV.Rows.Count - 1) Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)  '如果需要增加行数时, 先加增加行.
                ' If the target row already holds a product, an empty row is inserted there,
                ' pushing existing rows down rather than overwriting them. For example, with
                ' Start_Row 2 and row 2 filled, the old row moves to 3 and the import writes into
                ' 2.
                If DGV.Rows(Irow).Cells("产品编号").Value.ToString <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, Irow, 1)
                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(R), Irow, DjYwlx, "") = False Then '在取到产品编号以后, 增加一行到土表格.
                    ' The error list stores the 1-based record number. Irow is not advanced, so
                    ' the next record reuses the same empty row.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(R), R + 1)
                Else
                    DGV.Rows(Irow).Cells("数量").Value = MyInData.IN_SL(R)  '赋值数量单元格, 然后通过改动单元格的事件将进行小计的计算.
                    ' Passing "数量" makes the row derive 数量2 from the quantity just set, then fill
                    ' its weight and cost subtotals.
                    Call Re_Cmp_RowVal(Irow, "数量")
                    Irow = Irow + 1  '只有当该单元格增加成功时才将当前指针加1
                End If
            Next
            If Jdt.Visible = True Then Jdt.Close() '当进度条窗口没有关闭时, 关闭进度条窗口.
            ' After the loop, Irow is one past the last filled row. It is pulled back to a valid
            ' index, and the current cell moves there in the same column.
            If Irow > DGV.Rows.Count - 1 Then
                Irow = DGV.Rows.Count - 1   '保证最后一行在DGV里面有效.
                DGV.CurrentCell = DGV.Rows(Irow).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a full loop, the For leaves R at IN_Rec_num + 1, so it is clamped to the last
            ' index. For example, 5 records (IN_Rec_num = 4) end with R = 5, which becomes 4. If
            ' the import stops early, R is the first record not read, so it steps back one.
            If R > MyInData.IN_Rec_num Then R = MyInData.IN_Rec_num Else R = R - 1
            If Prompt_Flag = True Then Call MyInData.InData_Err_Disp_Report(R, "")  '显示导入错误报告
            导入增加行 = True
        Catch ex As Exception
            ' Jdt is still Nothing if the failure happened before the progress window was created.
            If Jdt IsNot Nothing AndAlso Jdt.Visible = True Then Jdt.Close() '当进度条窗口没有关闭时, 关闭进度条窗口.
            MessageBox.Show("导入记录数据失败!" & vbNewLine & ex.Message)
            导入增加行 = False
        Finally
            ' Runs after success, failure and the early exit alike, so the total labels always
            ' match the grid.
            Call Re_Cmp_HjVal()
        End Try
    End Function
    ''' <summary>
    ''' Sums 数量, 重量小计 and 成本金额 over rows with a non-empty product number; non-numeric cells add 0.
    ''' For example, quantities 3 and 2.5 plus a blank-product row give 5.5. Quantity and weight use
    ''' OC_format_Num; cost uses LOA_Str_dj_xsd.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean '计算合计值
        Try
            Dim Sum_数量 As Decimal = 0, Sum_重量 As Decimal = 0, Sum_金额 As Decimal = 0, I As Integer
            For I = 0 To Me.DGV.Rows.Count - 1
                If Me.DGV.Rows(I).Cells("产品编号").Value.ToString <> "" Then  '只有当产品编号不为空时, 才计算小计
                    If IsNumeric(Me.DGV.Rows(I).Cells("数量").Value) = True Then Sum_数量 = Sum_数量 + CDec(Me.DGV.Rows(I).Cells("数量").Value)
                    If IsNumeric(Me.DGV.Rows(I).Cells("重量小计").Value) = True Then Sum_重量 = Sum_重量 + CDec(Me.DGV.Rows(I).Cells("重量小计").Value)
                    If IsNumeric(Me.DGV.Rows(I).Cells("成本金额").Value) = True Then Sum_金额 = Sum_金额 + CDec(Me.DGV.Rows(I).Cells("成本金额").Value)
                End If
            Next
            Me.LBhjsl.Text = Sum_数量.ToString(OC_format_Num)
            Me.lbhjzl.Text = Sum_重量.ToString(OC_format_Num)
            Me.lbhjcb.Text = Sum_金额.ToString(LOA_Str_dj_xsd)
            Re_Cmp_HjVal = True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbNewLine & ex.Message)
            Re_Cmp_HjVal = False
        End Try
    End Function
    ''' <summary>
    ''' ChgSouColName picks the conversion direction: "数量" derives 数量2, "数量2" derives 数量, and any
    ''' other name only recomputes subtotals. 重量小计 is 数量 × 单品重量 and 成本金额 is 数量 × 成本单价. For example,
    ''' 4 × 0.5 gives 2 and 4 × 12 gives 48.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean  '计算行数值
        Dim Cpbh As String = ""
        Try
            Cpbh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString
            Dim DjSl As Decimal = 0, DwSl As Decimal = 0, DjZl As Decimal = 0, DjCb As Decimal = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString) = True Then DjSl = CDec(Me.DGV.Rows(R).Cells("数量").Value.ToString)
            If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString) = True Then DwSl = CDec(Me.DGV.Rows(R).Cells("数量2").Value.ToString)
            If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then DjZl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then DjCb = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then DjCb = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            Select Case ChgSouColName
                Case "数量"
                    Me.DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, DjSl, "-987654321", "-987654321")
                Case "数量2"
                    Me.DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, DwSl)
            End Select      '请注意: 当手工输入单位数量为0时，可能出现数量为0的情况.
            ' The cells are read again because the conversion above has just overwritten one of
            ' the two quantity cells.
            DjSl = 0 : If IsNumeric(Me.DGV.Rows(R).Cells("数量").Value.ToString) = True Then DjSl = CDec(Me.DGV.Rows(R).Cells("数量").Value.ToString)
            DwSl = 0 : If IsNumeric(Me.DGV.Rows(R).Cells("数量2").Value.ToString) = True Then DwSl = CDec(Me.DGV.Rows(R).Cells("数量2").Value.ToString)
            DjZl = 0 : If IsNumeric(Me.DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then DjZl = CDec(Me.DGV.Rows(R).Cells("单品重量").Value.ToString)
            DjCb = 0 : If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then DjCb = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            Me.DGV.Rows(R).Cells("重量小计").Value = CDec(DjSl) * DjZl  '计算重量小计
            Me.DGV.Rows(R).Cells("成本金额").Value = DjSl * DjCb '计算成本金额
            ' Only 借入 documents have their due date recomputed here.
            If DjYwlx = "借入" Then Me.DGV.YwDjTable.cmp_dqrq(Me.DGV, R)  '如果是借入单据的话, 纠正到期日期.
            ' Formats this row's cell values once all of them are final.
            Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)
            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbNewLine & ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function

    ''' <summary>
    ''' The up and down commands only reorder rows, and the sums do not depend on order, so totals
    ''' are not recomputed.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Answering No leaves the grid untouched; Yes hands the reset to Dgv_init.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Call Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        ' The lookup uses the current number and document type; an empty result means there is no
        ' earlier document and nothing is opened.
        Dim UP_Djbh As String = Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, Me.DjYwlx)
        If UP_Djbh = "" Then MessageBox.Show("没有找到上一张单据!") : Exit Sub
        Call Mdl_金额_收款单_付款单.Ywdj_Look_DJ(UP_Djbh, Me.DjYwlx, False, "", False)
        ' This form closes only when LOC_Int_LookNextDj_New_Window_Open is 0; any other value
        ' leaves it open.
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        ' Mirrors the previous-document handler, looking forward instead.
        Dim Down_Djbh As String = Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, Me.DjYwlx)
        If Down_Djbh = "" Then MessageBox.Show("没有找到下一张单据!") : Exit Sub
        Call Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Down_Djbh, Me.DjYwlx, False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Me.Close()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Call Dj_Operation_History_Look(Me.DjYwlx, Me.TxtDjbh.Text)
    End Sub

    ''' <summary>
    ''' Fires on every text change, setting the grid's current warehouse and refreshing each product
    ''' row's stock, shelf life and batch dates for that warehouse. Rows with no product number are
    ''' skipped.
    ''' </summary>
    Private Sub cmbck_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbck.TextChanged
        Dim PM As String, DY As DataGridViewRow, Qsrq As String, Dqrq As String, Bzq As String
        Dim Kcsl As Decimal
        Me.DGV.YwDjTable.Cur_CK = Me.cmbck.Text
        For Each DY In Me.DGV.Rows
            PM = OC_DbFiledVal_Ret_StrVal(DY.Cells("产品编号").Value)
            If PM <> "" Then
                DY.Cells("当前仓库库存").Value = Me.Sp.Get_SP_KCSL(PM, Me.cmbck.Text, 0)
                ' The date and stock locals are reset per row, so a row never inherits values from
                ' the row before it.
                Qsrq = "" : Dqrq = "" : Bzq = "" : Kcsl = 0
                Call Me.Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DY.Cells("产品编号").Value), Me.cmbck.Text, OC_DbFiledVal_Ret_StrVal(DY.Cells("批次").Value), Qsrq, Dqrq, Bzq, Kcsl)
                DY.Cells("保质期").Value = Bzq
                DY.Cells("生产日期").Value = Qsrq
                DY.Cells("到期日期").Value = Dqrq
            End If
        Next
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The dialog may change quantities on any row, so afterwards every row is recomputed from
        ' 数量 and then the totals.
        Dim Ipt As New frmInput_txm(Me.DjYwlx, "", Me.DGV, "数量", "")
        Ipt.ShowDialog()
        For I = 0 To Me.DGV.Rows.Count - 1
            Call Re_Cmp_RowVal(I, "数量")
        Next
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes quantities and row contents, so each row's derived values and the totals
        ' are rebuilt afterwards.
        Call Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "数量")
        For I = 0 To Me.DGV.Rows.Count - 1
            Call Re_Cmp_RowVal(I, "数量")
        Next
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Call Show_Help("仓库管理")
    End Sub

    ''' <summary>
    ''' The supplier, customer and employee select buttons each overwrite cmbjqr with their picker's
    ''' result. Only the employee picker receives the current text.
    ''' </summary>
    Private Sub btnselect_gys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_gys.Click
        Dim Aa As New Class_GYS
        Me.cmbjqr.Text = Aa.Select_Mc
    End Sub

    Private Sub btnselect_kh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_kh.Click
        Dim BC As New Class_Kh
        Me.cmbjqr.Text = BC.Select_Mc
    End Sub

    Private Sub btnselect_yg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselect_yg.Click
        Me.cmbjqr.Text = MyYgxx.Mdl_相关函数_员工.Select_XM(Me.cmbjqr.Text)
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        Call Menu_借取单查询()
    End Sub

#Region "查看          与          隐藏产品图片---------------------------------------------------------------------"
    '查看产品图片操作
    Private Sub lbdispic_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list, then updates the link text to match the new state.
        Me.UC_ywdj_pic_list1.Visible = Not Me.UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    ''' <summary>
    ''' The label shows the action the next click will perform, based on the list's current
    ''' visibility.
    ''' </summary>
    Private Sub lbdispic_text()
        If Me.UC_ywdj_pic_list1.Visible = True Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub
#End Region  '------------------------------------------------------------------

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Me.Sp.lookdocpic(Me.DGV, True)
    End Sub
End Class
