' Keeps the quantity columns and totals of a 外加工验收单 grid in step, and handles the form's menus and
' buttons. Re_Cmp_RowVal converts the changed quantity of one row between its first-unit and "2"
' columns and then formats that row. Re_Cmp_HjVal sums the rows that have a product number into
' three labels. Handlers that rewrite many rows at once, such as the barcode dialog and the merge,
' recalculate every row with "合格数量" before computing the totals once. The other handlers move
' between documents, change status or remarks, and build a 外加工入库单 from the passed quantities.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Partial Public Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

    '*************************************************************计算数值****************************************
    ''' <summary>计算合计值 20130826  重新计算合计总数量，合计不合格数量，合计合格数量</summary>
    ''' <returns>如果处理成返回true,没有成功返回false</returns>
    Private Function Re_Cmp_HjVal() As Boolean
        ' Any exception raised while reading cells is shown in a message box and returned as
        ' False; the three labels keep their earlier text because they are only set after the loop
        ' finishes.
        Try
            Dim Hjsl As Decimal = 0
            Dim Hjbhgsl As Decimal = 0
            Dim Hjhgsl As Decimal = 0
            ' Rows whose 产品编号 is empty add nothing, and a non-numeric quantity in a counted row is
            ' skipped rather than raising an error. Example: counted rows with 总数量 5 and 3, plus a
            ' row with no product and 9, give Hjsl = 8.
            For I As Int32 = 0 To DGV.Rows.Count - 1
                '*****************计算合计值*********************
                If DGV.Rows(I).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(I).Cells("总数量").Value) Then Hjsl = Hjsl + CDec(DGV.Rows(I).Cells("总数量").Value)
                    If IsNumeric(DGV.Rows(I).Cells("不合格数量").Value) Then Hjbhgsl = Hjbhgsl + CDec(DGV.Rows(I).Cells("不合格数量").Value)
                    If IsNumeric(DGV.Rows(I).Cells("合格数量").Value) Then Hjhgsl = Hjhgsl + CDec(DGV.Rows(I).Cells("合格数量").Value)
                End If
            Next
            ' All three totals use the shared OC_format_Num format string, so their display
            ' precision follows that one setting.
            LBhjsl.Text = Hjsl.ToString(OC_format_Num)
            lbhjbhgsl.Text = Hjbhgsl.ToString(OC_format_Num)
            lbhjhgsl.Text = Hjhgsl.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>计算,根据 某行，某列内容重新计算 整行各个列的值 20130826 </summary>
    ''' <param name="R">计算的横排行号</param>
    ''' <param name="ChgSouColName">变更的源列名称:"总数量"，"合格数量",”不合格数量”等</param>
    ''' <returns>如果处理成返回true,没有成功返回false</returns>
    Private Function Re_Cmp_RowVal(ByVal R As Int32, ByVal ChgSouColName As String) As Boolean
        ' Every quantity starts at 0, so a cell that IsNumeric rejects counts as 0.
        Dim Spbh As String = ""
        Dim ZSL As Decimal = 0      '总数量
        Dim ZSL2 As Decimal = 0      '总数量2
        Dim ZZL As Decimal = 0       '单品重量
        Dim DJ As Decimal = 0
        Dim RSL As Decimal = 0      '合格数量
        Dim RSL2 As Decimal = 0      '合格数量2
        Dim BHGSL As Decimal = 0    '不合格数量
        Dim BHGSL2 As Decimal = 0    '不合格数量2
        Try
            Spbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            ' Each value is taken from the cell's text only when IsNumeric accepts it, and the
            ' string is converted to Decimal implicitly on assignment.
            ZSL = 0 : If IsNumeric(DGV.Rows(R).Cells("总数量").Value.ToString) Then ZSL = DGV.Rows(R).Cells("总数量").Value.ToString
            ZSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("总数量2").Value.ToString) Then ZSL2 = DGV.Rows(R).Cells("总数量2").Value.ToString
            ZZL = 0 : If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then ZZL = DGV.Rows(R).Cells("单品重量").Value.ToString
            DJ = 0 : If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then DJ = DGV.Rows(R).Cells("成本单价").Value.ToString
            RSL = 0 : If IsNumeric(DGV.Rows(R).Cells("合格数量").Value.ToString) Then RSL = DGV.Rows(R).Cells("合格数量").Value.ToString
            RSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("合格数量2").Value.ToString) Then RSL2 = DGV.Rows(R).Cells("合格数量2").Value.ToString
            BHGSL = 0 : If IsNumeric(DGV.Rows(R).Cells("不合格数量").Value.ToString) Then BHGSL = DGV.Rows(R).Cells("不合格数量").Value.ToString
            BHGSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("不合格数量2").Value.ToString) Then BHGSL2 = DGV.Rows(R).Cells("不合格数量2").Value.ToString
            DJ = 0 : If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then DJ = DGV.Rows(R).Cells("成本单价").Value.ToString
            ' Only the counterpart of the changed column is rewritten. A first-unit column such as
            ' 合格数量 fills its "2" column through Cmp_DwSL_To_Dw2SL, and a "2" column fills the
            ' first-unit column through Cmp_Dw2SL_To_DwSL, both keyed by the row's 产品编号. Any other
            ' column name writes nothing and goes straight to formatting.
            Select Case ChgSouColName
                Case "总数量"
                    ' In all three first-unit cases, -987654321 is passed unchanged as the last
                    ' two arguments.
                    DGV.Rows(R).Cells("总数量2").Value = Cmp_DwSL_To_Dw2SL(Spbh, ZSL, "-987654321", "-987654321")
                Case "总数量2"
                    DGV.Rows(R).Cells("总数量").Value = Cmp_Dw2SL_To_DwSL(Spbh, ZSL2)
                Case "不合格数量"
                    DGV.Rows(R).Cells("不合格数量2").Value = Cmp_DwSL_To_Dw2SL(Spbh, BHGSL, "-987654321", "-987654321")
                Case "不合格数量2"
                    DGV.Rows(R).Cells("不合格数量").Value = Cmp_Dw2SL_To_DwSL(Spbh, BHGSL2)
                Case "合格数量"
                    DGV.Rows(R).Cells("合格数量2").Value = Cmp_DwSL_To_Dw2SL(Spbh, RSL, "-987654321", "-987654321")
                Case "合格数量2"
                    DGV.Rows(R).Cells("合格数量").Value = Cmp_Dw2SL_To_DwSL(Spbh, RSL2)
            End Select
            ZSL = 0 : If IsNumeric(DGV.Rows(R).Cells("总数量").Value.ToString) Then ZSL = DGV.Rows(R).Cells("总数量").Value.ToString
            ZSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("总数量2").Value.ToString) Then ZSL2 = DGV.Rows(R).Cells("总数量2").Value.ToString
            ZZL = 0 : If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then ZZL = DGV.Rows(R).Cells("单品重量").Value.ToString
            DJ = 0 : If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then DJ = DGV.Rows(R).Cells("成本单价").Value.ToString
            RSL = 0 : If IsNumeric(DGV.Rows(R).Cells("合格数量").Value.ToString) Then RSL = DGV.Rows(R).Cells("合格数量").Value.ToString
            RSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("合格数量2").Value.ToString) Then RSL2 = DGV.Rows(R).Cells("合格数量2").Value.ToString
            BHGSL = 0 : If IsNumeric(DGV.Rows(R).Cells("不合格数量").Value.ToString) Then BHGSL = DGV.Rows(R).Cells("不合格数量").Value.ToString
            BHGSL2 = 0 : If IsNumeric(DGV.Rows(R).Cells("不合格数量2").Value.ToString) Then BHGSL2 = DGV.Rows(R).Cells("不合格数量2").Value.ToString
            DJ = 0 : If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then DJ = DGV.Rows(R).Cells("成本单价").Value.ToString
            ' Formatting runs after the counterpart cell has been written, so the newly computed
            ' value is formatted as well; it gets an empty second argument and the row index.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    '*****************************************************************表格的上移，下移常用功能************************************************
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        ' Moving is delegated to the grid's YwDjTable helper, which is passed the grid itself.
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    '*********************************************************************清空表格内容相关代码*************************************************
    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only Yes continues; Dgv_init then reinitialises the grid.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub
    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim Djbh As String
        ' Searches from the current number within 外加工验收单; an empty result means no earlier
        ' document was found, and the form stays as it is.
        Djbh = Get_Up_Djbh(TxtDjbh.Text, "外加工验收单")
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        Else
            Ywdj_Look_DJ(Djbh, "外加工验收单", False, "", False)
            ' After the found document opens, this window closes when
            ' LOC_Int_LookNextDj_New_Window_Open is 0, so the new window replaces this one instead
            ' of adding another.
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close() : Exit Sub
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Djbh As String
        ' Works like the previous-document button but searches forward with Get_Down_Djbh.
        Djbh = Get_Down_Djbh(TxtDjbh.Text, "外加工验收单")
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        Else
            Ywdj_Look_DJ(Djbh, "外加工验收单", False, "", False)
            If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close() : Exit Sub
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("外加工验收单", TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim FLwjgysTx As frmInput_txm
        ' The dialog gets the document type, the supplier code from Uc_Gys1 and the grid itself,
        ' with 合格数量 as the column it fills; ShowDialog blocks until the dialog closes.
        FLwjgysTx = New frmInput_txm("外加工验收单", Uc_Gys1.GetBh, DGV, "合格数量", "")
        FLwjgysTx.ShowDialog()
        ' Each row is then recalculated as if 合格数量 had changed, so its 合格数量2 is filled before the
        ' totals are summed once at the end.
        For R As Int32 = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(R, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim I As Int32
        ' The merge adds up 合格数量 for rows of the same product; the recalculation and totals that
        ' follow give the merged rows their 合格数量2 and update the labels.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "合格数量")
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' The helper's Dwbh is refreshed each time the supplier control loses focus, keeping it in
        ' step with Uc_Gys1 for later grid operations.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh()
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工验收单查询()
    End Sub

    Private Sub 导入外加工到货单的产品清单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入外加工到货单的产品清单ToolStripMenuItem.Click
        ' A current row is required because the imported products are inserted at its index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim Add_inf As New Class_MyInData
        ' InData_From_Djbh fills Add_inf from a chosen 外加工到货单; a False result stops here and
        ' leaves the grid unchanged.
        If Add_inf.InData_From_Djbh("外加工验收单", "外加工到货单", "") = False Then Exit Sub
        导入增加行(DGV.CurrentRow.Index, Add_inf, True)
    End Sub

    Private Sub btncreat_wjgrkd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_wjgrkd.Click
        ' Holding either save right on 外加工入库单 is enough; the handler stops only when both checks
        ' fail.
        If OC_Check_Ygqx("外加工入库单_存为待审核单", False, "") = False And OC_Check_Ygqx("外加工入库单_存为正式单", False, "") = False Then MsgBox("权限不够:您没有外加工入库单【保存为待审核单、正式单】的权限！") : Exit Sub
        '******************************************录入基本信息********************************
        Dim Add_inf As New Class_MyInData
        ' Row_INX starts at -1 so the first kept row goes to index 0; rows with no product number
        ' are skipped and leave no gaps in the arrays.
        Dim Row_INX As Int32 = -1
        Add_inf.IN_Read_ywlx = "外加工验收单"
        Dim MySpbh As String
        For R As Int32 = 0 To DGV.Rows.Count - 1
            MySpbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(R).Cells("产品编号").Value.ToString)
            If MySpbh = "" Then Continue For
            Row_INX = Row_INX + 1
            ' All six arrays are grown together with ReDim Preserve so they stay aligned by index.
            ' 合格数量 is used for both IN_SL and IN_yksl, and the other three arrays get -987654321.
            ReDim Preserve Add_inf.IN_spbh(Row_INX), Add_inf.IN_yksl(Row_INX), Add_inf.IN_SL(Row_INX), Add_inf.IN_DJ(Row_INX), Add_inf.IN_ZK(Row_INX), Add_inf.IN_SuiLi(Row_INX)
            Add_inf.IN_spbh(Row_INX) = MySpbh
            Add_inf.IN_SL(Row_INX) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("合格数量").Value.ToString)
            Add_inf.IN_yksl(Row_INX) = Add_inf.IN_SL(Row_INX)
            Add_inf.IN_DJ(Row_INX) = -987654321
            Add_inf.IN_ZK(Row_INX) = -987654321
            Add_inf.IN_SuiLi(Row_INX) = -987654321
        Next
        ' IN_Rec_num holds the upper bound, not the count; for example, three kept rows give 2.
        Add_inf.IN_Rec_num = Add_inf.IN_spbh.GetUpperBound(0)
        ' Arrays are reference types, so IN_Sou_Text now points to the same array as IN_spbh.
        Add_inf.IN_Sou_Text = Add_inf.IN_spbh
        '*****************************************************************打开窗体*************************************************
        Dim FWjgrk As frmyw_wjgrkd
        ' The returned form, when it is not Nothing, gets this form's supplier code and the rows
        ' inserted from index 0, and is then restored to normal size.
        FWjgrk = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库()
        If IsNothing(FWjgrk) = False Then
            FWjgrk.Uc_Gys1.SetBh(Uc_Gys1.GetBh)
            FWjgrk.导入增加行(0, Add_inf, False)
            FWjgrk.WindowState = FormWindowState.Normal
        End If
    End Sub
    '*******************************************************更改单据状态,备注***********************************************************
    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Check_JZ_Date tests the document date in DTPrq; on False the remark is not edited.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub '20121004 添加截止日期的判断
        Dim bh() As String = {TxtDjbh.Text}
        ' The current number is wrapped in a one-element array for Chg_Djbz_Window; when it
        ' returns True, the document is reloaded so the form shows the saved change.
        If Chg_Djbz_Window(bh, "外加工验收单") = True Then Load_Dj(TxtDjbh.Text) '列出这个对象的信息
    End Sub
    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub '20121004 添加截止日期的判断
        Dim bh() As String = {TxtDjbh.Text}
        If Chg_DjZT_Window(bh, "外加工验收单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnchg.Click
        ' Control.MousePosition is in screen coordinates, which is what this Show overload takes,
        ' so the menu opens at the cursor.
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub
    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        ' The chosen 生产任务单 number replaces the text box content exactly as returned.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        ' An empty number skips opening; otherwise the task note opens with mode 查看.
        If txtscrwdh.Text <> "" Then Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        UC_ywdj_pic_list1.Visible = Not (UC_ywdj_pic_list1.Visible)
        ' Called after the toggle so the link text matches the new visibility.
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub frmyw_wjgys_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' When the form opens in an editable state, with the save button both visible and enabled,
        ' btnchg and its status and remark menu are hidden.
        If BtnSave.Visible And BtnSave.Enabled Then
            btnchg.Visible = False
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        ' Passes the grid and True to Sp.lookdocpic to show product pictures.
        Sp.lookdocpic(DGV, True)
    End Sub

End Class
