' Saves an outsourced-processing outbound document and handles the grid's row menu, product lookup
' and record import. Save_dj checks the input, asks how to save, and opens a transaction on
' CNmain. Inside it, an edited document's old rows are deleted, then the header and detail rows
' are added again from the form, along with history and pictures, and the transaction is
' committed. Auditing happens after the commit. The row-menu handlers and 导入增加行 change grid rows
' and then call Re_Cmp_HjVal, which refreshes the total labels that Save_dj later parses with
' CDec.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Partial Public Class frmyw_wjgckd
    Inherits System.Windows.Forms.Form

#Region "保存单据"

    ''' <summary>
    ''' Returns the saved document number, or an empty string when a check fails, the user cancels,
    ''' or an error occurs.
    ''' </summary>
    Private Function Save_dj() As String
        ' True only while the transaction is open; both Catch and Finally roll back while it is
        ' set, so it must be cleared right after Commit.
        Dim Trans_flag As Boolean = False

        Dim Dr As OleDbDataReader = Nothing

        Dim tmpcn As New Class_SP

        Try

            ' Index of the last filled entry in Djmx; -1 means no product row has been copied yet.
            Dim Dgv_Sp_ID As Integer = -1
            Dim Djzb As lanrinia.MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            Dim Djmx() As lanrinia.MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_MX

            If Mdl_公共子程序.END_QCJZ(False) = False Then Return ""
            If Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Return ""

            If Mdl_公共子程序.Check_Dgv_Cpbh_Exist(DGV, Nothing) = False Then Return ""

            Dim SaveType As Frmdjsavetype_select = New Frmdjsavetype_select("外加工出库单")
            If SaveType Is Nothing OrElse SaveType.IsDisposed Then Return ""
            ' When the document being edited was already audited, the dialog's btnyd button is
            ' hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then
                SaveType.btnyd.Visible = False
            End If
            Dim ret As Integer = SaveType.ShowDialog() : SaveType.Dispose()

            ' Yes saves the document as audited and No saves it as pending; any other result, such
            ' as closing the dialog, cancels before the transaction starts.
            Select Case ret
                Case DialogResult.Yes
                    Dj_Sh_Flag = True
                Case DialogResult.No
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            ' The stock check runs after the save type is chosen but before BeginTransaction, so
            ' failing it needs no rollback.
            If Check_DGV_spkc() = False Then Return ""

            Me.Cursor = Cursors.WaitCursor

            ' Everything up to Commit shares this transaction, including the delete of the old
            ' version, the add, the history entry and the picture save.
            CNmain.BeginTransaction()

            Trans_flag = True

            If Sou_djbh <> "" Then
                ' Early returns from here on leave Trans_flag True, so Finally rolls back whatever
                ' was already done.
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""
                ' The number is checked for reuse only when it was changed. Both numbers are
                ' upper-cased for the comparison.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工出库单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！") : Return ""
                    End If
                End If
                ' When a pending document is about to become audited, the number is checked again
                ' with third argument 1; a hit blocks the save.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工出库单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" + vbCrLf + vbCrLf + "1.是否重复审核此单据" + vbCrLf + "2.可以修改单据编号,再保存审核") : Return ""
                    End If
                End If

                '--作废
                If Sou_Dj_Sh_Flag = True Then
                    ' Dj_ZF runs on the source number before its rows are deleted, and only for
                    ' documents that were already audited.
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If

                ' When editing, the rows stored under the source number are deleted before being
                ' added again, so a save is delete-then-add inside one transaction.
                If (lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(New String() {Sou_djbh}, "外加工出库单", True, False, False)) = False Then Return ""
            Else
                ' For a new document, a number that is already taken is replaced by a freshly
                ' issued one; otherwise the typed number is kept and the current serial is updated
                ' from it.
                If Mdl_公共子程序.Check_Djbh_Exist_Flag("外加工出库单", TxtDjbh.Text, -1) Then
                    TxtDjbh.Text = lanrinia.MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("外加工出库单", True, True)
                Else
                    lanrinia.MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("外加工出库单", TxtDjbh.Text)
                End If
                If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return ""

            End If

            Call lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(Djzb)
            Djmx = Nothing
            Djzb.Ywlx = "外加工出库单"
            Djzb.Djbh = TxtDjbh.Text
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
            ' These totals come from the labels filled by Re_Cmp_HjVal; text that CDec cannot
            ' parse throws and ends in Catch with a rollback.
            Djzb.Hjsl = CDec(LBhjsl.Text)
            Djzb.Hjzl = CDec(lbhjzl.Text)
            Djzb.Hjje = CDec(lbhjje.Text)
            Djzb.Hjcbje = CDec(lbhjcb.Text)
            Djzb.Sendywlx = cmbsendywlx.Text
            Djzb.SendBz = cmbsendbz.Text

            Dgv_Sp_ID = -1
            ' Rows without a product code are skipped, so Djmx is compacted. With grid codes "A",
            ' "", "B", Djmx(0) is A, Djmx(1) is B, and Dgv_Sp_ID ends at 1. With no product rows,
            ' Djmx stays Nothing when passed to Ywdj_Add.
            For i As Integer = 0 To DGV.Rows.Count - 1

                Dim Tmpcpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                If Tmpcpbh = "" Then Continue For

                Dgv_Sp_ID += 1

                ' The array grows by one element for each product row, keeping the entries already
                ' filled.
                ReDim Preserve Djmx(Dgv_Sp_ID)

                lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Mxb_Init(Djmx(Dgv_Sp_ID))
                Djmx(Dgv_Sp_ID).djbh = Djzb.Djbh
                Djmx(Dgv_Sp_ID).Ywlx = "外加工出库单"
                Djmx(Dgv_Sp_ID).Already_SH_Flag = Dj_Sh_Flag
                Djmx(Dgv_Sp_ID).Cpbh = Tmpcpbh

                Djmx(Dgv_Sp_ID).Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
                Djmx(Dgv_Sp_ID).Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("出库单价").Value.ToString)
                Djmx(Dgv_Sp_ID).ZK = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)
                Djmx(Dgv_Sp_ID).SuiLi = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)

                Djmx(Dgv_Sp_ID).je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("金额").Value.ToString)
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

            If (lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(Djzb, Djmx, Nothing)) = False Then Return ""

            ' The action is 新增单据 when there was no source number and 更改单据 otherwise; the state is
            ' 正式单 for audited and 待审核 for pending.
            If (Dj_Operation_History_Add("外加工出库单", Djzb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag = True, "正式单", "待审核"))) = False Then Return ""

            If lanrinia.ywdj_pic.ywdj_pic.ywdj_save("外加工出库单", Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1) = False Then Return ""

            CNmain.Commit() : Trans_flag = False

            ' DJ_SH runs outside the committed transaction. If it fails, the method returns an
            ' empty string, but the saved document stays in the database.
            If Djzb.Already_SH_Flag = True Then If DJ_SH(Djzb.Djbh, False, False, False) = False Then Return ""

            '单据
            Me.Cursor = Cursors.Default

            ' Storing the saved number makes the next save of this form an edit of it rather than
            ' a new document.
            Sou_djbh = Me.TxtDjbh.Text

            MsgBox("保存操作完成！" + vbCrLf + vbCrLf + "单据编号:" + Me.TxtDjbh.Text)

            If MsgBox("您现在要打印当前单据吗？", vbYesNo) = vbYes Then
                ' For audited documents, the stock quantities in the grid are refilled from the
                ' warehouse before printing.
                If Djzb.Already_SH_Flag = True Then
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

            ' Covers the early returns between BeginTransaction and Commit, which leave Trans_flag
            ' True.
            If Trans_flag = True Then CNmain.Rollback()

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Opens the grid settings dialog at the cursor; Check_Qx runs after the dialog closes.
    ''' </summary>
    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim DgvMenu As frmDgvMenu = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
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

#Region "选中商品详细"
    ''' <summary>
    ''' Opens the product view for the current row's product code; with no current row, it only
    ''' shows a prompt.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information) : Exit Sub
        Else
            Sp.OPEN_window_SP_Look((DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString))
        End If
    End Sub
