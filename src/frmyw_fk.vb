' Records a payment to a supplier by settling that supplier's purchase and outsourced-processing
' receipt lines and its income and expense entries. Find_sp reads the open items, or every item
' inside a date range, into Dt and binds Dt to DGV; each row keeps its stored settled flag beside
' the check column. Every change to the check column runs JE_Row_Chg, which totals the changed
' rows, and update_ysje, which splits that total against the prepaid balance. save_dj writes all
' of its database changes between one BeginTransaction and a Commit or Rollback. Load_Dj instead
' shows a stored payment, and Lock_All makes the form read-only.
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.ywdj_pic

Public Class frmyw_fk
    ''' <summary>
    ''' Binds Dt to DGV in Find_sp and handles column-header clicks; Load_Dj binds through its own
    ''' local instance, so this field keeps the binding Find_sp last made.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Rebuilt for each changed row in save_dj to hold that row's update statement.
    ''' </summary>
    Dim SqlStr As New Text.StringBuilder
    ''' <summary>
    ''' Source table for the grid; DT_init replaces it with a fresh, empty table before each listing
    ''' or load.
    ''' </summary>
    Dim Dt As New DataTable

    ''' <summary>
    ''' Supplier code the grid was listed for, set by Find_sp. Check_Save compares it with the
    ''' selector, and save_dj uses it as the document's unit code and for the balance change.
    ''' </summary>
    Dim Cur_Gysbh As String = ""
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购付款_查看", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购付款", False, "") = False Then
            BtnSave.Enabled = False
        End If
    End Sub
    Private Sub my_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Clear_val()
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new payment: fills the lists, takes a new document number, clears
    ''' the amounts and hides nothing.
    ''' </summary>
    Private Sub Clear_val()
        Fill_fplx(cmbfp_lx)
        Txtdjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("付款单", False, True)
        Fill_JSFS(cmbjsfs, "付款单", False)
        DTPrq.Value = Now
        cmbdjbz.Text = ""

        txtgh.Text = OC_Curr_Gh
        Fill_Ywdjbz(cmbdjbz)

        Uc_Gys1.Fill_Val()

        ' All five amount boxes start at zero in the display format, because update_ysje and
        ' save_dj convert their text straight to Decimal.
        txtxsqk.Text = 0.ToString(LOA_Str_dj_xsd)
        txtysje.Text = 0.ToString(LOA_Str_dj_xsd)
        txtdqqk.Text = 0.ToString(LOA_Str_dj_xsd)
        txthjsk.Text = 0.ToString(LOA_Str_dj_xsd)
        txtjyqk.Text = 0.ToString(LOA_Str_dj_xsd)
        ' Recomputes the payment from whatever rows the grid holds and refreshes the
        ' remaining-debt box.
        JE_Row_Chg()

        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim LOC_Dlg As frmprndgv
        ' The grid key passed here, form name plus grid name, is the same key used as T_table_Name
        ' when the grid is bound.
        LOC_Dlg = New frmprndgv(DGV, Me.Name & "." & DGV.Name, "采购付款", "")
        If LOC_Dlg Is Nothing OrElse LOC_Dlg.IsDisposed Then
            '窗体未声明或已处置
        Else
            LOC_Dlg.ShowDialog()
            LOC_Dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Defines the grid's columns. 原结款状态 keeps the settled flag as loaded so that changed rows can
    ''' be found, and id identifies a receipt line for its update. JE_Row_Chg and save_dj read these
    ''' column names.
    ''' </summary>
    Private Sub DT_init()
        Dt = New DataTable

        Dt.Columns.Add("点击结款", GetType(Boolean))
        Dt.Columns.Add("业务类型", GetType(String))
        Dt.Columns.Add("日期", GetType(String))
        Dt.Columns.Add("单据编号", GetType(String))
        Dt.Columns.Add("产品编号", GetType(String))
        Dt.Columns.Add("产品名称", GetType(String))
        Dt.Columns.Add("规格型号", GetType(String))
        Dt.Columns.Add("数量", GetType(Decimal))
        Dt.Columns.Add("金额", GetType(Decimal))
        Dt.Columns.Add("原结款状态", GetType(Boolean))
        Dt.Columns.Add("id", GetType(Long))

    End Sub
    Public Sub Find_sp()
        DT_init()
        ' Remembered so that a later save can detect that the supplier selector was changed after
        ' listing.
        Cur_Gysbh = Uc_Gys1.GetBh()
        If Cur_Gysbh = "" Then
            MsgBox("请先选择供应商！")
            Exit Sub
        End If

        ' A fresh document number is requested on every listing, including the relisting after a
        ' save.
        Txtdjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("付款单", False, True)

        Dim Cgys As New Class_GYS
        Dim cgys_je As Decimal
        Dim ysfk_je As Decimal
        Dim select_je As Decimal
        Dim hj_je As Decimal
        ' Get_Gys_Je fills the four amounts by reference. The box shows hj_je minus cgys_je as the
        ' balance (for example 1000 − 200 = 800), ysfk_je as prepaid and select_je as current
        ' debt.
        Call Cgys.Get_Gys_Je(Uc_Gys1.GetBh, hj_je, cgys_je, ysfk_je, select_je)

        txtxsqk.Text = (hj_je - cgys_je).ToString(LOA_Str_dj_xsd)
        txtysje.Text = ysfk_je.ToString(LOA_Str_dj_xsd)
        txtdqqk.Text = select_je.ToString(LOA_Str_dj_xsd)
        ' The payment is reset to zero, so update_ysje shows the remaining debt equal to the
        ' current debt until rows are ticked.
        txthjsk.Text = 0.ToString(LOA_Str_dj_xsd)
        update_ysje()

        Dim Sumcol_Text As String = ""
        Dim Sumcol_hjcols As String() = {}
        Dim dr As DataRow
        Dim sdr As OleDb.OleDbDataReader = Nothing
        Dim Str_Sql As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try

            ' First query: receipt detail lines joined to their headers for this supplier, limited
            ' to approved, non-voided purchase and outsourced-processing receipts.
            Str_Sql = "select mx.*,zb.退货,zb.日期 from 业务单据明细 as mx left join 业务单据 as zb on mx.单据编号=zb.单据编号"
            Str_Sql = Str_Sql & " where zb.[单位编号]='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            Str_Sql = Str_Sql & " and zb.[业务类型] in ('采购入库单','外加工入库单')"
            Str_Sql = Str_Sql & " and zb.[已审核]=true"
            Str_Sql = Str_Sql & " and zb.[作废]=false"
            ' When unchecked, only unsettled lines are listed. When checked, settled lines are
            ' included but limited to header dates between the two range pickers.
            If chkdisp_all.Checked = False Then
                Str_Sql = Str_Sql & " and [结款]=false"
            Else
                '包含已结清的单据
                Str_Sql = Str_Sql & " and zb.[日期] between ###" & dtpjqdj_start.Value.ToString(OC_format_DateTime) & _
                                    "### and ###" & dtpjqdj_end.Value.ToString(OC_format_DateTime) & "###"

            End If
            ' An optional single document number narrows both queries.
            If TxtPf_Djbh.Text <> "" Then Str_Sql = Str_Sql & " and mx.[单据编号] ='" & Replace(TxtPf_Djbh.Text, "'", "''") & "'"
            ' Wraps the query to add product name and specification; the left join keeps lines
            ' whose product code has no match, leaving those two fields empty.
            Str_Sql = "select dj.*,sp.产品名称,sp.规格型号  from (" & Str_Sql & ") as dj left join 产品信息 as sp on dj.产品编号=sp.产品编号"

            If Not IsNothing(sdr) Then sdr.Close()
            Mdl_数据库相关.CNmain.RunSql(Str_Sql, sdr)
            ' The check column and the original flag both start from the stored 结款 value, so no
            ' row counts as changed until the user toggles it.
            Do While sdr.Read
                dr = Dt.NewRow()
                dr("点击结款") = sdr("结款")
                dr("业务类型") = sdr("业务类型")
                dr("日期") = sdr("日期")
                dr("单据编号") = sdr("单据编号")
                dr("产品编号") = sdr("产品编号")
                dr("产品名称") = sdr("产品名称")
                dr("规格型号") = sdr("规格型号")
                dr("数量") = sdr("数量")
                dr("金额") = sdr("金额")
                dr("原结款状态") = sdr("结款")
                dr("id") = sdr("id")
                ' Return receipts are negated. For example, returning 5 items worth 300 shows −5
                ' and −300, so settling it lowers the payment total.
                If sdr("退货") = True Then
                    dr("数量") = dr("数量") * -1
                    dr("金额") = dr("金额") * -1
                End If
                Dt.Rows.Add(dr)
            Loop

            ' Second query: income and expense entries booked against this supplier, approved and
            ' not voided. Here the date range is not applied when settled entries are included.
            Str_Sql = ""
            Str_Sql = "select  id,业务类型, 日期, 单据编号  , 合计金额 ,结款"
            Str_Sql = Str_Sql & " from   [收入费用] "
            Str_Sql = Str_Sql & " where 单位类型='供应商'" & " and 单位类型_单位编号='" & Replace(Uc_Gys1.GetBh(), "'", "''") & "'"
            Str_Sql = Str_Sql & " and 已审核=true"
            Str_Sql = Str_Sql & " and 作废 =false"
            If chkdisp_all.Checked = False Then
                Str_Sql = Str_Sql & " and [结款]=false"
            End If
            If TxtPf_Djbh.Text <> "" Then Str_Sql = Str_Sql & " and [单据编号] ='" & Replace(TxtPf_Djbh.Text, "'", "''") & "'"
            If Not IsNothing(sdr) Then sdr.Close()
            Mdl_数据库相关.CNmain.RunSql(Str_Sql, sdr)
            Do While sdr.Read
                dr = Dt.NewRow()
                dr("点击结款") = sdr("结款")
                dr("业务类型") = sdr("业务类型")
                dr("日期") = sdr("日期")
                dr("单据编号") = sdr("单据编号")
                dr("产品编号") = ""
                dr("产品名称") = ""
                dr("规格型号") = ""
                ' Each entry becomes one row with quantity 1, empty product cells and its total as
                ' the amount.
                dr("数量") = 1
                dr("金额") = sdr("合计金额")
                dr("原结款状态") = sdr("结款")
                dr("id") = sdr("id")
                ' Expense entries are negated (an expense of 50 becomes −50); other income keeps
                ' its sign.
                If sdr("业务类型") = "费用支出" Then
                    dr("金额") = dr("金额") * -1
                End If
                Dt.Rows.Add(dr)
            Loop
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            ' Binds with row numbers and row headers and no sum columns, under the same grid key
            ' as the print dialog.
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols                'String数组
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()
            ' With the grid read-only, the check column changes only through CellMouseClick and
            ' the context-menu items, each of which ends with JE_Row_Chg.
            DGV.ReadOnly = True

            JE_Row_Chg()
        Catch ex As Exception
            MsgBox("列出单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on both success and failure, so the reader is closed and the cursor and prompt
            ' are restored.
            If Not IsNothing(sdr) Then sdr.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub DGV_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        ' Lock_All hides the save button, so a loaded document cannot be toggled.
        If BtnSave.Visible = False Then
            Exit Sub
        End If
        If e.ColumnIndex = -1 Then Exit Sub '  标题行
        If e.RowIndex = -1 Then Exit Sub
        If DGV.Columns(e.ColumnIndex).Name <> "点击结款" Then Exit Sub
        ' An empty cell counts as unticked and becomes ticked.
        If IsDBNull(DGV.Rows(e.RowIndex).Cells("点击结款").Value) Then
            DGV.Rows(e.RowIndex).Cells("点击结款").Value = True
        Else
            DGV.Rows(e.RowIndex).Cells("点击结款").Value = Not DGV.Rows(e.RowIndex).Cells("点击结款").Value
        End If
        JE_Row_Chg()

    End Sub
    ''' <summary>
    ''' Sums the amounts of rows ticked now but not originally and subtracts the amounts of rows
    ''' unticked now but ticked originally. For example, unsettled 500 ticked gives +500 and settled
    ''' 200 unticked gives −200, so the total is 300. Unchanged rows add nothing.
    ''' </summary>
    Private Sub JE_Row_Chg()
        Dim LOC_HJ_JE As Decimal = 0
        Dim LOC_Chk As Boolean

        For Each sdr As DataGridViewRow In DGV.Rows
            LOC_Chk = sdr.Cells("点击结款").Value
            Dim LOC_Old_sta As Boolean = sdr.Cells("原结款状态").Value
            If LOC_Chk <> LOC_Old_sta Then
                If LOC_Chk = True Then
                    LOC_HJ_JE = LOC_HJ_JE + sdr.Cells("金额").Value
                Else
                    LOC_HJ_JE = LOC_HJ_JE - sdr.Cells("金额").Value
                End If
            End If

        Next
        txthjsk.Text = LOC_HJ_JE.ToString(LOA_Str_dj_xsd)
        update_ysje()

    End Sub

    Private Sub chkuse_yfk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkuse_yfk.CheckedChanged
        ' Skips recalculation while the form is not yet visible.
        If Me.Visible Then
            update_ysje()
        End If
    End Sub
    ''' <summary>
    ''' Splits the payment against the prepaid balance when chkuse_yfk is ticked and writes the
    ''' remaining debt. With prepaid 300 and payment 500, 300 is deducted, 200 is actually paid and
    ''' the debt drops by 200. With payment 100, all 100 comes from prepaid, nothing is paid out,
    ''' the debt box keeps the current debt and 200 of prepaid remains.
    ''' </summary>
    Private Sub update_ysje()
        lbysje_use1.Text = ""
        lbysje_use2.Text = ""
        ' The three amounts are parsed from the boxes' text, which Clear_val, Find_sp and
        ' JE_Row_Chg always fill with formatted numbers.
        Dim cgys_je As Decimal = txtysje.Text        '已预付
        Dim hkje As Decimal = txthjsk.Text           '本次付款
        Dim okje As Decimal = txtdqqk.Text           '实际欠款
        ' Unticking the checkbox ignores the prepaid balance entirely.
        If chkuse_yfk.Checked = False Then cgys_je = 0
        If cgys_je > 0 Then
            If hkje >= cgys_je Then
                lbysje_use1.Text = "【从预付款扣:" & txtysje.Text
                lbysje_use2.Text = "【实际只付出:" & (hkje - cgys_je).ToString(LOA_Str_dj_xsd) & "】"
                txtjyqk.Text = (okje - (hkje - cgys_je)).ToString(LOA_Str_dj_xsd)
            Else
                lbysje_use1.Text = "【从预付款扣:" & hkje.ToString(LOA_Str_dj_xsd)
                lbysje_use2.Text = "【实际只付出:" & 0.ToString(LOA_Str_dj_xsd) & "】"
                txtjyqk.Text = okje.ToString(LOA_Str_dj_xsd)
            End If
            ' Remaining prepaid shows "0.00" once the payment uses it all; otherwise it shows
            ' prepaid minus payment, computed as Double.
            lbysje_use1.Text = lbysje_use1.Text & "，预付款剩余:" & IIf((cgys_je - hkje) <= 0, "0.00", CDbl(cgys_je) - CDbl(hkje.ToString(LOA_Str_dj_xsd))) & "】"
        Else
            ' Without prepaid, remaining debt is debt minus payment; a negative payment from
            ' returns raises it.
            txtjyqk.Text = (okje - hkje).ToString(LOA_Str_dj_xsd)
        End If
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Header clicks go to the helper field bound by Find_sp.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim LOC_Dlg As frmDgvMenu
        ' Opens the grid settings dialog at the mouse position.
        LOC_Dlg = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        LOC_Dlg.Left = MousePosition.X
        LOC_Dlg.Top = MousePosition.Y
        LOC_Dlg.ShowDialog()
        LOC_Dlg.Dispose()
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlook.Click
        Dim Loc_Djbh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        ' Opens the source document of the current row by its number and business type.
        Loc_Djbh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Dim Loc_Djlx As String = DGV.CurrentRow.Cells("业务类型").Value.ToString
        Call MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Loc_Djbh, Loc_Djlx, False, "", False)
    End Sub

    Private Sub btndisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisp.Click
        Call Find_sp()
    End Sub
    ''' <summary>
    ''' Save requires an existing supplier equal to the one listed, a settlement method, and a bound
    ''' grid with at least one row.
    ''' </summary>
    Private Function Check_Save() As Boolean
        If Uc_Gys1.Check_gys_Exist = False Then
            MsgBox("您还没有选择供应商，不能保存！")
            Uc_Gys1.cmbgys.Focus()
            Return False
        End If
        If Uc_Gys1.GetBh() <> Cur_Gysbh Then
            MessageBox.Show("您当前选择的供应商与表格中的单据不相符，请重新列出单据 或是 选择单据的供应商！")
            Uc_Gys1.cmbgys.Focus()
            Return False
        End If
        If cmbjsfs.Text = "" Then
            MsgBox("您还没有选择结算方式，不能保存！")
            cmbjsfs.Focus()
            Return False
        End If

        If DGV.DataSource Is Nothing Or DGV.Rows.Count = 0 Then
            MessageBox.Show("您还没有列出单据，不能保存！")
            btndisp.Focus()
            Return False
        End If
        Return True
    End Function
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If BtnSave.Enabled = False Then Exit Sub
            ' Disabled for the duration so repeated clicks do not start a second save; Finally
            ' turns it back on.
            BtnSave.Enabled = False

            Call save_dj()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Runs the checks, the two further checks (the second on the document date) and a
    ''' confirmation, then begins a transaction. Every failure after that point rolls back. The
    ''' function returns True only after Commit.
    ''' </summary>
    Private Function save_dj() As Boolean
        If Check_Save() = False Then
            Return False
        End If
        If END_QCJZ(False) = False Then Return False
        If Check_JZ_Date(DTPrq.Value) = False Then Return False
        If MessageBox.Show("您确认保存吗？", "保存", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return False
        End If
        Me.Cursor = Cursors.WaitCursor
        CNmain.BeginTransaction()

        Try
            ' Amounts are re-read from the boxes, so they match what update_ysje last displayed.
            Dim LOC_ysfke As Decimal = txtysje.Text     '已预付
            Dim LOC_hkje As Decimal = txthjsk.Text      '总付款金额

            If chkuse_yfk.Checked = False Then LOC_ysfke = 0

            Dim JsDj As New Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd
            With JsDj
                .Djbh = Txtdjbh.Text
                .Ywlx = "付款单"
                .DwType = "供应商"
                .DwType_Dwbh = Cur_Gysbh
                ' With prepaid 300 and payment 500, Je is 200 and Dec_YSFkje is 300. With prepaid
                ' 800, Je is 0 and Dec_YSFkje is the full 500. Without prepaid, Je is 500.
                If LOC_ysfke <= 0 Then
                    .Je = LOC_hkje
                    .Dec_YSFkje = 0
                Else
                    If LOC_ysfke >= LOC_hkje Then
                        .Je = 0
                        .Dec_YSFkje = LOC_hkje      '已预收额
                    Else
                        .Je = LOC_hkje - LOC_ysfke
                        .Dec_YSFkje = LOC_ysfke      '已预收额
                    End If

                End If
                .Jsr = OC_Curr_Gh
                .Jsfs = cmbjsfs.Text
                .DjJe = 0
                .Rq = DTPrq.Value
                .Jqbh = OC_Curr_jqbh
                ' The remark is prefixed with text describing the same three-way split used for
                ' the amounts.
                If LOC_ysfke <= 0 Then
                    .Bz = cmbdjbz.Text
                Else
                    If LOC_ysfke >= LOC_hkje Then
                        .Bz = "从预付款中扣除:" & txthjsk.Text & ",  " & cmbdjbz.Text
                    Else
                        .Bz = "从预付款中扣除:" & txtysje.Text & ",实际只付出:" & (LOC_hkje - LOC_ysfke).ToString(LOA_Str_dj_xsd) & "  " & cmbdjbz.Text
                    End If

                End If
                .FP_code = txtfp_code.Text
                .FP_lx = cmbfp_lx.Text
                .FP_je = OC_DbFiledVal_Ret_DecimalVal(txtfp_je.Text)
                .FP_rq = txtfp_rq.Text


                ' Starts at −1 so the first ReDim Preserve creates index 0; MX stays Nothing when
                ' no row changed.
                Dim LOC_Row_Count As Integer = -1
                '***************检查明细表中******************
                .MX = Nothing
                For Each dr As DataGridViewRow In DGV.Rows

                    ' Only rows whose flag differs from the loaded flag are written, each as one
                    ' detail entry plus one update statement.
                    If dr.Cells("点击结款").Value <> dr.Cells("原结款状态").Value Then
                        LOC_Row_Count = LOC_Row_Count + 1

                        ReDim Preserve .MX(LOC_Row_Count)
                        With .MX(LOC_Row_Count)
                            .Ywlx = "付款单"
                            .Djbh = Txtdjbh.Text

                            .mx_djtype = dr.Cells("业务类型").Value
                            .mx_djbh = dr.Cells("单据编号").Value

                            .mx_rq = dr.Cells("日期").Value
                            .mx_cpbh = dr.Cells("产品编号").Value
                            .mx_cpmc = OC_DbFiledVal_Ret_StrVal(dr.Cells("产品名称").Value)
                            .mx_ggxh = OC_DbFiledVal_Ret_StrVal(dr.Cells("规格型号").Value)

                            .mx_sl = dr.Cells("数量").Value
                            .mx_je = dr.Cells("金额").Value
                            .mx_jk_flag = dr.Cells("点击结款").Value

                            SqlStr = New System.Text.StringBuilder

                            ' Income and expense entries are updated in 收入费用 by document number
                            ' and type. Receipt lines are updated in 业务单据明细 by document number and
                            ' id, so only that one line changes. Both record this payment's number
                            ' and the invoice fields.
                            Select Case .mx_djtype
                                Case "其它收入", "费用支出"
                                    SqlStr.Append("update [收入费用]" & _
                                                " set 结算方式='" & Replace(cmbjsfs.Text, "'", "''") & "',[结款]=" & .mx_jk_flag & ",收付款单号='" & Replace(Txtdjbh.Text, "'", "''") & "',发票单号='" & Replace(txtfp_code.Text, "'", "''") & "',发票类型='" & Replace(cmbfp_lx.Text, "'", "''") & "',开票日期='" & Replace(txtfp_rq.Text, "'", "''") & "' " & _
                                                " where [单据编号]='" & Replace(.mx_djbh, "'", "''") & "' and 业务类型='" & Replace(.mx_djtype, "'", "''") & "'")
                                Case "采购入库单", "外加工入库单"
                                    SqlStr.Append("update [业务单据明细]" & _
                                                " set [结款]=" & .mx_jk_flag & ",收款单号='" & Replace(Txtdjbh.Text, "'", "''") & "',发票票号='" & Replace(txtfp_code.Text, "'", "''") & "',发票类型='" & Replace(cmbfp_lx.Text, "'", "''") & "',开票日期='" & Replace(txtfp_rq.Text, "'", "''") & "' " & _
                                                " where  [单据编号]='" & Replace(.mx_djbh, "'", "''") & "' and id=" & CLng(dr.Cells("id").Value))

                            End Select
                            ' These updates run before the payment document itself is added.
                            Call CNmain.RunSql(SqlStr.ToString)
                        End With
                    End If
                Next

                ' Adds the payment with its MX list; a failure jumps to jsdj_errs to roll back.
                If Skd_Fkd_Add(JsDj) = False Then
                    GoTo jsdj_errs
                End If

                ''''''''''''''''生成收入金额变动表''''''''''''''''''''''
                Dim sru As Mdl_金额_收款单_付款单._DJStruct_Jeb
                With sru
                    .Ywlx = "付款单"
                    .Djbh = JsDj.Djbh
                    .Rq = JsDj.Rq
                    .DwType = JsDj.DwType
                    .DwType_Dwbh = JsDj.DwType_Dwbh
                    .Bz = JsDj.Bz
                    .Jsfs = JsDj.Jsfs
                    .Jsr = JsDj.Jsr
                    .Jqbh = JsDj.Jqbh
                    .Je = JsDj.Je * -1
                End With
                If JEB_Add(sru, False) = False Then
                    GoTo jsdj_errs
                End If

                Dim Gys_je As New Class_GYS
                ' The third argument is the full payment. The fourth is the prepaid used, negated:
                ' prepaid 300 with payment 500 passes −300, prepaid 800 passes −500, and no
                ' prepaid passes 0.
                If LOC_ysfke > 0 Then
                    If Gys_je.Gys_Je_Chg(Cur_Gysbh, 0, LOC_hkje, IIf(LOC_ysfke >= LOC_hkje, LOC_hkje * -1, LOC_ysfke * -1)) = False Then GoTo jsdj_errs
                Else
                    If Gys_je.Gys_Je_Chg(Cur_Gysbh, 0, LOC_hkje, 0) = False Then GoTo jsdj_errs
                End If

                '保存单据图片
                If ywdj_pic.ywdj_pic.ywdj_save("付款单", Txtdjbh.Text, UC_ywdj_pic_list1) = False Then GoTo jsdj_errs

                ' After the commit the form relists through btndisp_Click, which also takes a new
                ' number; newly settled rows drop out unless settled rows are shown.
                CNmain.Commit()
                MsgBox("单据保存操作成功！")
                btndisp_Click(btndisp, Nothing)

                UC_ywdj_pic_list1.cls()
                lbdispic_text()
                save_dj = True
                Exit Function
            End With

        Catch ex As Exception
            ' Exceptions roll back and report; the GoTo failures go to the label below instead.
            CNmain.Rollback()
            MsgBox("单据保存操作失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            save_dj = False
            Exit Function
        Finally
            Me.Cursor = Cursors.Default
        End Try

' Reached by GoTo when a save step returns False; rolls back and returns False.
jsdj_errs:
        CNmain.Rollback()
        Me.Cursor = Cursors.Default
        save_dj = False
    End Function
    ''' <summary>
    ''' Shows a stored payment by number, or reports failure when it cannot be read. The payment box
    ''' shows the stored Je, the cash part after any prepaid deduction. Both flags of each row equal
    ''' the stored flag, so every row counts as unchanged.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean

        Try
            DT_init()
            Dim thisdj As Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd = Mdl_金额_收款单_付款单.Skd_Fkd_read("付款单", Djbh)
            If IsNothing(thisdj) Then
                MsgBox("单据编号不存在，读取单据失败！")
                Return False
            End If
            Uc_Gys1.SetBh(thisdj.DwType_Dwbh)
            Txtdjbh.Text = thisdj.Djbh
            cmbdjbz.Text = thisdj.Bz
            cmbjsfs.Text = thisdj.Jsfs
            DTPrq.Value = thisdj.Rq
            txtgh.Text = thisdj.Jsr
            txthjsk.Text = thisdj.Je.ToString(LOA_Str_dj_xsd)
            lbysje_use1.Visible = False
            lbysje_use2.Visible = False
            txtfp_code.Text = thisdj.FP_code
            txtfp_je.Text = thisdj.FP_je.ToString(LOA_Str_dj_xsd)
            cmbfp_lx.Text = thisdj.FP_lx
            txtfp_rq.Text = thisdj.FP_rq
            If Not IsNothing(thisdj.MX) Then
                For i As Integer = 0 To thisdj.MX.GetUpperBound(0)

                    With thisdj.MX(i)
                        Dim dr As DataRow = Dt.NewRow()
                        dr("点击结款") = .mx_jk_flag
                        dr("业务类型") = .mx_djtype
                        dr("日期") = .mx_rq
                        dr("单据编号") = .mx_djbh
                        dr("产品编号") = .mx_cpbh
                        dr("产品名称") = .mx_cpmc
                        dr("规格型号") = .mx_ggxh
                        dr("数量") = .mx_sl
                        dr("金额") = .mx_je
                        dr("原结款状态") = .mx_jk_flag
                        ' The detail entries carry no line id, so 0 is stored.
                        dr("id") = 0
                        Dt.Rows.Add(dr)

                    End With
                Next
            End If

            ' A local instance, so the field used for header clicks keeps its earlier binding.
            Dim CLass_Dgv As New Class_SQLRD_DT_DGV
            Dim Sumcol_Text As String = ""
            Dim Sumcol_hjcols As String() = {}
            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols                'String数组
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = False
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()

            '************************加载单据图片***************************************************
            load_ywdj_pic("付款单", Djbh, Me.UC_ywdj_pic_list1)
            ' Ties the picture list to this document number.
            set_djbh(Me.Txtdjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            '************************加载单据图片***************************************************

            Lock_All()
            Return True
        Catch ex As Exception
            MsgBox("读取单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            Me.Cursor = Cursors.Default
            ' Repeated in Finally, so the form is read-only even when loading fails.
            Lock_All()
        End Try
    End Function
    ''' <summary>
    ''' Hides and disables every editing control. The picture list stays writable only with the edit
    ''' permission; without it, the pictures link is hidden too.
    ''' </summary>
    Private Sub Lock_All()
        BtnSave.Visible = False
        btndisp.Visible = False
        chkdisp_all.Visible = False
        panjqdj.Visible = False
        DTPrq.Enabled = False
        cmbjsfs.Enabled = False
        cmbdjbz.Enabled = False
        TxtPf_Djbh.Enabled = False
        DGV.ReadOnly = True

        Uc_Gys1.LockAll()
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("采购付款", False, "") = False Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If

        txtfp_code.Enabled = False
        txtfp_je.Enabled = False
        cmbfp_lx.Enabled = False
        dtpfp_rq.Visible = False
        txtfp_rq.Enabled = False

    End Sub
    Private Sub btnFind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind_dj.Click
        Dim LOC_Dlg As frmyw_fkd_find
        ' Opened modeless, so this form stays usable; F5 in me_KeyDown opens it too.
        LOC_Dlg = New frmyw_fkd_find()
        If LOC_Dlg Is Nothing OrElse LOC_Dlg.IsDisposed Then
            '窗体未声明或已处置
        Else
            LOC_Dlg.Show()
        End If
    End Sub

    Private Sub me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 only acts while the find button is visible and enabled.
                If btnFind_dj.Visible And btnFind_dj.Enabled Then btnFind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        ' The link text follows the picture panel's visibility.
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    ''' <summary>
    ''' Ticks every row; rows that were already settled contribute nothing to the total.
    ''' </summary>
    Private Sub 选取所有行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选取所有行ToolStripMenuItem1.Click
        For i As Integer = 0 To DGV.Rows.Count - 1
            DGV.Rows(i).Cells("点击结款").Value = True
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 反向选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反向选取所有行ToolStripMenuItem.Click
        For i As Integer = 0 To DGV.Rows.Count - 1
            ' Empty cells count as unticked, so inverting them ticks them.
            If DGV.Rows(i).Cells("点击结款").Value Is Nothing Or DGV.Rows(i).Cells("点击结款").Value Is System.DBNull.Value Then
                DGV.Rows(i).Cells("点击结款").Value = True
            Else
                DGV.Rows(i).Cells("点击结款").Value = Not DGV.Rows(i).Cells("点击结款").Value
            End If

        Next
        JE_Row_Chg()
    End Sub

    Private Sub 取消所有选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消所有行的选取ToolStripMenuItem.Click
        For i As Integer = 0 To DGV.Rows.Count - 1
            DGV.Rows(i).Cells("点击结款").Value = False
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 选中当前选中行置为选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选中当前选中行置为选取状态ToolStripMenuItem.Click
        ' Acts on every selected row, not just the current one.
        If DGV.SelectedRows Is Nothing Then Exit Sub
        For Each sdr As DataGridViewRow In DGV.SelectedRows
            sdr.Cells("点击结款").Value = True
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 取消当前选中行的选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消当前选中行的选取状态ToolStripMenuItem.Click
        If DGV.SelectedRows Is Nothing Then Exit Sub
        For Each sdr As DataGridViewRow In DGV.SelectedRows
            sdr.Cells("点击结款").Value = False
        Next
        JE_Row_Chg()
    End Sub

    Private Sub dtpfp_rq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfp_rq.ValueChanged
        ' Copies the picker's text to the date box only while the form is visible.
        If Me.Visible = False Then Exit Sub
        txtfp_rq.Text = dtpfp_rq.Text

    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Shows the row-selection menu when the right button is released over the grid.
            ContextMenuStrip_sp.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Sub chkdisp_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdisp_all.CheckedChanged
        ' The date-range panel is only needed when settled items are listed.
        panjqdj.Visible = chkdisp_all.Checked
    End Sub

    Private Sub frmyw_sk_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Repeated at Shown so the panel matches the checkbox's initial state.
        panjqdj.Visible = chkdisp_all.Checked
    End Sub

    Private Sub btnyfkd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnyfkd.Click
        ' Opens the prepayment document through the main menu module.
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_预付款单()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("付款")
    End Sub
End Class
