' Handlers for the frmzzyl assembly-preview form turn two grids into business documents and import
' rows. DGVCP holds the products to build and their quantities, and DGVkcyl holds their parts,
' each with a warehouse and several quantity columns. btncxcp opens one frmyw_scrkd per warehouse
' for the parts, then one frmyw_llckd for the products. btncreat_cgdd builds a 采购订单 through
' Cread_YwDj. Both flows need the grids filled by a preview first, and both leave out any part
' whose code is also a product in DGVCP. 导入增加行 puts imported records into DGVCP, and the remaining
' handlers edit, print, filter and help.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both grids must be filled, and the user needs save rights for both document kinds, before
    ''' any form opens. A visible part row with no warehouse aborts before any form opens.
    ''' </summary>
    Private Sub btncxcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncxcp.Click
        Dim DGVR_ck As DataGridViewRow

        If (Me.DGVkcyl.Rows.Count = 0) Or (Me.DGVCP.Rows.Count = 0) Then
            MessageBox.Show("请先进行预览！")
            Exit Sub
        End If
        ' Either save right (pending or formal) is enough for each document kind, but both kinds
        ' are required.
        If OC_Check_Ygqx("领料出库单_存为待审核单", False, "") = False And OC_Check_Ygqx("领料出库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有领料单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        If OC_Check_Ygqx("生产入库单_存为待审核单", False, "") = False And OC_Check_Ygqx("生产入库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有生产入库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        '下面获取欠缺产品清单的所有仓库名称
        Dim ck() As String = Nothing
        ' ck_r is ck's upper bound, -1 while ck is empty; a name is appended only when
        ' Check_arr_samp_strval returns False for it.
        Dim ck_r = -1
        For Each DGVR_ck In Me.DGVkcyl.Rows
            ' Only visible rows are validated and collected, so a warehouse found only on hidden
            ' rows gets no form.
            If Not DGVR_ck.Visible Then Continue For
            If DGVR_ck.Cells("进出仓库名称").Value.ToString = "" Then
                MessageBox.Show("第 " & (DGVR_ck.Index + 1).ToString & " 行的进出仓库名称还没有选择！")
                Me.DGVkcyl.CurrentCell = DGVR_ck.Cells("进出仓库名称")
                Me.DGVkcyl.Focus()
                Exit Sub
            Else
                If Not Check_arr_samp_strval(ck, DGVR_ck.Cells("进出仓库名称").Value.ToString) Then
                    ck_r += 1
                    ReDim Preserve ck(ck_r)
                    ck(ck_r) = DGVR_ck.Cells("进出仓库名称").Value.ToString
                End If
            End If
        Next
        '上面获取欠缺产品清单的所有仓库名称
        '下面获取待生产的所有产品清单
        Dim sourcecpbh() As String = New String() {}, sourcsl() As Decimal = New Decimal() {}
        Dim DGVR_cp As DataGridViewRow
        ' sourcecpbh starts as an empty array, not Nothing, so GetUpperBound gives -1 when no
        ' product qualifies and the loops and import below see zero records.
        Dim r = -1
        For Each DGVR_cp In Me.DGVCP.Rows
            ' Products with a non-numeric or zero quantity are left out of the list.
            If Not IsNumeric(DGVR_cp.Cells("数量").Value) Then Continue For
            If CDec(DGVR_cp.Cells("数量").Value) = 0 Then Continue For
            r += 1
            ReDim Preserve sourcecpbh(r), sourcsl(r)
            sourcecpbh(r) = DGVR_cp.Cells("产品编号").Value
            sourcsl(r) = DGVR_cp.Cells("数量").Value
        Next
        '上面获取待生产的所有产品清单

        Dim data As New Class_MyInData

        Dim For_Cnt As Integer
        For For_Cnt = 0 To ck_r '每个仓库类生成一张领料单，组装预览需要用到的配件都包含在内（原始清单），欠缺量为零的跳过
            Dim DgvR_Spbh() As String = Nothing, DGVR_SL() As Decimal = Nothing

            ' r is reused as the upper bound of this warehouse's arrays, so it is reset for each
            ' warehouse.
            r = -1

            For Each DGVR_ck In Me.DGVkcyl.Rows
                If DGVR_ck.Cells("进出仓库名称").Value.ToString <> ck(For_Cnt) Then Continue For
                Dim cl_val As Decimal = Nothing
                ' The quantity is the smaller of 组装可用 + 欠缺量 and 本次需求, e.g. 3 + 2 = 5 against 4
                ' gives 4, against 6 gives 5.
                If OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("欠缺量").Value) > OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("本次需求").Value) Then
                    cl_val = OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("本次需求").Value)
                Else
                    cl_val = OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR_ck.Cells("欠缺量").Value)
                End If
                If cl_val = 0 Then Continue For
                ' A part whose code is one of the products being produced is skipped; the GoTo
                ' lands just before Next, so only this row is dropped.
                For For_Cnt2 = 0 To sourcecpbh.GetUpperBound(0)
                    If sourcecpbh(For_Cnt2) = DGVR_ck.Cells("产品编号").Value Then GoTo Next_DGVR_Row
                Next
                r += 1
                ReDim Preserve DgvR_Spbh(r), DGVR_SL(r)
                DgvR_Spbh(r) = DGVR_ck.Cells("产品编号").Value
                DGVR_SL(r) = cl_val