#End Region

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        ' Totals are recomputed after every row removal so that the labels Save_dj parses match
        ' the grid.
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

#Region "导入设置"


    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' A current row is required because 导入增加行 starts inserting at its index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub


        Dim MyInData As New Class_MyInData
        Dim in201 As New frmIn_Data("外加工出库单", MyInData)

        in201.Left = MousePosition.X
        in201.Top = MousePosition.Y - 30
        ' The dialog is kept on screen. For example, with a screen height of 1080, a form height
        ' of 400 and a top of 900, 1300 exceeds 1080, so the top becomes 630.
        If in201.Top + in201.Height > Screen.PrimaryScreen.Bounds.Height Then
            in201.Top = Screen.PrimaryScreen.Bounds.Height - in201.Height - 50
        End If

        ' MyInData, handed to the dialog's constructor, is read after the dialog is disposed; only
        ' an OK result goes on to import.
        Dim Dlg_Result As Windows.Forms.DialogResult = in201.ShowDialog()
        in201.Dispose()
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then Exit Sub

        导入增加行(Me.DGV.CurrentRow.Index, MyInData, True)

    End Sub

    ''' <summary>
    ''' Writes records 0 to IN_Rec_num into the grid starting at Start_Row. Returns False when
    ''' IN_Rec_num is -1 or on an exception; totals are recomputed either way.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim in201 As frmproc_in = Nothing
        Try

            If MyInData.IN_Rec_num = -1 Then Return False

            ' Moving the current cell and calling EndEdit commits any pending cell edit before
            ' rows are inserted.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("规格型号")
            Me.DGV.EndEdit()

            ' The progress window counts from 1 to the record count; its Get_End_Flag lets the
            ' loop stop before all records are read.
            in201 = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            in201.Show(Me)

            MyInData.InData_Err_Init()

            ' The supplier is set before any rows are added because Add_row receives
            ' Uc_Gys1.GetBh().
            If MyInData.IN_Ret_Dwlx = "供应商" And MyInData.IN_Ret_Dwbh <> "" Then Me.Uc_Gys1.SetBh(MyInData.IN_Ret_Dwbh)

            Dim tmp_insert_row As Integer = Start_Row

            Dim i As Integer
            For i = 0 To MyInData.IN_Rec_num

                If in201.Get_End_Flag = True Then Exit For
                in201.Add_1()
                Application.DoEvents()

                ' Past the last row, an empty row is appended.
                If tmp_insert_row > Me.DGV.Rows.Count - 1 Then Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, -1, 1)

                ' An occupied row gets an empty row inserted at its position, pushing existing
                ' products down, so imported records never overwrite them.
                If Me.DGV.Rows(tmp_insert_row).Cells("产品编号").Value.ToString <> "" Then
                    Me.DGV.YwDjTable.Dgv_Insert_Empty_Row(Me.DGV, tmp_insert_row, 1)
                End If

                ' A failed record is logged with its source text and 1-based number, and
                ' tmp_insert_row is not advanced, so the next record reuses the same row.
                If Me.DGV.YwDjTable.Add_row(Me.DGV, MyInData.IN_spbh(i), tmp_insert_row, "外加工出库单", Me.Uc_Gys1.GetBh()) = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(i), i + 1)
                Else
                    Me.DGV.Rows(tmp_insert_row).Cells("数量").Value = MyInData.IN_SL(i)
                    ' Price, discount and tax rate are written only when they differ from
                    ' -987654321; otherwise the cell keeps what Add_row put there.
                    If MyInData.IN_DJ(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("出库单价").Value = MyInData.IN_DJ(i)
                    If MyInData.IN_ZK(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("折扣").Value = MyInData.IN_ZK(i)
                    If MyInData.IN_SuiLi(i) <> -987654321 Then Me.DGV.Rows(tmp_insert_row).Cells("税率").Value = MyInData.IN_SuiLi(i)
                    ' Recomputes the row's derived values as if the quantity had just been edited.
                    Call Re_Cmp_RowVal(tmp_insert_row, "数量")

                    tmp_insert_row += 1
                End If

            Next

            If in201.Visible = True Then in201.Close()


            ' When insertion ran past the end, the current cell moves to the last row, keeping the
            ' same column.
            If tmp_insert_row > Me.DGV.Rows.Count - 1 Then
                tmp_insert_row = Me.DGV.Rows.Count - 1
                Me.DGV.CurrentCell = Me.DGV.Rows(tmp_insert_row).Cells(Me.DGV.Columns(Me.DGV.CurrentCell.ColumnIndex).Name)
            End If

            ' After a full loop, i equals IN_Rec_num + 1, so it is clamped to the last record
            ' index before the report. After a stop, i is the first record not read, so it steps
            ' back one.
            If i > MyInData.IN_Rec_num Then i = MyInData.IN_Rec_num Else i = i - 1
            ' The error report is shown only when Prompt_Flag is True.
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

#End Region

    ''' <summary>
    ''' Sums quantity, amount, weight and cost over rows with a product code, skipping non-numeric
    ''' cells; for example, quantities 2 and "abc" give 2. Amounts use LOA_Str_dj_xsd formatting,
    ''' while quantity and weight use OC_format_Num.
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

End Class
