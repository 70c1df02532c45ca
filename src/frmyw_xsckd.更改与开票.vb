' Handles the secondary actions of a sales outbound document form. These are: refreshing per-row
' stock and batch dates when the warehouse changes, bulk edits to quantity and tax rate, merging
' duplicate products, importing lines from a sales order, and opening dialogs that change remarks,
' status, logistics, payment and invoice data. Grid edits follow one pattern: a cell is set,
' Re_Cmp_RowVal recomputes that row from the named column, then Re_Cmp_HjVal refreshes totals.
' Each change dialog first passes Check_JZ_Date on the document date, then passes the document
' number in a one-element array, and reloads through Load_Dj only when the dialog returns True.
' Both the invoice checkbox and the invoice type feed autofill_suili, which stamps that type's tax
' rate onto rows.
Partial Public Class frmyw_xsckd
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Syncs the document table's current warehouse with the combo, then reloads each row's stock,
    ''' shelf life, production date and expiry date for the newly chosen warehouse; rows with an
    ''' empty product code are left untouched.
    ''' </summary>
    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        Me.DGV.YwDjTable.Cur_CK = Me.cmbck.Text

        Dim cpbh As String
        For Each Dr As DataGridViewRow In Me.DGV.Rows
            cpbh = OC_DbFiledVal_Ret_StrVal(Dr.Cells.Item("产品编号").Value)
            If cpbh <> "" Then
                Dr.Cells.Item("当前仓库库存").Value = Sp.Get_SP_KCSL(cpbh, Me.cmbck.Text, 0)

                Dim rq1 As String
                Dim rq2 As String
                Dim pcval As String
                Dim kcsl As Decimal
                ' These outputs are reset on every row because a local declared inside a VB loop
                ' without an initializer keeps its value from the previous iteration, so a row
                ' could otherwise start from the prior row's dates.
                rq1 = ""
                rq2 = ""
                pcval = ""
                kcsl = 0
                Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(Dr.Cells.Item("产品编号").Value), Me.cmbck.Text, OC_DbFiledVal_Ret_StrVal(Dr.Cells.Item("批次").Value), rq1, rq2, pcval, kcsl)

                Dr.Cells.Item("保质期").Value = pcval
                Dr.Cells.Item("生产日期").Value = rq1
                Dr.Cells.Item("到期日期").Value = rq2

                ' Only when the batch-fill setting is 1 and the row names a batch is quantity
                ' replaced by that batch's stock, then the row is recomputed from quantity; e.g.
                ' batch stock of 12 sets quantity to 12.
                If LOA_Int_PC_Use_fill_sl = 1 And OC_DbFiledVal_Ret_StrVal(Dr.Cells.Item("批次").Value) <> "" Then
                    Dr.Cells.Item("数量").Value = kcsl
                    Re_Cmp_RowVal(Dr.Index, "数量")
                End If
            End If
        Next
        ' Totals are recomputed once after all rows have changed rather than per row.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' The barcode dialog receives the customer code, the grid itself and the quantity and
        ' price column names; after it closes, every row is recomputed from quantity so rows
        ' written by the dialog get their derived values.
        Dim Tmp_frmInput_txm As frmInput_txm = New frmInput_txm("销售出库单", Me.Uc_kh1.GetBh, Me.DGV, "数量", "不含税单价")
        With Tmp_frmInput_txm
            .ShowDialog()
        End With

        For i As Integer = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes the set of rows, so all remaining rows and then the totals are
        ' recomputed afterwards.
        Me.DGV.YwDjTable.Dgv_SampCpbh_Megre(Me.DGV, "数量")

        For i As Integer = 0 To Me.DGV.Rows.Count - 1
            Re_Cmp_RowVal(i, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    '---只能按销售订单导入,不能按生产订单导入
    Private Sub 按销售订单出库导入订单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 按销售订单出库导入订单ToolStripMenuItem.Click
        ' A current row is required because imported lines are inserted at its index.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim MyInData As Class_MyInData = New Class_MyInData
        ' If the import dialog returns False the form is left exactly as it was.
        If MyInData.InData_From_Djbh("销售出库单", "销售订单", "") = False Then
            Exit Sub
        End If

        导入增加行(Me.DGV.CurrentRow.Index, MyInData, True)

        ' The header is overwritten from the imported order: customer, payment status, expected
        ' payment date, express flag, payment term, invoicing flag and invoice type.
        Me.Uc_kh1.SetBh(MyInData.IN_Ret_Dwbh)

        ' IIf maps the order's boolean payment flag onto the two combo texts used elsewhere in the
        ' form.
        Me.cmbdk_flag.Text = IIf(MyInData.IN_Ret_Dk_Flag, "已到款", "未到款")
        Me.txtDK_yjrq.Text = MyInData.IN_Ret_Dk_yjrq
        Me.chkkdfh_flag.Checked = MyInData.IN_Ret_kdfh_flag
        Me.txtskzq.Text = MyInData.IN_Ret_skzq
        Me.chkkp_flag.Checked = MyInData.IN_Ret_kp_Flag
        Me.cmbfplx.Text = MyInData.IN_Ret_fplx

        '-------------
        If Me.cmbdk_flag.Text = "已到款" Then
            Me.panDK_no.Visible = False
            Me.panDK_yes.Visible = True
        Else
            Me.panDK_no.Visible = True
            Me.panDK_yes.Visible = False
        End If
        '----------------
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("销售业务")
    End Sub

    Private Sub Uc_kh1_LostFocus(sender As Object, e As EventArgs) Handles Uc_kh1.LostFocus
        ' The customer code is copied into the document table whenever the customer control loses
        ' focus, keeping the grid's lookups tied to the chosen customer.
        Me.DGV.YwDjTable.Dwbh = Me.Uc_kh1.GetBh()
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售出库单查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' A date that fails the closing-date check blocks the change before any dialog opens.
        If Check_JZ_Date(Me.DTPrq.Value) = False Then
            Exit Sub
        End If

        ' A one-element array carries the single document number into a dialog that takes a list.
        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Me.TxtDjbh.Text

        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(Djbh_arr, "销售出库单") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        If Check_JZ_Date(Me.DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Me.TxtDjbh.Text

        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(Djbh_arr, "销售出库单") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' The change menu pops up at the mouse pointer rather than anchored to the button.
        Me.ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list and then updates the link text to match the new visibility.
        Me.UC_ywdj_pic_list1.Visible = Not Me.UC_ywdj_pic_list1.Visible
        Me.lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If Me.UC_ywdj_pic_list1.Visible = True Then
            Me.lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            Me.lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub cmbdk_flag_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbdk_flag.SelectedValueChanged
        ' Exactly one of the two payment panels is shown; any text other than 已到款, including
        ' empty, shows the not-paid panel.
        If Me.cmbdk_flag.Text = "已到款" Then
            Me.panDK_no.Visible = False
            Me.panDK_yes.Visible = True
        Else
            Me.panDK_no.Visible = True
            Me.panDK_yes.Visible = False
        End If
    End Sub

    Private Sub dtpdk_yjrq_ValueChanged(sender As Object, e As EventArgs) Handles dtpdk_yjrq.ValueChanged
        ' Ignored while the form is hidden, so values set during loading do not overwrite the
        ' expected payment date text.
        If Me.Visible = False Then
            Exit Sub
        End If

        Me.txtDK_yjrq.Text = Me.dtpdk_yjrq.Text
    End Sub

    Private Sub dtpskzq_ValueChanged(sender As Object, e As EventArgs) Handles dtpskzq.ValueChanged
        Me.txtskzq.Text = Me.dtpskzq.Text
    End Sub

    Private Sub 更改物流信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改物流信息ToolStripMenuItem.Click
        If Check_JZ_Date(Me.DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Me.TxtDjbh.Text

        If MyDJ.Mdl_金额_收款单_付款单.Chg_Dj_WL_Window(Djbh_arr, "销售出库单") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub 更改到款状态及开票信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改到款状态及开票信息ToolStripMenuItem.Click
        If Check_JZ_Date(Me.DTPrq.Value) = False Then
            Exit Sub
        End If

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Me.TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Dj_DK_and_FP_Window(Djbh_arr, "销售出库单") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub 发票管理ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Ids are collected with a growing array: iint starts at -1 and each id increments it and
        ' extends the array, so two selected rows leave iint = 1 and two ids; with no selection
        ' the current row is used instead.
        Dim idarr() As Int64 = Nothing
        Dim iint As Int64 = -1
        If Me.DGV.SelectedRows.Count = 0 Then
            '---写入id为空---
            If Me.DGV.CurrentRow Is Nothing Then
                Exit Sub
            End If

            iint += 1
            ReDim Preserve idarr(iint)
            idarr(iint) = OC_DbFiledVal_Ret_LongVal(Me.DGV.CurrentRow.Cells.Item("id").Value)
            '-------------------------------
        Else
            For Each citem As DataGridViewRow In Me.DGV.SelectedRows
                iint += 1
                ReDim Preserve idarr(iint)
                idarr(iint) = OC_DbFiledVal_Ret_LongVal(citem.Cells.Item("id").Value)
            Next
        End If

        ' iint stays -1 only when no id was added.
        If iint = -1 Then
            MessageBox.Show("请先选择表格中的产品" & vbCrLf & "可以多选行")
            Exit Sub
        End If

        Dim Tmp_frminput_fpgl As frminput_fpgl = New frminput_fpgl("销售出库单", Me.TxtDjbh.Text, idarr)
        If Tmp_frminput_fpgl Is Nothing OrElse Tmp_frminput_fpgl.IsDisposed = True Then
            Exit Sub
        End If
        ' The document is reloaded only when the invoice dialog returns OK.
        If Tmp_frminput_fpgl.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub frmyw_cgrkd_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' While saving is possible the change button is hidden, so post-save changes are offered
        ' only for documents that can no longer be saved directly.
        If Me.BtnSave.Visible = True And Me.BtnSave.Enabled = True Then
            Me.btnchg.Visible = False
        End If
    End Sub

    Private Sub 设置产品的序列号清单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 设置产品的序列号清单ToolStripMenuItem.Click
        Dim cpbh As String
        cpbh = ""
        ' Both a current row and a non-empty product code are required before the serial number
        ' dialog opens.
        If Me.DGV.CurrentRow Is Nothing Then
            MessageBox.Show("请先表格中选择产品!")
            Exit Sub
        Else
            cpbh = OC_DbFiledVal_Ret_StrVal(Me.DGV.CurrentRow.Cells.Item("产品编号").Value)
            If cpbh = "" Then
                MessageBox.Show("请先表格中选择产品!")
                Exit Sub
            End If
        End If


        Dim Tmp_frminput_xlh As frminput_xlh = New frminput_xlh(Me.TxtDjbh.Text, cpbh)
        If Tmp_frminput_xlh Is Nothing OrElse Tmp_frminput_xlh.IsDisposed = True Then
            Exit Sub
        End If
        Tmp_frminput_xlh.ShowDialog()
    End Sub

    Private Sub 更改产品的开票信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改产品的开票信息ToolStripMenuItem.Click
        If Check_JZ_Date(Me.DTPrq.Value) = False Then
            Exit Sub
        End If

        ' Product codes and row ids are read from the selected rows as two parallel arrays; only
        ' the product code array is checked for Nothing before the dialog.
        Dim Tmp_Dgv_Get_Select_Row_ret_colname_arr_string() As String = Me.DGV.YwDjTable.Dgv_Get_Select_Row_ret_colname_arr_string(Me.DGV, "产品编号")
        Dim Tmp_Dgv_Get_Select_Row_ret_colname_arr_long() As Int64 = Me.DGV.YwDjTable.Dgv_Get_Select_Row_ret_colname_arr_long(Me.DGV, "id")

        If Tmp_Dgv_Get_Select_Row_ret_colname_arr_string Is Nothing Then
            Exit Sub
        End If

        If MyDJ.Mdl_金额_收款单_付款单.Chg_Dj_CP_KPXX_Window(Me.TxtDjbh.Text, Tmp_Dgv_Get_Select_Row_ret_colname_arr_string, Tmp_Dgv_Get_Select_Row_ret_colname_arr_long, "销售出库单") = True Then
            Me.Load_Dj(Me.TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub btnoutpic_Click(sender As Object, e As EventArgs) Handles btnoutpic.Click
        '先生成图片
        cpbh_set_picpath_to_DGV(Me.DGV, True)

        ' Exports the grid's data source after the image paths have been written into it.
        xsckd_T0_Xls_Pic(Me.TxtDjbh.Text, Me.DGV.DataSource)
    End Sub

    Private Sub chkkp_flag_CheckedChanged(sender As Object, e As EventArgs) Handles chkkp_flag.CheckedChanged
        Me.autofill_suili(-1)
    End Sub

    Private Sub cmbfplx_TextChanged(sender As Object, e As EventArgs) Handles cmbfplx.TextChanged
        Me.autofill_suili(-1)
    End Sub

    ''' <summary>
    ''' A rowindex of -1 applies the rate to every row; any other value applies it to that row only.
    ''' It stops when suppressed by stop_fplx_autofill, when the form is hidden, when invoicing is
    ''' unchecked, when the type is empty, or when the type's rate is 0, so a zero-rate type never
    ''' overwrites existing rates.
    ''' </summary>
    Sub autofill_suili(ByVal rowindex As Integer)
        If Me.stop_fplx_autofill = True Then
            Exit Sub
        End If
        If Me.Visible = False Then
            Exit Sub
        End If

        If Me.chkkp_flag.Checked = False Then
            Exit Sub
        End If

        If Me.cmbfplx.Text = "" Then
            Exit Sub
        End If

        Dim suil As Decimal
        suil = Get_FPLX_suili(Me.cmbfplx.Text)
        If suil = 0 Then
            Exit Sub
        End If

        Dim Dt As DataTable = Me.DGV.DataSource

        If rowindex = -1 Then
            Dim ii As Integer
            ii = 0
            ' ii counts alongside For Each so Re_Cmp_RowVal receives the index of the row just
            ' updated.
            For Each cdr As DataGridViewRow In Me.DGV.Rows
                cdr.Cells.Item("税率").Value = suil
                Re_Cmp_RowVal(ii, "税率")
                ii += 1
            Next
        Else
            Me.DGV.Rows(rowindex).Cells("税率").Value = suil
            Re_Cmp_RowVal(rowindex, "税率")
        End If
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Me.Sp.lookdocpic(Me.DGV, True)
    End Sub

    Private Sub 统一税率ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 统一税率ToolStripMenuItem.Click
        Dim inputval As String
        Dim Tmp_税率 As Decimal = 0

        ' Cancelling the input box yields an empty string, which fails IsNumeric and exits with
        ' the message; no row is changed.
        inputval = InputBox("请输入税率,表格中所有产品统一税率", "统一税率", "0.0000")
        If IsNumeric(inputval) = False Then
            MessageBox.Show("税率要求录入数值!")
            Exit Sub
        End If
        Tmp_税率 = OC_DbFiledVal_Ret_DecimalVal(inputval)

        Dim ii As Integer
        ii = 0
        ' Every row gets the same rate and is recomputed from the tax rate column.
        For Each cdr As DataGridViewRow In Me.DGV.Rows
            cdr.Cells.Item("税率").Value = Tmp_税率
            Re_Cmp_RowVal(ii, "税率")
            ii += 1
        Next
    End Sub

    Private Sub 统一数量ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles 统一数量ToolStripMenuItem6.Click
        Dim inputval As String
        Dim Tmp_数量 As Decimal = 0

        ' Validation is the same as for the tax rate: non-numeric or cancelled input changes
        ' nothing.
        inputval = InputBox("请输入数量,表格中所有产品统一数量", "统一数量", "0.0000")
        If IsNumeric(inputval) = False Then
            MessageBox.Show("数量要求录入数值!")
            Exit Sub
        End If
        Tmp_数量 = OC_DbFiledVal_Ret_DecimalVal(inputval)

        Dim ii As Integer
        ii = 0
        For Each cdr As DataGridViewRow In Me.DGV.Rows
            ' Every row gets the same quantity and is recomputed; the totals follow after the loop.
            cdr.Cells.Item("数量").Value = Tmp_数量
            Re_Cmp_RowVal(ii, "数量")
            ii += 1
        Next
        Re_Cmp_HjVal()
    End Sub


End Class