Next_DGVR_Row:
            Next
            ' A form is opened only when this warehouse kept at least one row.
            If r > -1 Then 'if condition add 160827
                data = New Class_MyInData
                data.IN_spbh = DgvR_Spbh
                data.IN_SL = DGVR_SL
                ' IN_Rec_num holds the last index, not the count, so one record gives 0.
                data.IN_Rec_num = DgvR_Spbh.GetUpperBound(0)
                data.IN_Sou_Text = DgvR_Spbh
                Dim frmnew As New frmyw_scrkd(True)
                frmnew.Dj_TH_Flag = False
                ' Show runs the form's Load handler first, so the warehouse text and imported rows
                ' are applied after it.
                frmnew.Show()
                frmnew.cmbck.Text = ck(For_Cnt)
                frmnew.导入增加行(0, data, False)
                frmnew.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If '160827
        Next
        '下面一段是生产领料单
        data = New Class_MyInData
        ' The final form gets the product list; with no products IN_Rec_num is -1 and no rows are
        ' imported.
        data.IN_spbh = sourcecpbh
        data.IN_SL = sourcsl
        data.IN_Rec_num = sourcecpbh.GetUpperBound(0)
        data.IN_Sou_Text = sourcecpbh
        Dim frmNew2 As New frmyw_llckd(True)
        frmNew2.Dj_TH_Flag = False
        frmNew2.Show()
        frmNew2.导入增加行(0, data, False)
        frmNew2.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Builds a purchase order from the codes in select_cpbh, with the quantity taken from
    ''' whichever quantity type the user picks.
    ''' </summary>
    Private Sub btncreat_cgdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_cgdd.Click
        Try
            If OC_Check_Ygqx("采购订单_存为待审核单", False, "") = False And OC_Check_Ygqx("采购订单_存为正式单", False, "") = False Then
                MsgBox("权限不够:您没有采购订单【保存为待审核单、正式单】的权限！")
                Exit Sub
            End If
            ' A False result from New_Doc_Tool stops before any question is asked.
            If New_Doc_Tool() = False Then Exit Sub
            If MsgBox("您确认要将这些选中的产品生成【采购订单】吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            Dim select_sl As New frmselect_SL_for_Cread_Ywdj
            With select_sl.CMBSL_Type.Items
                .Clear()
                .Add("欠缺量")
                .Add("组装可用")
                .Add("本次需求")
                .Add("组装使用的数量")
                .Add("低于下限")
            End With
            select_sl.CMBSL_Type.Text = "欠缺量"
            If select_sl.ShowDialog = DialogResult.Cancel Then Exit Sub

            Dim DGVR_CP As DataGridViewRow
            Dim sourcecpbh() As String = Nothing, sourcsl() As Decimal = Nothing
            Dim r As Integer
            r = -1
            For Each DGVR_CP In Me.DGVCP.Rows
                If Not IsNumeric(DGVR_CP.Cells("数量").Value) Then Continue For
                If CDec(DGVR_CP.Cells("数量").Value) = 0 Then Continue For
                r += 1
                ReDim Preserve sourcecpbh(r), sourcsl(r)
                sourcecpbh(r) = DGVR_CP.Cells("产品编号").Value
                sourcsl(r) = DGVR_CP.Cells("数量").Value
            Next
            Dim spbh() As String = Nothing, cgsl() As Decimal = Nothing
            Dim sl_decimal() As Decimal = Nothing
            Dim gys() As String = Nothing
            Dim llckdjh() As String = Nothing
            Dim gldjdate() As Date = Nothing
            Dim conphcy() As String = Nothing
            Dim sl_decimal_one As Decimal, From_Row As Integer

            r = -1
            ' Each selected code is matched against every DGVkcyl row with that code, so a code on
            ' several rows yields several order lines.
            For dgvR_select_cpbh = 0 To select_cpbh.GetUpperBound(0)
                For Each DGVR_KC As DataGridViewRow In Me.DGVkcyl.Rows
                    If DGVR_KC.Cells("产品编号").Value <> select_cpbh(dgvR_select_cpbh) Then Continue For
                    sl_decimal_one = 0
                    Select Case select_sl.CMBSL_Type.Text '按照选择的数量类型生成单据
                        ' This choice has no column of its own; it uses the same minimum of 组装可用 +
                        ' 欠缺量 and 本次需求 as btncxcp.
                        Case "组装使用的数量"
                            Dim gcql As Decimal = Nothing
                            If OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("欠缺量").Value) > OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("本次需求").Value) Then
                                gcql = OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("本次需求").Value)
                            Else
                                gcql = OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("组装可用").Value) + OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells("欠缺量").Value)
                            End If
                            sl_decimal_one = gcql
                        Case Else
                            ' The other four choices are read from the DGVkcyl column with the
                            ' same name.
                            sl_decimal_one = OC_DbFiledVal_Ret_DecimalVal(DGVR_KC.Cells(select_sl.CMBSL_Type.Text).Value)
                    End Select

                    ' Rows with a zero quantity and parts that are products in DGVCP add no line.
                    If sl_decimal_one = 0 Then Continue For
                    For From_Row = 0 To sourcecpbh.GetUpperBound(0)
                        If sourcecpbh(From_Row) = DGVR_KC.Cells("产品编号").Value Then GoTo Next_KC_Row
                    Next
                    r += 1

                    ' All seven arrays grow together so that index r describes one order line in
                    ' each.
                    ReDim Preserve spbh(r), cgsl(r), gys(r), sl_decimal(r), llckdjh(r), gldjdate(r), conphcy(r)

                    spbh(r) = DGVR_KC.Cells("产品编号").Value
                    cgsl(r) = sl_decimal_one

                    gys(r) = OC_DbFiledVal_Ret_StrVal(DGVR_KC.Cells("供应商").Value)
                    ' sl_decimal and llckdjh get the same fixed constant, as a number and as a
                    ' string.
                    sl_decimal(r) = -987654321D
                    llckdjh(r) = CStr(-987654321D)
                    gldjdate(r) = Now
                    conphcy(r) = ""
