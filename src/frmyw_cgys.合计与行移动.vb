' Handles the grid's row commands for the 采购验收 document: deleting, moving, merging and clearing
' rows, importing rows, and stepping to the previous or next document. All imports go through
' 导入增加行, which takes records from a Class_MyInData. It fills one grid row per record, starting at
' the current row, and pulls order figures for rows that carry a 采购订单编号. Re_Cmp_RowVal keeps each
' quantity column in step with its "2" counterpart for a single row. Re_Cmp_HjVal then sums the
' rows into the three total labels, so it must run after any change that adds, removes or alters
' row quantities.
Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deleting rows changes what the totals cover, so each delete command ends by recomputing the
    ''' total labels.
    ''' </summary>
    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(Me.DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        ' "产品编号" is the column that tells filled rows from empty ones, the same test Re_Cmp_HjVal
        ' uses to skip rows.
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(Me.DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(Me.DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    ''' <summary>
    ''' Needs a current row, because imported records are placed starting at that row's index.
    ''' </summary>
    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As New Class_MyInData()

        Dim frm As New frmIn_Data("采购验收", MyInData)

        ' Opens the dialog at the mouse, 30 px higher; if it would run past the primary screen's
        ' bottom, it is lifted. For example, with screen height 1080, form height 400 and mouse Y
        ' 900, Top becomes 870, 870+400 > 1080, so Top is set to 630.
        frm.Left = Control.MousePosition.X
        frm.Top = Control.MousePosition.Y - 30
        If frm.Top + frm.Height > Screen.PrimaryScreen.Bounds.Height Then
            frm.Top = Screen.PrimaryScreen.Bounds.Height - frm.Height - 50
        End If
        Dim Dlg_Result As Windows.Forms.DialogResult = frm.ShowDialog
        ' The dialog result is captured before Dispose; only MyInData is used after this.
        frm.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        导入增加行(Me.DGV.CurrentRow.Index, MyInData, True)
    End Sub
    ''' <summary>
    ''' Returns False without touching the grid when IN_Rec_num is -1. Otherwise records 0 through
    ''' IN_Rec_num, that is IN_Rec_num+1 records, go into consecutive rows from Start_Row. Records
    ''' that Add_row rejects are logged rather than stopping the import, so True can come back with
    ''' some records unplaced. Either way the Finally block recomputes the totals.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Frm_Process_In As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then
                Return (False)
            End If

            ' Moving the current cell and calling EndEdit commits any edit in progress before rows
            ' start being inserted around it.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()
            ' The progress form counts from 1 to the number of records.
            Frm_Process_In = New frmproc_in(1, MyInData.IN_Rec_num + 1)

            Frm_Process_In.Show(Me)
            MyInData.InData_Err_Init()

            ' The supplier is set before the loop because Add_row receives Uc_Gys1.GetBh() for
            ' each record.
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then
                Me.Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)
            End If

            ' An empty value or "-987654321" leaves the combo box as it was; the same rule applies
            ' to cmbcg_type below.
            If MyInData.IN_Ret_djbz <> "" And MyInData.IN_Ret_djbz <> "-987654321" Then
                Me.cmbdjbz.Text = MyInData.IN_Ret_djbz
            End If

            If MyInData.IN_Ret_inck <> "" And MyInData.IN_Ret_inck <> "-987654321" Then
                Me.cmbcg_type.Text = MyInData.IN_Ret_inck
            End If

            Me.txtscrwdh.Text = MyInData.IN_Ret_Scrwd_Djbh

            Dim R As Integer = Start_Row
            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num
                ' The progress form can end the import early, and DoEvents lets it handle that
                ' click while the loop runs.
                If Frm_Process_In.Get_End_Flag = True Then Exit For
                Frm_Process_In.Add_1()
                Application.DoEvents()
                ' Once R passes the last row, an empty row is appended so that row R exists.
                If R > Me.DGV.Rows.Count - 1 Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)
                End If

                ' An occupied target row is not overwritten: an empty row is inserted at R and
                ' pushes it down. For example, with Start_Row 2 holding a product, each record
                ' goes in above it, and the old row ends up after the last imported one.
                If Me.DGV.Rows(R).Cells("产品编号").Value.ToString <> "" Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, R, 1)
                End If
                ' A rejected record is logged with its source text and 1-based number; R still
                ' advances below.
                If Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(i), R, "采购验收", Me.Uc_Gys1.GetBh()) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    ' Both quantities start at the imported amount, and Re_Cmp_RowVal then fills
                    ' their second-unit columns.
                    Me.DGV.Rows(R).Cells("总数量").Value = MyInData.IN_SL(i)
                    Me.DGV.Rows(R).Cells("合格数量").Value = MyInData.IN_SL(i)
                    If Not IsNothing(MyInData.IN_Mxbz) Then
                        If MyInData.IN_Mxbz(i) <> "-987654321" Then
                            Me.DGV.Rows(R).Cells("备注").Value = MyInData.IN_Mxbz(i)
                        End If
                    End If
                    Me.Re_Cmp_RowVal(R, "总数量")
                    Me.Re_Cmp_RowVal(R, "合格数量")
                    ' For 采购订单 imports the whole document number is used; for 采购到货单 each line
                    ' carries its own order number. Other source types leave the cell unchanged.
                    Select Case MyInData.IN_Read_ywlx
                        Case "采购订单"
                            Me.DGV.Rows(R).Cells("采购订单编号").Value = MyInData.IN_Ret_Djbh
                        Case "采购到货单"
                            Me.DGV.Rows(R).Cells("采购订单编号").Value = MyInData.IN_DDbh(i)
                    End Select

                    If Me.DGV.Rows(R).Cells("采购订单编号").Value <> "" Then
                        Dim DJ_Sl As Decimal = 0
                        Dim DJAlreadyRksl As Decimal = 0
                        Dim DJAlreadyCksl As Decimal = 0
                        Dim DJ_Pdqsl As Decimal = 0
                        Dim DJ_Pdqje As Decimal = 0
                        Dim DJ_Yksl As Decimal = 0
                        ' Looks up the order line for this product. When it is found, 已累计验收总数 is
                        ' Pdqje+Yksl and 已累计验收合格 is Pdqje. The row quantity is then cut by
                        ' IN_Pd_Qje(i): for example, IN_SL 100 and IN_Pd_Qje 30 give 总数量 and 合格数量
                        ' of 70.
                        If MyProg.Mdl_公共子程序.Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("采购订单", "采购验收", Me.DGV.Rows(R).Cells("采购订单编号").Value, Me.DGV.Rows(R).Cells("产品编号").Value, DJ_Sl, DJAlreadyRksl, DJAlreadyCksl, DJ_Pdqsl, DJ_Pdqje, DJ_Yksl) Then
                            Me.DGV.Rows(R).Cells("订单数").Value = DJ_Sl
                            Me.DGV.Rows(R).Cells("已累计验收总数").Value = DJ_Pdqje + DJ_Yksl
                            Me.DGV.Rows(R).Cells("已累计验收合格").Value = DJ_Pdqje

                            '要在行内容计算后在计算
                            Me.DGV.Rows(R).Cells("总数量").Value = MyInData.IN_SL(i) - MyInData.IN_Pd_Qje(i)
                            Me.DGV.Rows(R).Cells("合格数量").Value = Me.DGV.Rows(R).Cells("总数量").Value
                            Me.Re_Cmp_RowVal(R, "总数量")
                            Me.Re_Cmp_RowVal(R, "合格数量")
                        Else
                            ' With no order line found, the three order figures are zeroed rather
                            ' than left blank.
                            Me.DGV.Rows(R).Cells("订单数").Value = 0
                            Me.DGV.Rows(R).Cells("已累计验收总数").Value = 0
                            Me.DGV.Rows(R).Cells("已累计验收合格").Value = 0
                        End If
                    End If
                End If

                R = R + 1
            Next
            If Frm_Process_In.Visible = True Then
                Frm_Process_In.Close()
            End If

            ' After the loop R is one past the last filled row. If that lies beyond the grid, it
            ' is clamped to the last row and the current cell moves there in the same column.
            If R > Me.DGV.Rows.Count - 1 Then
                R = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(R).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' A full loop leaves i at IN_Rec_num + 1. It is clamped back to the last valid index
            ' for the report. After a stop, i is the first record not read, so it steps back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            ' The error report is shown only when the caller asks for a prompt.
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(i, "")

            Return (True)
        Catch ex As Exception
            ' A failure returns False, and rows already filled stay in the grid.
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return (False)
        Finally
            ' The Finally block also runs on the early return at IN_Rec_num -1, when the progress
            ' form is still Nothing, hence the check. It recomputes the totals whichever way the
            ' function ends.
            If Frm_Process_In IsNot Nothing AndAlso Frm_Process_In.Visible = True Then
                Frm_Process_In.Close()
            End If
            Re_Cmp_HjVal()
        End Try
    End Function
    ''' <summary>
    ''' Sums 总数量, 不合格数量 and 合格数量 over rows whose 产品编号 is not empty. Non-numeric cells add nothing:
    ''' rows with 总数量 5, "" and 3 give 8. Any exception shows a message, returns False and leaves
    ''' the labels as they were.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ_ZSL As Decimal = 0
            Dim HJ_BHGSL As Decimal = 0
            Dim HJ_HGSL As Decimal = 0
            Dim i As Integer
            For i = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("产品编号").Value.ToString <> "" Then
                    If IsNumeric(DGV.Rows(i).Cells("总数量").Value) = True Then
                        HJ_ZSL = HJ_ZSL + CDec(DGV.Rows(i).Cells("总数量").Value)
                    End If
                    If IsNumeric(DGV.Rows(i).Cells("不合格数量").Value) Then
                        HJ_BHGSL = HJ_BHGSL + CDec(DGV.Rows(i).Cells("不合格数量").Value)
                    End If
                    If IsNumeric(DGV.Rows(i).Cells("合格数量").Value) Then
                        HJ_HGSL = HJ_HGSL + CDec(DGV.Rows(i).Cells("合格数量").Value)
                    End If
                End If
            Next
            ' All three totals are shown with the OC_format_Num format string.
            Me.LBhjsl.Text = HJ_ZSL.ToString(OC_format_Num)
            Me.lbhjbhgsl.Text = HJ_BHGSL.ToString(OC_format_Num)
            Me.lbhjhgsl.Text = HJ_HGSL.ToString(OC_format_Num)
            Return (True)
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return (False)
        End Try
    End Function
    ''' <summary>
    ''' ChgSouColName names the column that changed, and its paired column is recomputed from it.
    ''' 总数量, 不合格数量 and 合格数量 convert to their "2" columns through Cmp_DwSL_To_Dw2SL, and the "2"
    ''' columns convert back through Cmp_Dw2SL_To_DwSL. Any other name converts nothing, and the row
    ''' is only reformatted.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim Cp_bh As String = ""
        Dim CP_Zl As Decimal = 0
        Dim RK_zl, CK_zl As Decimal
        Dim Rk_Sl As Decimal = 0
        Dim Rk_Sl2 As Decimal = 0
        Dim RK_CB As Decimal = 0
        Dim Rk_bhg_Sl As Decimal = 0
        Dim Rk_bhg_Sl2 As Decimal = 0
        Dim Ck_CB As Decimal = 0
        Dim RK_je, CK_je As Decimal
        RK_je = 0
        CK_je = 0

        Try
            Cp_bh = Me.DGV.Rows(R).Cells("产品编号").Value.ToString

            CP_Zl = 0
            ' Cells that are empty or not numeric count as 0 in every read below.
            If IsNumeric(DGV.Rows(R).Cells("总数量").Value.ToString) = True Then
                CP_Zl = CDec(DGV.Rows(R).Cells("总数量").Value.ToString)
            End If
            RK_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("总数量2").Value.ToString) = True Then
                RK_zl = CDec(DGV.Rows(R).Cells("总数量2").Value.ToString)
            End If
            CK_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                CK_zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If
            RK_CB = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                RK_CB = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If
            Rk_Sl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量").Value.ToString) = True Then
                Rk_Sl = CDec(Me.DGV.Rows(R).Cells("合格数量").Value.ToString)
            End If
            Rk_Sl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString) = True Then
                Rk_Sl2 = CDec(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString)
            End If
            Rk_bhg_Sl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString) = True Then
                Rk_bhg_Sl = CDec(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString)
            End If
            Rk_bhg_Sl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString) = True Then
                Rk_bhg_Sl2 = CDec(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString)
            End If
            Ck_CB = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Ck_CB = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If

            ' Only the partner of the changed column is written; the changed value itself is kept
            ' as entered.
            Select Case ChgSouColName
                Case "总数量"
                    Me.DGV.Rows(R).Cells("总数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cp_bh, _
                        CP_Zl, "-987654321", "-987654321")
                Case "总数量2"
                    Me.DGV.Rows(R).Cells("总数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cp_bh, RK_zl)
                Case "不合格数量"
                    Me.DGV.Rows(R).Cells("不合格数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cp_bh, _
                    Rk_bhg_Sl, "-987654321", "-987654321")
                Case "不合格数量2"
                    Me.DGV.Rows(R).Cells("不合格数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cp_bh, Rk_bhg_Sl2)
                Case "合格数量"
                    Me.DGV.Rows(R).Cells("合格数量2").Value = MyProg.Mdl_公共子程序.Cmp_DwSL_To_Dw2SL(Cp_bh, _
                    Rk_Sl, "-987654321", "-987654321")
                Case "合格数量2"
                    Me.DGV.Rows(R).Cells("合格数量").Value = MyProg.Mdl_公共子程序.Cmp_Dw2SL_To_DwSL(Cp_bh, Rk_Sl2)
            End Select

            CP_Zl = 0
            If IsNumeric(DGV.Rows(R).Cells("总数量").Value.ToString) = True Then
                CP_Zl = CDec(DGV.Rows(R).Cells("总数量").Value.ToString)
            End If
            RK_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("总数量2").Value.ToString) = True Then
                RK_zl = CDec(DGV.Rows(R).Cells("总数量2").Value.ToString)
            End If
            CK_zl = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) = True Then
                CK_zl = CDec(DGV.Rows(R).Cells("单品重量").Value.ToString)
            End If
            RK_CB = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                RK_CB = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If
            Rk_Sl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量").Value.ToString) = True Then
                Rk_Sl = CDec(Me.DGV.Rows(R).Cells("合格数量").Value.ToString)
            End If
            Rk_Sl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString) = True Then
                Rk_Sl2 = CDec(Me.DGV.Rows(R).Cells("合格数量2").Value.ToString)
            End If
            Rk_bhg_Sl = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString) = True Then
                Rk_bhg_Sl = CDec(Me.DGV.Rows(R).Cells("不合格数量").Value.ToString)
            End If
            Rk_bhg_Sl2 = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString) = True Then
                Rk_bhg_Sl2 = CDec(Me.DGV.Rows(R).Cells("不合格数量2").Value.ToString)
            End If
            Ck_CB = 0
            If IsNumeric(Me.DGV.Rows(R).Cells("成本单价").Value.ToString) = True Then
                Ck_CB = CDec(Me.DGV.Rows(R).Cells("成本单价").Value.ToString)
            End If

            ' The row's cells are formatted after the conversion has written its values.
            Class_Ywdj_Table.cell_val_format(Me.DGV, "", R)
            Return (True)
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Moving rows keeps the same set of rows, so the totals are not recomputed here.
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Up(Me.DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Row_Move_Down(Me.DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        ' Runs only after the user confirms; Dgv_init resets the grid.
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim Djbh_Up As String

        ' The previous document number is found relative to the one in TxtDjbh. An empty result
        ' means there is none, and nothing is opened.
        Djbh_Up = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(Me.TxtDjbh.Text, "采购验收")
        If Djbh_Up = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh_Up, "采购验收", False, "", False)

        ' When LOC_Int_LookNextDj_New_Window_Open is 0, this form closes, so the opened document
        ' takes its place instead of adding a window.
        If Mdl_全局变量.LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim Djbh_down As String

        ' Works like the previous-document button, but steps forward.
        Djbh_down = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(Me.TxtDjbh.Text, "采购验收")
        If Djbh_down = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh_down, "采购验收", False, "", False)

        If Mdl_全局变量.LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("采购验收", Me.TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim frm As frmInput_txm
        ' The dialog edits DGV directly, with 合格数量 as its quantity column. Afterwards every row's
        ' 合格数量 is converted and the totals refreshed.
        frm = New frmInput_txm("采购验收", Uc_Gys1.GetBh(), Me.DGV, "合格数量", "")
        frm.ShowDialog()
        Dim i As Integer
        For i = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub


    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim i As Integer
        ' Rows with the same product are merged by 合格数量; every row is then reconverted from 合格数量
        ' before the totals are summed.
        Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "合格数量")
        For i = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "合格数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        MyProg.Mdl_公共子程序.Show_Help("采购业务")
    End Sub

    Private Sub Uc_gys1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_Gys1.LostFocus
        ' Keeps the grid table's Dwbh in step with the supplier chosen in Uc_Gys1.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_Gys1.GetBh()
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_采购验收单查询()
    End Sub

    Private Sub 导入采购订单的产品清单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入采购订单的产品清单ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim My_InData As New Class_MyInData()

        ' InData_From_Djbh fills My_InData from a chosen 采购订单. False stops here before anything is
        ' imported.
        If My_InData.InData_From_Djbh("采购验收", "采购订单", "") = False Then
            Exit Sub
        End If

        导入增加行(Me.DGV.CurrentRow.Index, My_InData, True)


    End Sub

    Private Sub 导入采购到货单的产品清单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入采购到货单的产品清单ToolStripMenuItem.Click
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim My_InData As New Class_MyInData()

        ' Works like the 采购订单 import, but the source is a 采购到货单, whose lines carry their own order
        ' numbers into 采购订单编号.
        If My_InData.InData_From_Djbh("采购验收", "采购到货单", "") = False Then
            Exit Sub
        End If

        导入增加行(Me.DGV.CurrentRow.Index, My_InData, True)
    End Sub


End Class
