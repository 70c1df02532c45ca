' Imports the project's shared modules that the calls below rely on, then declares part of the
' arrival-document form. Imported record arrays are written into the grid DGV through 导入增加行, and
' Re_Cmp_RowVal and Re_Cmp_HjVal keep each row's two quantity columns and the quantity and weight
' total labels in step. The bar-code dialog and merge handlers change rows, then recompute every
' row and the totals. btncreat_cgysd does the reverse: it gathers the grid rows into a
' Class_MyInData and passes that to another form's 导入增加行.
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MainWindow_Menu
Imports lanrinia.MyYgxx
Partial Public Class frmyw_cgdhd
    Inherits System.Windows.Forms.Form

    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm_Proc As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last index, so -1 means the arrays are empty.
            If (MyInData.IN_Rec_num = -1) Then
                导入增加行 = False
                Exit Function
            End If
            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted around it.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            ' The progress form is given the record count, for example 5 when IN_Rec_num is 4.
            frm_Proc = New frmproc_in(1, MyInData.IN_Rec_num + 1)

            frm_Proc.Show(Me)
            ' Clears the error log so the report shows only this import's failures.
            MyInData.InData_Err_Init()


            If (MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "") Then
                Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            End If

            ' "-987654321" is treated as no value here and in the detail remarks, so the current
            ' text is kept.
            If (MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321") Then
                cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If


            If (MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321") Then
                cmbcg_type.Text = MyInData.IN_Ret_inck
            End If

            txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh
            Dim I = Start_Row
            Dim j As Integer
            For j = 0 To MyInData.IN_Rec_num
                ' When the progress form's end flag is set, the import stops. DoEvents lets that
                ' form process input between records.
                If frm_Proc.Get_End_Flag = True Then
                    Exit For
                Else
                    frm_Proc.Add_1()
                    Application.DoEvents()
                End If

                If I > (DGV.Rows.Count - 1) Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                End If
                If (DGV.Rows(I).Cells("产品编号").Value.ToString <> "") Then
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I, 1)
                End If

                If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(j), I, "采购到货单", Uc_Gys1.GetBh()) = False Then
                    ' Errors are logged with the source text and the one-based record number j +
                    ' 1.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(j), j + 1)
                    Continue For
                End If

                DGV.Rows(I).Cells("到货数量").Value = MyInData.IN_SL(j)
                ' IN_Mxbz is optional and is read only when it has been allocated.
                If Not IsNothing(MyInData.IN_Mxbz) Then
                    If (MyInData.IN_Mxbz(j) <> "-987654321") Then
                        DGV.Rows(I).Cells("备注").Value = MyInData.IN_Mxbz(j)
                    End If
                End If

                ' For a purchase-order source, the row also gets the order number and the order
                ' quantity, which is the same IN_SL value. It also gets the already-arrived
                ' quantity from IN_Pd_Qsl.
                If MyInData.IN_Read_ywlx = "采购订单" Then
                    DGV.Rows(I).Cells("采购订单编号").Value = MyInData.IN_Ret_Djbh
                    DGV.Rows(I).Cells("到货数量").Value = MyInData.IN_SL(j)
                    DGV.Rows(I).Cells("订单数").Value = MyInData.IN_SL(j)
                    DGV.Rows(I).Cells("已到货数").Value = MyInData.IN_Pd_Qsl(j)
                End If

                ' Derives 到货数量2 from the new 到货数量 and formats the row.
                Re_Cmp_RowVal(I, "到货数量")

                I = I + 1
            Next

            If frm_Proc.Visible = True Then
                frm_Proc.Close()
            End If

            If I > (DGV.Rows.Count - 1) Then
                I = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' After a full loop j is IN_Rec_num + 1, for example 5 with IN_Rec_num 4. It is
            ' clamped back so the report gets the last index. After a stop, j is the first record not
            ' read, so it steps back one.
            If j > MyInData.IN_Rec_num Then
                j = MyInData.IN_Rec_num
            Else
                j = j - 1
            End If
            ' The error report is shown only when the caller asks for it.
            If Prompt_Flag = True Then
                MyInData.InData_Err_Disp_Report(j, "")
            End If
            导入增加行 = True
        Catch ex As Exception
            MessageBox.Show("导入记录数据失败!" + vbCrLf + ex.Message)
            导入增加行 = False
        Finally
            ' Closes and disposes the progress form on both success and failure.
            If frm_Proc IsNot Nothing Then
                If frm_Proc.Visible = True Then
                    frm_Proc.Close()
                End If
                frm_Proc.Dispose()
            End If
            Re_Cmp_HjVal()
        End Try
    End Function
    ''' <summary>
    ''' Sums 到货数量, and 到货数量 times 单品重量 as the weight, over rows that have a product code.
    ''' Non-numeric quantities and weights count as zero.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim Hj_Sl As Decimal = 0
            ' Both sums skip rows whose product code is empty. The weight adds to the total only
            ' when the quantity is numeric as well. For example, a quantity of 3 and a unit weight
            ' of 2.5 add 7.5.
            Dim Hj_Je As Decimal = 0
            Dim Hj_Zl As Decimal = 0
            For I = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString <> "" Then

                    If IsNumeric(DGV.Rows(I).Cells("到货数量").Value) Then
                        Hj_Sl = Hj_Sl + CDec(DGV.Rows(I).Cells("到货数量").Value)
                        If IsNumeric(DGV.Rows(I).Cells("单品重量").Value) Then
                            Hj_Zl = Hj_Zl + CDec(DGV.Rows(I).Cells("到货数量").Value) * CDec(DGV.Rows(I).Cells("单品重量").Value)
                        End If
                    End If

                End If
            Next

            ' Both labels use the shared OC_format_Num format.
            LBhjsl.Text = Hj_Sl.ToString(OC_format_Num)
            lbhjzl.Text = Hj_Zl.ToString(OC_format_Num)
            Re_Cmp_HjVal = True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" + vbCrLf + ex.Message)
            Re_Cmp_HjVal = False
        End Try
    End Function
    ''' <summary>
    ''' Recomputes row R after a change to ChgSouColName. A change to 到货数量 converts the value into
    ''' 到货数量2, and a change to 到货数量2 converts it back, each through the row's product code. Any
    ''' other column name converts nothing. Non-numeric cells are read as 0. The row is then
    ''' reformatted. On an exception it shows a message and returns False.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim pdbh = ""
        Dim DpWeight As Decimal = 0
        Dim DWsl, DWsl2 As Decimal
        Try
            pdbh = DGV.Rows(R).Cells("产品编号").Value.ToString

            DWsl = 0
            ' The numeric string is assigned to a Decimal through implicit conversion.
            If IsNumeric(DGV.Rows(R).Cells("到货数量").Value.ToString) Then
                DWsl = DGV.Rows(R).Cells("到货数量").Value.ToString
            End If

            DWsl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量2").Value.ToString) Then
                DWsl2 = DGV.Rows(R).Cells("到货数量2").Value.ToString
            End If


            DpWeight = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                DpWeight = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If

            Select Case ChgSouColName
                Case "到货数量"

                    ' The last two arguments pass the same -987654321 marker used elsewhere for no
                    ' value.
                    DGV.Rows(R).Cells("到货数量2").Value = Cmp_DwSL_To_Dw2SL(pdbh, DWsl, "-987654321", "-987654321")
                Case "到货数量2"
                    DGV.Rows(R).Cells("到货数量").Value = Cmp_Dw2SL_To_DwSL(pdbh, DWsl2)
            End Select


            ' The quantities are read again after the conversion, because one of them may have
            ' just been rewritten.
            DWsl = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量").Value.ToString) Then
                DWsl = DGV.Rows(R).Cells("到货数量").Value.ToString
            End If

            DWsl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("到货数量2").Value.ToString) Then
                DWsl2 = DGV.Rows(R).Cells("到货数量2").Value.ToString
            End If

            DpWeight = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                DpWeight = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If

            ' Reformats the cells of row R.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)


            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function
    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        ' The row move is handled by the grid's YwDjTable helper.
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub
    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Only a Yes answer resets the grid through Dgv_init.
        If (MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = DialogResult.No) Then
        Else
            Dgv_init()
        End If
    End Sub
    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' An empty result means there is no previous document. Otherwise that document is opened,
        ' and this form closes only when LOC_Int_LookNextDj_New_Window_Open is 0.
        Dim updjbh As String = Get_Up_Djbh(TxtDjbh.Text, "采购到货单")
        If (updjbh = "") Then
            MessageBox.Show("没有找到上一张单据!")
        Else
            Ywdj_Look_DJ(updjbh, "采购到货单", False, "", False)
            If (LOC_Int_LookNextDj_New_Window_Open = 0) Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        ' Same flow as the previous-document button, but for the next document number.
        Dim updjbh As String = Get_Down_Djbh(TxtDjbh.Text, "采购到货单")
        If (updjbh = "") Then
            MessageBox.Show("没有找到下一张单据!")
        Else
            Ywdj_Look_DJ(updjbh, "采购到货单", False, "", False)
            If (LOC_Int_LookNextDj_New_Window_Open = 0) Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("采购到货单", TxtDjbh.Text)
    End Sub
    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The dialog receives the grid and the 到货数量 column name. Once it closes, every row and the
        ' totals are recomputed from whatever it entered.
        Dim frm_input = New frmInput_txm("采购到货单", Uc_Gys1.GetBh(), DGV, "到货数量", "")
        frm_input.ShowDialog()
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "到货数量")
        Next

        Re_Cmp_HjVal()
    End Sub
    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer
        ' Dgv_SampCpbh_Megre rewrites rows keyed on 到货数量, so every row and the totals are
        ' recomputed afterwards.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "到货数量")
        For i = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "到货数量")
        Next
        Re_Cmp_HjVal()
    End Sub
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("采购业务")
    End Sub
    Private Sub 导入采购订单的产品清单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导入采购订单的产品清单ToolStripMenuItem.Click
        ' A selected row is required because the import starts at the current row's index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData = New Class_MyInData

        ' When no source document is read, nothing is imported.
        If MyInData.InData_From_Djbh("采购到货单", "采购订单", "") = False Then
            Exit Sub
        End If

        导入增加行(DGV.CurrentRow.Index, MyInData, True)
    End Sub
    Private Sub Uc_gys1_LostFocus(sender As Object, e As EventArgs) Handles Uc_Gys1.LostFocus
        ' Keeps the grid helper's Dwbh in step with the supplier control whenever that control
        ' loses focus.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub
    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        Menu_采购到货单查询()
    End Sub

    Private Sub btncreat_cgysd_Click(sender As Object, e As EventArgs) Handles btncreat_cgysd.Click

        '权限检查:采购验收
        If (OC_Check_Ygqx("采购验收_存为待审核单", False, "") = False And OC_Check_Ygqx("采购验收_存为正式单", False, "") = False) Then
            MsgBox("权限不够:您没有采购验收单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If


        Dim myin = New Class_MyInData

        Dim cpbm As String
        ' i starts at -1, so the first kept row lands at index 0.
        Dim i As Integer = -1
        myin.IN_Read_ywlx = "采购到货单"
        myin.IN_Ret_inck = cmbcg_type.Text
        ' Rows without a product code are skipped. Each kept row grows the four arrays by one
        ' element with ReDim Preserve.
        For RowIndex = 0 To DGV.Rows.Count - 1
            cpbm = OC_DbFiledVal_Ret_StrVal(DGV.Rows(RowIndex).Cells("产品编号").Value.ToString)
            If (cpbm = "") Then
                Continue For
            End If
            i = i + 1
            ReDim Preserve myin.IN_spbh(i)
            ReDim Preserve myin.IN_SL(i)
            ReDim Preserve myin.IN_Pd_Qje(i)
            ReDim Preserve myin.IN_DDbh(i)

            myin.IN_spbh(i) = cpbm
            myin.IN_SL(i) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(RowIndex).Cells("到货数量").Value.ToString)
            myin.IN_Pd_Qje(i) = 0
            myin.IN_DDbh(i) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(RowIndex).Cells("采购订单编号").Value.ToString)

        Next

        ' IN_Rec_num is set to the last index, matching how 导入增加行 loops from 0 to IN_Rec_num.
        myin.IN_Rec_num = myin.IN_spbh.GetUpperBound(0)
        ' The source text shares the product-code array, so logged errors quote the product code.
        myin.IN_Sou_Text = myin.IN_spbh

        Dim frm = Menu_采购验收()


        ' Menu_采购验收 may return Nothing, in which case nothing is filled.
        If IsNothing(frm) = False Then
            frm.Uc_Gys1.SetBh(Uc_Gys1.GetBh)
            ' The supplier is set before the rows are imported. False is passed as the prompt
            ' flag.
            frm.导入增加行(0, myin, False)
            frm.cmbcg_type.Text = cmbcg_type.Text
            frm.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Both change menus proceed only when Check_JZ_Date accepts the document date. The form
        ' then reloads the document once the change window reports success.
        If Check_JZ_Date(DTPrq.Value) = False Then
            Exit Sub
        End If

        ' The change window takes a list of document numbers, and here it holds only the current
        ' one.
        Dim DjList(0) As String

        DjList(0) = TxtDjbh.Text
        If Chg_Djbz_Window(DjList, "采购到货单") = True Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub
    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim DjList(0) As String

        DjList(0) = TxtDjbh.Text
        If Chg_DjZT_Window(DjList, "采购到货单") = True Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub
    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' Opens the change menu at the current mouse position.
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        ' Fills the field with whatever number Select_Djbh returns for 生产任务单.
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub
    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        ' Opens the linked document only when a number has been entered.
        If txtscrwdh.Text <> "" Then
            Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list, then updates the link text to match.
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
    Private Sub frmyw_cgdhd_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The change button is hidden while the save button is both visible and enabled.
        If (BtnSave.Visible = True And BtnSave.Enabled = True) Then
            btnchg.Visible = False
        End If
    End Sub
    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub
End Class