Next_KC_Row:
                Next
            Next
            ' spbh stays Nothing when no row qualified; the label sits at the end of the Sub, so
            ' the GoTo just leaves.
            If IsNothing(spbh) Then
                MessageBox.Show("没有产品可以生成单据【数量为零或是没有选取产品】!")
                GoTo Creat_Doc_Err
            End If
            Call Cread_YwDj("采购订单", spbh, cgsl, sl_decimal, gys, llckdjh, gldjdate, conphcy)
            Exit Sub
        Catch ex As Exception
            ' Any exception while collecting or creating ends here with its message.
            MessageBox.Show("生产采购订单失败!" & vbCrLf & ex.Message)
        End Try
Creat_Doc_Err:
    End Sub

    ''' <summary>
    ''' Opens frmDgvMenu for DGVCP under the key form name + "." + grid name, modal at the mouse.
    ''' </summary>
    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Dim frmDGVmen As New frmDgvMenu(Me, Me.DGVCP, Me.Name & "." & Me.DGVCP.Name, Nothing, Nothing)
        ' The dialog is only shown if the new form is not already disposed.
        If frmDGVmen IsNot Nothing Then If Not frmDGVmen.IsDisposed Then GoTo open_frm

        Exit Sub
open_frm:
        frmDGVmen.Left = MousePosition.X
        frmDGVmen.Top = MousePosition.Y
        frmDGVmen.ShowDialog()
        frmDGVmen.Dispose()
        ' Check_Qx runs on DGVCP after the dialog closes and is disposed.
        Call Check_Qx(Me.DGVCP)
    End Sub

    Private Sub btnhelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnhelp.Click
        Show_Help("产品组装核算功能")
    End Sub

    ''' <summary>
    ''' Lets the user enter records in frmIn_Data, then imports them into DGVCP from the current row
    ''' with a report.
    ''' </summary>
    Private Sub btnin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnin.Click
        Dim In_Data As New Class_MyInData
        Dim FrmIn_dataset As New frmIn_Data("报废单", In_Data)
        FrmIn_dataset.Left = MousePosition.X
        ' Keeps the dialog 60 pixels inside the right edge, e.g. width 1920, form 400, mouse at
        ' 1700 gives 2100 > 1860, so Left becomes 1460.
        If FrmIn_dataset.Left + FrmIn_dataset.Width > My.Computer.Screen.Bounds.Width - 60 Then FrmIn_dataset.Left = My.Computer.Screen.Bounds.Width - 60 - FrmIn_dataset.Width
        FrmIn_dataset.Top = MousePosition.Y - 30
        If FrmIn_dataset.Top + FrmIn_dataset.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then FrmIn_dataset.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - FrmIn_dataset.Height - 50
        Dim Dlg_Result As DialogResult = FrmIn_dataset.ShowDialog()
        FrmIn_dataset.Dispose()
        ' In_Data is filled by the dialog; nothing is imported unless it closed with OK.
        If Dlg_Result <> DialogResult.OK Then Exit Sub
        If DGVCP.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Call 导入增加行(DGVCP.CurrentRow.Index, In_Data, True)
    End Sub

    ''' <summary>
    ''' Writes each record's code and quantity into DGVCP from Start_Row down, returning False on no
    ''' records or an exception.
    ''' </summary>
    Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frmjd As frmproc_in = Nothing
        Try
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the cell and calling EndEdit commits any pending edit before rows are
            ' inserted; with no current row this throws and the Catch returns False.
            DGVCP.CurrentCell = DGVCP.Rows(DGVCP.CurrentRow.Index).Cells("规格型号")
            DGVCP.EndEdit()
            ' The progress form is sized to IN_Rec_num + 1 records, one step per record.
            frmjd = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frmjd.Show(Me)
            MyInData.InData_Err_Init()
            Dim CaiDan_row As Integer = Start_Row
            Dim Cnt As Integer
            For Cnt = 0 To MyInData.IN_Rec_num
                ' The loop stops early when the progress form reports its end flag.
                If frmjd.Get_End_Flag Then Exit For
                frmjd.Add_1()
                ' DoEvents lets the progress form repaint and register a stop during a long
                ' import.
                Application.DoEvents()
                ' Past the last row an empty row is appended; an occupied target row gets an empty
                ' row inserted above it, so existing rows are pushed down, not overwritten.
                If CaiDan_row > DGVCP.Rows.Count - 1 Then Call DGVCP.YwDjTable.Dgv_Insert_Empty_Row(DGVCP, -1, 1)
                If DGVCP.Rows(CaiDan_row).Cells("产品编号").Value.ToString <> "" Then Call DGVCP.YwDjTable.Dgv_Insert_Empty_Row(DGVCP, CaiDan_row, 1)
                Dim Chk_Ywc_Flag = DGVCP.YwDjTable.Add_row(DGVCP, MyInData.IN_spbh(Cnt), CaiDan_row, "组装预览", "")
                ' On failure the record's source text and 1-based number are logged, and
                ' CaiDan_row is not advanced, so the next record reuses the same row.
                If Not Chk_Ywc_Flag Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(Cnt), Cnt + 1)
                    Continue For
                End If
                DGVCP.Rows(CaiDan_row).Cells("数量").Value = MyInData.IN_SL(Cnt)
                ' Re_Cmp_RowVal recalculates the row for the new 数量 value.
                Re_Cmp_RowVal(CaiDan_row, "数量")
                CaiDan_row += 1
            Next
            If frmjd.Visible Then frmjd.Close()
            ' If the cursor ran past the end, the current cell moves to the same column on the
            ' last row.
            If CaiDan_row > DGVCP.Rows.Count - 1 Then
                CaiDan_row = DGVCP.Rows.Count - 1
                DGVCP.CurrentCell = DGVCP.Rows(CaiDan_row).Cells(DGVCP.Columns(DGVCP.CurrentCell.ColumnIndex).Name)
            End If
            ' After a full loop Cnt is one past IN_Rec_num, so it is capped before being passed to
            ' the report; a stop leaves it at the first record not read, so it steps back one.
            If Cnt > MyInData.IN_Rec_num Then Cnt = MyInData.IN_Rec_num Else Cnt = Cnt - 1
            ' The error report is shown only when Prompt_Flag is set; frmzzyl's own button sets
            ' it.
            If Prompt_Flag Then MyInData.InData_Err_Disp_Report(Cnt, "")
            Return True
        Catch ex As Exception
            ' The progress form is closed on failure too, so it is not left open.
            If frmjd IsNot Nothing AndAlso frmjd.Visible Then frmjd.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load_UCleftTree fills the UClefttree menu into panmenu when the form loads.
    ''' </summary>
    Private Sub frmzzyl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_UCleftTree(UClefttree, Me.panmenu)
    End Sub

    ''' <summary>
    ''' Prints DGVkcyl through frmprndgv titled 组装预览, only if the new form is not already disposed.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim frmj As New frmprndgv(Me.DGVkcyl, Me.DGVkcyl.Name, "组装预览", "")
        If frmj IsNot Nothing Then If Not frmj.IsDisposed Then GoTo new_frm
        Exit Sub

