' Saving and row editing for the outsourced-processing receipt form ("外加工入库单"). Save_dj checks the
' document, asks whether to save as audited or pending, then rewrites its header and detail rows
' inside one CNmain transaction. It reads the totals from labels that Re_Cmp_HjVal keeps filled,
' so every handler that changes rows recomputes them. Re_Cmp_RowVal derives a row's second-unit
' quantity, amount or price, weight and cost from its cells. 导入增加行 is the shared import path that
' inserts records into DGV row by row. Option Strict Off lets the code assign the cells' text
' straight to Decimal variables.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the saved document number, or "" whenever a check fails, the user cancels or an
    ''' error occurs. Sou_djbh decides the mode: empty means a new document, non-empty means the
    ''' stored document with that number is replaced.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Trans_flag As Boolean = False

        Dim Dr As OleDbDataReader = Nothing

        Dim tmpcn As New Class_SP

        Try

            Dim Dgv_Sp_ID As Integer = -1
            Dim Djzb As lanrinia.MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim Djmx() As lanrinia.MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

            ' These checks run before any dialog or transaction, so failing them leaves nothing to
            ' undo.
            If Mdl_公共子程序.END_QCJZ(False) = False Then Return ""
            If Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Return ""

            If Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            ' Yes in this dialog saves as audited and No saves as pending; any other result
            ' cancels. When the stored document was already audited, btnyd is hidden.
            Dim SaveType As Frmdjsavetype_select = New Frmdjsavetype_select("外加工入库单")
            If SaveType Is Nothing OrElse SaveType.IsDisposed Then Return ""
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                SaveType.btnyd.Visible = False
            End If
            Dim ret As Integer = SaveType.ShowDialog() : SaveType.Dispose()

            Select Case ret
                Case DialogResult.Yes
                    Dj_Sh_Flag = True
                Case DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            If Check_DGV_spkc() = False Then Return ""

            Me.Cursor = Cursors.WaitCursor

            ' From here on, every early Return "" leaves Trans_flag True, so the Finally block
            ' rolls the transaction back.
            CNmain.BeginTransaction()

            Trans_flag = True

            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
                ' The number is checked for reuse only when it was changed. Both numbers are
                ' upper-cased for the comparison.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    ' The -1 check refuses a new number that another document already uses.
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工入库单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Return ""
                    End If
                End If
                ' This check runs only when a pending document is being saved as audited. It
                ' refuses a number that the 1 check finds, and the message reports that the number
                ' is already audited.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工入库单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" + vbCrLf + vbCrLf + "1.是否重复审核此单据" + vbCrLf + "2.可以修改单据编号,再保存审核") : Return ""
                    End If
                End If

                '--作废
                If Sou_Dj_Sh_Flag = True Then
                    ' An already audited source document goes through Dj_ZF before its rows are
                    ' deleted; if that fails, the save stops and is rolled back.
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If

                ' When editing, the rows stored under the source number are deleted before being
                ' added again, so a save is delete-then-add inside one transaction.
                If (lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(New String() {Sou_djbh}, "外加工入库单", True, False, False)) = False Then Return ""
            Else
                ' For a new document, a typed number that is already in use is replaced by a fresh
                ' one from GetORSet_New_Djbh. A free number is passed to
                ' Compute_Djbh_Lsh_And_Update_Currlsh instead.
                If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工入库单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = lanrinia.MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("外加工入库单", True, True)
                Else
                    lanrinia.MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("外加工入库单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""

            End If

            Call lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(Djzb)
            Djmx = Nothing
            Djzb.Ywlx = "外加工入库单"
            Djzb.Djbh = TxtDjbh.Text
            ' The supplier code is stored as the unit number, with the unit type fixed to "供应商".
            Djzb.Dwbh = Uc_Gys1.GetBh() : Djzb.Dwlx = "供应商"

            Djzb.ZF = Dj_ZF_Flag
            Djzb.Already_SH_Flag = Dj_Sh_Flag
            Djzb.TH = Dj_TH_Flag
            Djzb.rq = DTPrq.Value
            Djzb.ck = cmbck.Text
            Djzb.Jsr = CmbJsr.GetGh()
            Djzb.Dj_State = cmbDj_State.Text
            Djzb.Scrw_Djbh = txtscrwdh.Text '生产任务单编号
            Djzb.Jqbh = OC_Curr_jqbh
            Djzb.Zdr = OC_Curr_Gh
            Djzb.djbz = cmbdjbz.Text
            ' The totals are parsed back from the label texts Re_Cmp_HjVal wrote, so those labels
            ' must be current and hold numbers, or CDec throws and the save is rolled back.
            Djzb.Hjsl = CDec(LBhjsl.Text)
            Djzb.Hjzl = CDec(lbhjzl.Text)
            Djzb.Hjje = CDec(lbhjje.Text)
            Djzb.Hjcbje = CDec(lbhjcb.Text)
            Djzb.Sendywlx = cmbsendywlx.Text
            Djzb.SendBz = cmbsendbz.Text

            Dgv_Sp_ID = -1
            ' Rows with an empty 产品编号 are skipped and the array grows by one for each row kept.
            ' For example, grid rows [A, empty, B] give Djmx(0)=A and Djmx(1)=B, with Dgv_Sp_ID
            ' ending at 1.
            For i As Integer = 0 To DGV.Rows.Count - 1

                Dim Tmpcpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If Tmpcpbh = "" Then Continue For

                Dgv_Sp_ID += 1

                ReDim Preserve Djmx(Dgv_Sp_ID)

                lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Djmx(Dgv_Sp_ID))
                Djmx(Dgv_Sp_ID).djbh = Djzb.Djbh
                Djmx(Dgv_Sp_ID).Ywlx = "外加工入库单"
                Djmx(Dgv_Sp_ID).Already_SH_Flag = Dj_Sh_Flag
                Djmx(Dgv_Sp_ID).Cpbh = Tmpcpbh

                Djmx(Dgv_Sp_ID).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
                Djmx(Dgv_Sp_ID).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("加工单价").Value.ToString)
                Djmx(Dgv_Sp_ID).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)
                Djmx(Dgv_Sp_ID).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)

                Djmx(Dgv_Sp_ID).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("金额").Value.ToString)
                Djmx(Dgv_Sp_ID).Jk_Flag = OC_DbFiledVal_Ret_BooleanVal(DGV.Rows(i).Cells("结款").Value)
                Djmx(Dgv_Sp_ID).Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("备注").Value.ToString)
                Djmx(Dgv_Sp_ID).Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("批次").Value.ToString)
                Djmx(Dgv_Sp_ID).Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("单品重量").Value.ToString)
                Djmx(Dgv_Sp_ID).Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("重量小计").Value.ToString)
                Djmx(Dgv_Sp_ID).cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("成本单价").Value.ToString)
                Djmx(Dgv_Sp_ID).cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("成本金额").Value.ToString)
                Djmx(Dgv_Sp_ID).Bzq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("保质期").Value.ToString)
                Djmx(Dgv_Sp_ID).Scrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("生产日期").Value.ToString)
                Djmx(Dgv_Sp_ID).Dqrq = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("到期日期").Value.ToString)

            Next

            ' Header, detail rows, history entry and pictures all go in before Commit, so a
            ' failure in any of them undoes all of them.
            If (lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(Djzb, Djmx, Nothing)) = False Then Return ""

            ' The history entry says "新增单据" when Sou_djbh is empty and "更改单据" otherwise, with
            ' "正式单" or "待审核" by the chosen save type.
            If (Dj_Operation_History_Add("外加工入库单", Djzb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核"))) = False Then Return ""

            If lanrinia.ywdj_pic.ywdj_pic.ywdj_save("外加工入库单", Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1) = False Then Return ""

            ' Clearing Trans_flag right after Commit stops the Catch and Finally blocks from
            ' rolling back work that is already committed.
            CNmain.Commit() : Trans_flag = False

            ' DJ_SH runs after the commit, so if it returns False the method returns "", but the
            ' saved rows stay in the database.
            If Djzb.Already_SH_Flag = True Then If DJ_SH(Djzb.Djbh, False, False, False) = False Then Return ""

            '单据
            Me.Cursor = Cursors.Default

            ' Storing the saved number in Sou_djbh makes the next save of this form an edit of
            ' this document.
            Sou_djbh = Me.TxtDjbh.Text

            MsgBox("保存操作完成！" + vbCrLf + vbCrLf + "单据编号:" + Me.TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", vbYesNo) = vbYes Then
                If Djzb.Already_SH_Flag = True Then
                    ' For an audited document, stock quantities for the selected warehouse are
                    ' refilled into the grid before printing.
                    Me.DGV.YwDjTable.Re_Fill_Kcsl(Me.cmbck.Text, Me.DGV)
                End If
                Prn_Dj("", False, "")
            End If

            Return Me.TxtDjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Trans_flag = True Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally

            If IsNothing(Dr) = False Then Dr.Close()
            Me.Cursor = Cursors.Default

            If Trans_flag = True Then CNmain.Rollback()

        End Try

    End Function

    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim DgvMenu As frmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        ' After the grid-settings menu closes, Check_Qx is called again.
        If DgvMenu Is Nothing OrElse DgvMenu.IsDisposed Then Exit Sub
        DgvMenu.Left = MousePosition.X
        DgvMenu.Top = MousePosition.Y
        DgvMenu.ShowDialog()
        DgvMenu.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click
        Look_Doc()
    End Sub

    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information) : Exit Sub
        Else
            Sp.OPEN_window_SP_Look((DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString))
        End If
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Removing rows changes the sums, so each delete action recomputes the totals right after.
        DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because the import starts inserting at that row.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub


        Dim MyInData As New Class_MyInData
        Dim in201 As New frmIn_Data("外加工入库单", MyInData)

        ' The dialog opens at the mouse, 30 pixels higher. If it would run past the bottom of the
        ' primary screen, it is lifted to 50 pixels above the bottom. For example, with a screen
        ' 1080 high and a dialog 400 high, Top 800 becomes 630.
        in201.Left = MousePosition.X
        in201.Top = MousePosition.Y - 30
        If in201.Top + in201.Height > Screen.PrimaryScreen.Bounds.Height Then
            in201.Top = Screen.PrimaryScreen.Bounds.Height - in201.Height - 50
        End If

        Dim Dlg_Result As Windows.Forms.DialogResult = in201.ShowDialog()
        in201.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub

        导入增加行(Me.DGV.CurrentRow.Index, MyInData, True)

    End Sub

    ''' <summary>
    ''' Inserts the records with indexes 0 to IN_Rec_num at Start_Row and below. It returns False
    ''' when IN_Rec_num is -1 or an error occurs, and the totals are recomputed in every case.
    ''' Records whose product Add_row rejects are collected for the error report instead of stopping
    ''' the import.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim in201 As frmproc_in = Nothing
        Try

            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving to another cell and calling EndEdit commits any edit in progress before rows
            ' are inserted.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()

            ' The progress window is given IN_Rec_num + 1 as the record count, because indexes run
            ' from 0 to IN_Rec_num.
            in201 = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            in201.Show(Me)

            MyInData.InData_Err_Init()

            ' The supplier is taken from the import only when its unit type is "供应商" and a code
            ' was given.
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Me.Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)

            Dim tmp_insert_row As Integer = Start_Row

            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num

                ' The loop stops early when the progress window reports its end flag. DoEvents
                ' lets that window repaint and respond between records.
                If in201.Get_End_Flag = True Then Exit For
                in201.Add_1()
                Application.DoEvents()

                ' Past the last row an empty row is appended. A target row that already holds a
                ' product gets an empty row inserted in its place, so existing rows move down and
                ' are never overwritten.
                If tmp_insert_row > Me.DGV.Rows.Count - 1 Then Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)

                If Me.DGV.Rows(tmp_insert_row).Cells("产品编号").Value.ToString <> "" Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, tmp_insert_row, 1)
                End If

                If Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(i), tmp_insert_row, "外加工入库单", Me.Uc_Gys1.GetBh()) = False Then
                    ' On failure, the source text is recorded with a 1-based record number, and
                    ' tmp_insert_row does not advance, so the next record reuses the same empty
                    ' row.
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    Me.DGV.Rows(tmp_insert_row).Cells("数量").Value = MyInData.IN_SL(i)
                    ' Price, discount and tax-rate cells are written only when the imported value
                    ' is not -987654321; otherwise the cell is left as it is.
                    If MyInData.IN_DJ(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("加工单价").Value = MyInData.IN_DJ(i)
                    If MyInData.IN_ZK(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("折扣").Value = MyInData.IN_ZK(i)
                    If MyInData.IN_SuiLi(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("税率").Value = MyInData.IN_SuiLi(i)
                    ' Recomputing with "数量" as the changed column fills 数量2, the amount, the
                    ' weight and the cost from the new quantity.
                    Call Re_Cmp_RowVal(tmp_insert_row, "数量")

                    tmp_insert_row += 1
                End If

            Next

            If in201.Visible = True Then in201.Close()


            ' If the inserts ended past the grid, the current cell moves to the last row, keeping
            ' the same column.
            If tmp_insert_row > Me.DGV.Rows.Count - 1 Then
                tmp_insert_row = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(tmp_insert_row).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' After a full loop, i equals IN_Rec_num + 1, so it is clamped to the last record
            ' index before the report. After a stop, i is the first record not read, so it steps
            ' back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(i, "")

            Return True
        Catch ex As Exception
            If in201 IsNot Nothing AndAlso in201.Visible Then in201.Close()
            MessageBox.Show("导入记录数据失败!" + vbCrLf + ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try

    End Function

    ''' <summary>
    ''' Adds up only rows that have a 产品编号 and skips non-numeric cells. Quantity and weight are
    ''' formatted with OC_format_Num, amount and cost with LOA_Str_dj_xsd. Save_dj later parses
    ''' these label texts back.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean

        Try
            Dim SumSl As Decimal = 0
            Dim SumJe As Decimal = 0
            Dim SumZl As Decimal = 0
            Dim SumCbje As Decimal = 0

            For i As Integer = 0 To Me.DGV.Rows.Count - 1
                If Me.DGV.Rows(i).Cells("产品编号").Value.ToString = "" Then Continue For
                If IsNumeric(Me.DGV.Rows(i).Cells("数量").Value) Then SumSl += CDec(Me.DGV.Rows(i).Cells("数量").Value)
                If IsNumeric(Me.DGV.Rows(i).Cells("金额").Value) Then SumJe += CDec(Me.DGV.Rows(i).Cells("金额").Value)

                If IsNumeric(Me.DGV.Rows(i).Cells("重量小计").Value) Then SumZl += CDec(Me.DGV.Rows(i).Cells("重量小计").Value)
                If IsNumeric(Me.DGV.Rows(i).Cells("成本金额").Value) Then SumCbje += CDec(Me.DGV.Rows(i).Cells("成本金额").Value)

            Next

            Me.LBhjsl.Text = SumSl.ToString(OC_format_Num)
            Me.lbhjje.Text = SumJe.ToString(LOA_Str_dj_xsd)
            Me.lbhjzl.Text = SumZl.ToString(OC_format_Num)
            Me.lbhjcb.Text = SumCbje.ToString(LOA_Str_dj_xsd)

            Return True

        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function

    '*************************
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        '计算表格行数值小计
        Dim cpbh As String = ""
        ' Every value starts at 0 and is replaced only when its cell text is numeric, so a blank
        ' or invalid cell counts as 0.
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
        Try
            cpbh = DGV.Rows(R).Cells("产品编号").Value.ToString
            sl = 0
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
            If IsNumeric(DGV.Rows(R).Cells("加工单价").Value.ToString) = True Then
                dj = DGV.Rows(R).Cells("加工单价").Value.ToString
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
                ' The changed column picks the direction of the unit conversion: a change to 数量
                ' recomputes 数量2, and a change to 数量2 recomputes 数量. The cells are read again
                ' below because this step may have rewritten one of them.
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(cpbh, sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(cpbh, Dw2_sl)
            End Select
            '*******************
            sl = 0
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
            If IsNumeric(DGV.Rows(R).Cells("加工单价").Value.ToString) = True Then
                dj = DGV.Rows(R).Cells("加工单价").Value.ToString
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
                ' When the amount was edited, the price is derived back from it. For example, an
                ' amount of 30.51 with quantity 3, discount 0.9 and tax 0.13 gives 30.51 / 3.051 =
                ' 10. If the divisor is 0, the price already in the cell is written back
                ' unchanged.
                Case "金额"
                    Dim tmp_jine2 As Decimal
                    tmp_jine2 = 0
                    tmp_jine2 = sl * zk * (1 + sl2)
                    If tmp_jine2 <> 0 Then
                        dj = CDec((jine / (tmp_jine2)).ToString(LOA_Str_dj_xsd))
                    End If
                    DGV.Rows(R).Cells("加工单价").Value = dj
                Case Else
                    '金额
                    jine = CDec((dj * sl * zk * (1 + sl2)).ToString(LOA_Str_dj_xsd))
                    DGV.Rows(R).Cells("金额").Value = jine
            End Select
            '*************************
            '重量小计
            DGV.Rows(R).Cells("重量小计").Value = sl * P_zl
            DGV.Rows(R).Cells("成本金额").Value = sl * cbjj
            Call Class_Ywdj_Table.cell_val_format(DGV, "", R)


            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function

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
        Call Dgv_init()

    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        '查看上一张单据
        Dim Djbh_Str As String
        ' When no earlier document exists, an empty string comes back. When
        ' LOC_Int_LookNextDj_New_Window_Open is 0, the form closes after opening the other
        ' document.
        Djbh_Str = Get_Up_Djbh(TxtDjbh.Text, "外加工入库单")
        If Djbh_Str = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Call Ywdj_Look_DJ(Djbh_Str, "外加工入库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        '查看下一张单据
        Dim Djbh_Str As String
        Djbh_Str = Get_Down_Djbh(TxtDjbh.Text, "外加工入库单")
        If Djbh_Str = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Call Ywdj_Look_DJ(Djbh_Str, "外加工入库单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        '查看单据的修改历史
        Call Dj_Operation_History_Look("外加工入库单", TxtDjbh.Text)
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
        ' The new warehouse is handed to the grid helper first. Then each product row gets its
        ' stock, shelf-life and dates for that warehouse and its batch.
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each r In DGV.Rows
            CpBh = OC_DbFiledVal_Ret_StrVal(r.Cells("产品编号").Value)
            If CpBh <> "" Then
                r.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(CpBh, cmbck.Text, 0)

                Dim tmp_scrq, tmp_dqrq, tmp_bzq As String
                Dim tmp_kcsl As Decimal
                tmp_scrq = ""
                tmp_dqrq = ""
                tmp_bzq = ""
                tmp_kcsl = 0
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(r.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(r.Cells("批次").Value), tmp_scrq, tmp_dqrq, tmp_bzq, tmp_kcsl)
                r.Cells("保质期").Value = tmp_bzq
                r.Cells("生产日期").Value = tmp_scrq
                r.Cells("到期日期").Value = tmp_dqrq
                ' Only when LOA_Int_PC_Use_fill_sl is 1 and the row has a batch is its quantity
                ' replaced by the batch stock, and the row recomputed from that quantity.
                If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(r.Cells("批次").Value) <> "" Then
                    r.Cells("数量").Value = tmp_kcsl
                    Call Re_Cmp_RowVal(r.Index, "数量")
                End If
            End If
        Next
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        '以对话框方式录入便于条形码扫描操作
        Dim input_dlg As frmInput_txm
        Dim i As Integer

        input_dlg = New frmInput_txm("外加工入库单", Uc_Gys1.GetBh, DGV, "数量", "加工单价")
        input_dlg.ShowDialog()

        ' The dialog may have changed quantities in any row, so every row is recomputed from its
        ' quantity, and the totals after that.
        For i = 0 To DGV.Rows.Count - 1 Step 1
            Call Re_Cmp_RowVal(i, "数量")
        Next
        Call Re_Cmp_HjVal()

    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        '相同产品的数量合并为一行
        Dim i As Integer
        ' Merging changes quantities, so every row is recomputed, then the totals.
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
        ' Keeps the grid helper's unit code matched to the supplier the user just picked.
        DGV.YwDjTable.Dwbh = Uc_Gys1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_外加工入库单查询()
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list and updates the link text to match its new visibility.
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


    Private Sub 导入外加工验收单的产品清单ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles 导入外加工验收单的产品清单ToolStripMenuItem3.Click
        Dim InClass As New Class_MyInData
        ' Reads the product list of a chosen outsourced acceptance document ("外加工验收单"). Rows go in
        ' at the current row, or at row 0 when no row is selected, through the same 导入增加行 path as
        ' file import.
        If InClass.InData_From_Djbh("外加工入库单", "外加工验收单", "") = False Then Exit Sub
        Dim rowindex As Integer = 0
        If Not IsNothing(DGV.CurrentRow) Then rowindex = DGV.CurrentRow.Index
        导入增加行(rowindex, InClass, True)
    End Sub

End Class