new_frm:
        frmj.ShowDialog()
        frmj.Dispose()
    End Sub

    ''' <summary>
    ''' Tag "1" means rows without a shortfall are hidden; a Tag of Nothing counts as not "1", so
    ''' the first click hides.
    ''' </summary>
    Private Sub btnhide_no_ql_cp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnhide_no_ql_cp.Click
        Dim DGVR As DataGridViewRow
        If btnhide_no_ql_cp.Tag <> "1" Then
            Dim hasql As Boolean = False
            For Each DGVR In Me.DGVkcyl.Rows
                If OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value) <> 0 Then
                    Me.DGVkcyl.CurrentCell = DGVR.Cells("产品编号")
                    hasql = True
                    Exit For
                End If
            Next
            ' Clearing the current cell before hiding keeps it from sitting on a row about to
            ' become invisible.
            Me.DGVkcyl.CurrentCell = Nothing
            For Each DGVR In Me.DGVkcyl.Rows
                ' Every row whose 欠缺量 reads as zero is hidden, including rows with an empty value.
                If OC_DbFiledVal_Ret_DecimalVal(DGVR.Cells("欠缺量").Value) = 0 Then
                    DGVR.Visible = False
                End If
            Next
            btnhide_no_ql_cp.Tag = "1"
            btnhide_no_ql_cp.Text = "显示所有清单产品"
        Else
            For Each DGVR In Me.DGVkcyl.Rows
                DGVR.Visible = True
            Next
            btnhide_no_ql_cp.Tag = "0"
            btnhide_no_ql_cp.Text = "仅显示有欠缺的产品"
        End If
        ' Called after both branches, once row visibility has changed.
        Class_Dgv.OC_Dgv_XH_rewrite_No_Hide(Me.DGVkcyl)
    End Sub

    ''' <summary>
    ''' The current txtck text is passed in as the starting selection; only OK writes the new
    ''' selection back.
    ''' </summary>
    Private Sub btnselectck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselectck.Click
        Dim frm As New frmselect_ck("选择配件所在的仓库:", Me.txtck.Text)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtck.Text = frm.UC_Select_Ck1.Get_Select_Ck_To_Str
        End If
    End Sub


    ''' <summary>
    ''' cmbLB is hidden on scroll, as on a column resize, because both move the cells on screen.
    ''' </summary>
    Private Sub dgvkcyl_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DGVkcyl.Scroll
        cmbLB.Visible = False
    End Sub

    Private Sub DGVkcyl_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DGVkcyl.ColumnWidthChanged
        cmbLB.Visible = False
    End Sub
End Class
