' Builds a customer receipt. Find_sp loads that customer's audited, non-voided sales detail lines
' and income/expense records into Dt and shows them in DGV. The user toggles each row's 点击结款 flag,
' and JE_Row_Chg totals only the rows whose flag now differs from 原结款状态. update_ysje then splits
' that total between the prepayment balance and cash actually received. save_dj writes every
' changed source row, the receipt, an amount entry, the customer balance change and the pictures
' inside one CNmain transaction, rolling back on any failure. Load_Dj instead shows a saved
' receipt locked by Lock_All, and Cur_khbh ties a save to the customer the grid was listed for.
Imports System.Text
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

Public Class frmyw_sk
    ''' <summary>
    ''' Binds Dt to DGV in Find_sp and also handles column-header sorting, so header clicks go
    ''' through the instance that filled the grid from a listing.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Rebuilt for every changed row in save_dj, each time holding exactly one UPDATE statement.
    ''' </summary>
    Private SqlStr As New StringBuilder
    ''' <summary>
    ''' Replaced by DT_init on every listing or load; each row carries both the current and the
    ''' original settlement flag so changes can be detected later.
    ''' </summary>
    Private Dt As New DataTable
    ''' <summary>
    ''' Customer code captured by Find_sp when rows are listed; it stays empty until a listing runs,
    ''' so Check_Save refuses to save before one.
    ''' </summary>
    Dim Cur_khbh As String = ""
    Public Sub New()
        InitializeComponent()
        ' The view permission is checked first; failing it closes the form from inside the
        ' constructor, before it is ever shown.
        If Mdl_相关函数_员工.OC_Check_Ygqx("销售收款_查看", True, "") = False Then
            Me.Close()
            Exit Sub
        End If
        ' The second permission only gates saving, so a user with view rights alone can still list
        ' and browse.
        If Mdl_相关函数_员工.OC_Check_Ygqx("销售收款", False, "") = False Then
            '没有使用此功能的权限
            btnSave.Enabled = False
        End If
    End Sub

    Private Sub my_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Clear_val()
    End Sub

    ''' <summary>
    ''' Resets the form to a new-document state: a fresh number from GetORSet_New_Djbh, today's
    ''' date, the current operator and all amounts at zero, formatted with LOA_Str_dj_xsd.
    ''' </summary>
    Private Sub Clear_val()
        Mdl_填充.Fill_fplx(cmbfp_lx)
        Txtdjbh.Text = lanrinia.MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("收款单", False, True)
        Mdl_填充.Fill_JSFS(cmbjsfs, "收款单", False)
        DTPrq.Value = Now()
        cmbdjbz.Text = ""
        txtgh.Text = lanrinia.Mdl_全局变量.OC_Curr_Gh
        Mdl_填充.Fill_Ywdjbz(cmbdjbz)
        Uc_kh1.Fill_Val()
        txtxsqk.Text = 0.ToString(LOA_Str_dj_xsd)
        txtysje.Text = 0.ToString(LOA_Str_dj_xsd)
        txtdqqk.Text = 0.ToString(LOA_Str_dj_xsd)
        txthjsk.Text = 0.ToString(LOA_Str_dj_xsd)
        txtjyqk.Text = 0.ToString(LOA_Str_dj_xsd)
        ' Runs after the zeroing so that txthjsk and txtjyqk are recomputed from whatever DGV
        ' currently holds rather than left at zero.
        JE_Row_Chg()
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The layout key Me.Name & "." & DGV.Name is the same one Find_sp and Load_Dj pass as
        ' T_table_Name.
        Dim frmprn As frmprndgv = New frmprndgv(DGV, Me.Name & "." & DGV.Name, "销售收款", "")
        If frmprn Is Nothing OrElse frmprn.IsDisposed Then Exit Sub
        frmprn.ShowDialog()
        frmprn.Dispose()
    End Sub

    ''' <summary>
    ''' Column order here defines the grid's columns. 原结款状态 keeps the flag as read, and id
    ''' identifies the sales detail line that save_dj updates; Load_Dj fills id with 0.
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
        Dt.Columns.Add("id", GetType(Int64))
    End Sub

    Sub Find_sp()
        '查找要结款的产品
        Dim XSZJE As Decimal
        Dim YSKJE As Decimal
        Dim YUSKJE As Decimal
        Dim DQQK As Decimal
        DT_init()
        Cur_khbh = Uc_kh1.GetBh
        ' Without a customer nothing else runs; Dt has already been reset, but DGV keeps whatever
        ' it showed before.
        If Cur_khbh = "" Then MsgBox("请先选择客户！") : Exit Sub

        Txtdjbh.Text = lanrinia.MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("收款单", False, True)
        Dim CLs_KH = New Class_Kh
        ' Get_kh_Je fills the four totals by reference. txtxsqk shows sales total minus amount
        ' received, so 1000 sold and 600 received displays 400.
        CLs_KH.Get_kh_Je(Uc_kh1.GetBh, XSZJE, YSKJE, YUSKJE, DQQK)
        txtxsqk.Text = (XSZJE - YSKJE).ToString(LOA_Str_dj_xsd)
        txtysje.Text = YUSKJE.ToString(LOA_Str_dj_xsd)
        txtdqqk.Text = DQQK.ToString(LOA_Str_dj_xsd)
        ' The receipt total is zeroed before update_ysje, so the prepayment split starts from
        ' nothing until JE_Row_Chg recomputes it at the end.
        txthjsk.Text = 0.ToString(LOA_Str_dj_xsd)
        update_ysje()

        Dim SumCol_Text As String = ""      '列合计项目
        Dim Sumcol_hjcols() As String = {}
        Dim TmpSTR As String = ""
        Dim rd As OleDb.OleDbDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try

            '列出所含的产品信息
            TmpSTR = "select mx.*,zb.退货,zb.日期 from 业务单据明细 as mx left join 业务单据 as zb on mx.单据编号=zb.单据编号"
            TmpSTR = TmpSTR & " where zb.[单位编号]='" & Replace(Uc_kh1.GetBh, "'", "''") & "'"
            TmpSTR = TmpSTR & " and zb.[业务类型]='销售出库单'"
            TmpSTR = TmpSTR & " and zb.[已审核]=true"
            TmpSTR = TmpSTR & " and zb.[作废]=false"

            ' Unchecked lists only unsettled lines, whatever their date; checked lists settled
            ' lines too, but only within the dtpjqdj_start to dtpjqdj_end header date range.
            If chkdisp_all.Checked = False Then
                '只显示未结清的
                TmpSTR = TmpSTR & " and [结款]=false"
            Else
                TmpSTR = TmpSTR & " and zb.[日期] between ###" & Me.dtpjqdj_start.Value.ToString(OC_format_DateTime) & "### and ###" & Me.dtpjqdj_end.Value.ToString(OC_format_DateTime) & "###"
            End If

            '单据编号
            If TxtPf_Djbh.Text <> "" Then TmpSTR = TmpSTR & " and mx.[单据编号] ='" & Replace(TxtPf_Djbh.Text, "'", "''") & "'"

            '关联单据名称，产品名称，规格型号
            TmpSTR = "select dj.*,sp.产品名称,sp.规格型号  from (" & TmpSTR & ") as dj left join 产品信息 as sp on dj.产品编号=sp.产品编号"

            If Not IsNothing(rd) Then rd.Close()
            CNmain.RunSql(TmpSTR, rd)
            While rd.Read
                Dim r1 = Dt.NewRow
                ' Both flags are seeded from the same 结款 value, so a freshly listed row adds
                ' nothing to the receipt total until the user toggles it.
                r1("点击结款") = rd("结款")
                r1("业务类型") = rd("业务类型")
                r1("日期") = rd("日期")
                r1("单据编号") = rd("单据编号")
                r1("产品编号") = rd("产品编号")
                r1("产品名称") = rd("产品名称")
                r1("规格型号") = rd("规格型号")
                r1("数量") = rd("数量")
                r1("金额") = rd("金额")
                r1("原结款状态") = rd("结款")
                r1("id") = rd("id")
                ' Return documents are negated, so 2 returned units worth 50 become -2 and -50,
                ' and checking a return lowers the receipt total.
                If rd("退货") = True Then
                    '退货,数量，金额都*-1
                    r1("数量") = r1("数量") * -1
                    r1("金额") = r1("金额") * -1
                End If

                Dt.Rows.Add(r1)
            End While

            '包含收入费用中的业务 的显示
            TmpSTR = ""
            TmpSTR = "select  id,业务类型, 日期, 单据编号  , 合计金额 ,结款"
            TmpSTR = TmpSTR & " from   [收入费用] "
            TmpSTR = TmpSTR & " where 单位类型='客户' and 单位类型_单位编号='" & Replace(Uc_kh1.GetBh, "'", "''") & "'"
            TmpSTR = TmpSTR & " and 已审核=true and 作废 =false"
            If chkdisp_all.Checked = False Then
                '只显示未结清的
                TmpSTR = TmpSTR & " and [结款]=false"
            End If
            '单据编号
            If TxtPf_Djbh.Text <> "" Then TmpSTR = TmpSTR & " and [单据编号] ='" & Replace(TxtPf_Djbh.Text, "'", "''") & "'"
            If Not IsNothing(rd) Then rd.Close()
            Mdl_数据库相关.CNmain.RunSql(TmpSTR, rd)

            While rd.Read
                Dim r1 = Dt.NewRow
                r1("点击结款") = rd("结款")
                r1("业务类型") = rd("业务类型")
                r1("日期") = rd("日期")
                r1("单据编号") = rd("单据编号")
                ' These records have no product, so 数量 is fixed at 1 and the amount comes from
                ' 合计金额.
                r1("产品编号") = ""
                r1("产品名称") = ""
                r1("规格型号") = ""
                r1("数量") = 1
                r1("金额") = rd("合计金额")
                r1("原结款状态") = rd("结款")
                r1("id") = rd("id")
                ' 其它收入 amounts are negated, while 费用支出 keeps its stored sign.
                If rd("业务类型") = "其它收入" Then r1("金额") = r1("金额") * -1
                Dt.Rows.Add(r1)
            End While
            '显示到DGV中
            Mdl_prompt.Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = SumCol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The grid is read-only, so flags change only through DGV_CellMouseClick and the
            ' context-menu handlers, each of which ends by calling JE_Row_Chg.
            DGV.ReadOnly = True

            JE_Row_Chg()

        Catch ex As Exception
            MsgBox("列出单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Finally closes the reader, restores the cursor and closes the prompt even when a
            ' query throws.
            If Not IsNothing(rd) Then rd.Close()
            Me.Cursor = Cursors.Default
            Mdl_prompt.Prompt_Proc_Close()
        End Try

    End Sub

    Private Sub DGV_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        ' BtnSave is hidden by Lock_All, so rows of a loaded receipt cannot be toggled here.
        ' Clicks on the header row or column (index -1) and on other columns are ignored, and a
        ' DBNull flag becomes True.
        If Not BtnSave.Visible Then Exit Sub
        If e.ColumnIndex = -1 Then Exit Sub
        If e.RowIndex = -1 Then Exit Sub
        If DGV.Columns(e.ColumnIndex).Name <> "点击结款" Then Exit Sub
        If IsDBNull(DGV.Rows(e.RowIndex).Cells("点击结款").Value) Then
            DGV.Rows(e.RowIndex).Cells("点击结款").Value = True
        Else
            DGV.Rows(e.RowIndex).Cells("点击结款").Value = Not DGV.Rows(e.RowIndex).Cells("点击结款").Value
        End If
        JE_Row_Chg()
    End Sub

    ''' <summary>
    ''' Only rows whose flag differs from the original count: a newly checked row adds its amount
    ''' and a newly unchecked one subtracts it. For example, 300 newly checked and 120 newly
    ''' unchecked gives 180, while rows that were already settled and are still checked add nothing.
    ''' </summary>
    Private Sub JE_Row_Chg() '行结款
        Dim jehj As Decimal
        For Each wro As DataGridViewRow In DGV.Rows
            Dim b1 As Boolean = wro.Cells("点击结款").Value
            Dim b2 As Boolean = wro.Cells("原结款状态").Value
            If b1 = b2 Then
                '结款状态没有发生变化，不参于计算合计金额
            Else
                If b1 = True Then
                    '原来没有结，现在要结款的
                    jehj = jehj + wro.Cells("金额").Value
                Else
                    jehj = jehj - wro.Cells("金额").Value
                End If
            End If

        Next
        txthjsk.Text = jehj.ToString(LOA_Str_dj_xsd)
        update_ysje()
    End Sub

    Private Sub chkuse_ysk_CheckedChanged(sender As Object, e As EventArgs) Handles chkuse_ysk.CheckedChanged
        ' The Visible guard keeps the recalculation from running while the form is still being
        ' built.
        If Me.Visible = True Then update_ysje()
    End Sub
    ''' <summary>
    ''' Reads the amounts back from the formatted text boxes and ignores the prepayment when
    ''' chkuse_ysk is off. With prepayment 200, receipt 500 and current debt 1000, it deducts 200,
    ''' shows 300 actually received and leaves 700 owed. If the prepayment covers the whole receipt,
    ''' nothing is received in cash and txtjyqk equals the current debt.
    ''' </summary>
    Private Sub update_ysje() '更新预收款
        lbysje_use1.Text = ""
        lbysje_use2.Text = ""
        '传进来的要扣的预收款
        Dim jehj As Decimal   '本次结款
        Dim dec_ysje As Decimal = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txtysje.Text)
        Dim dec_jkje As Decimal = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txthjsk.Text)
        jehj = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txtdqqk.Text)
        If chkuse_ysk.Checked = False Then
            dec_ysje = 0
        End If
        If dec_ysje > 0 Then
            If dec_jkje >= dec_ysje Then
                lbysje_use1.Text = "【从预收款扣:" & txtysje.Text
                lbysje_use2.Text = "【实际只收到:" & (dec_jkje - dec_ysje).ToString(LOA_Str_dj_xsd) & "】"
                txtjyqk.Text = (jehj - (dec_jkje - dec_ysje)).ToString(LOA_Str_dj_xsd)
            Else
                lbysje_use1.Text = "【从预收款扣:" & dec_jkje.ToString(LOA_Str_dj_xsd)
                lbysje_use2.Text = "【实际只收到:" & (0).ToString(LOA_Str_dj_xsd) & "】"
                txtjyqk.Text = jehj.ToString(LOA_Str_dj_xsd)
            End If

            ' The remaining prepayment is appended to the first label and shown as 0.00 once the
            ' receipt uses all of it.
            lbysje_use1.Text &= "，预收款剩余:" & IIf((dec_ysje - dec_jkje) <= 0, "0.00", dec_ysje - dec_jkje.ToString(LOA_Str_dj_xsd)) & "】"
        Else
            ' Without a prepayment, the whole receipt reduces the current debt: 1000 owed minus
            ' 500 received leaves 500.
            txtjyqk.Text = (jehj - dec_jkje).ToString(LOA_Str_dj_xsd)
        End If
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' The settings form opens modally at the mouse position and is disposed after it closes.
        Dim Menu_DGV As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        Menu_DGV.Left = MousePosition.X
        Menu_DGV.Top = MousePosition.Y
        Menu_DGV.ShowDialog()
        Menu_DGV.Dispose()
    End Sub

    Private Sub btnlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnlook.Click
        Dim dh As String = ""
        If IsNothing(DGV.CurrentRow) Then
            MsgBox("请先在表格中选择一行！")
            Exit Sub
        End If
        dh = DGV.CurrentRow.Cells("单据编号").Value.ToString
        Dim dj_type As String = DGV.CurrentRow.Cells("业务类型").Value.ToString
        ' 业务类型 travels with the number so the viewer can open either a sales document or an
        ' income/expense record.
        lanrinia.MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(dh, dj_type, False, "", False)
    End Sub

    Private Sub btndisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndisp.Click
        Find_sp()
    End Sub

    ''' <summary>
    ''' Checks run in this order: customer exists, customer matches the one listed, settlement
    ''' method chosen, grid has rows. The first failure moves focus to the control to correct.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Check_Save = False
        If Uc_kh1.Check_kh_Exist = False Then
            MsgBox("您还没有选择客户，不能保存！")
            Uc_kh1.cmbkh.Focus()
            Exit Function
        End If
        If Not Uc_kh1.GetBh() = Cur_khbh Then
            MessageBox.Show("您当前选择的客户与表格中的单据不相符，请重新列出单据 或是 选择单据的客户！")
            Uc_kh1.cmbkh.Focus()
            Exit Function
        End If
        If cmbjsfs.Text = "" Then
            MsgBox("您还没有选择结算方式，不能保存！")
            cmbjsfs.Focus()
            Exit Function
        End If
        If DGV.DataSource Is Nothing Or DGV.Rows.Count = 0 Then
            MessageBox.Show("您还没有列出单据，不能保存！")
            btndisp.Focus()
            Exit Function
        End If
        Return True
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' Disabling the button while save_dj runs stops a second click from starting another
            ' save.
            If Not BtnSave.Enabled Then Exit Sub
            BtnSave.Enabled = False
            save_dj()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Function save_dj() As Boolean
        save_dj = False
        ' Preconditions come before any database write: the form checks, END_QCJZ, the
        ' closing-date check on DTPrq, then user confirmation.
        If Check_Save() = False Then Exit Function
        If END_QCJZ(False) = False Then Exit Function '判断是否已结转期初
        If Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then
            save_dj = False
            Exit Function
        End If
        If MessageBox.Show("您确认保存吗？", "保存", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Function

        Me.Cursor = Cursors.WaitCursor
        ' Everything from here to Commit shares one transaction; the Catch block and the Err_Rtn
        ' label both roll it back.
        CNmain.BeginTransaction()
        Try
            Dim dec_ysje As Decimal = CDec(txtysje.Text)
            Dim dec_jkje As Decimal = CDec(txthjsk.Text)
            If chkuse_ysk.Checked = False Then
                dec_ysje = 0
            End If
            '费用中录入的结算金额合计,其实就是现金收入,加上已收 相加为 本次结款金额
            Dim ywdj As New Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd
            ywdj.Djbh = Txtdjbh.Text
            ywdj.Ywlx = "收款单"
            ywdj.DwType = "客户"
            ywdj.DwType_Dwbh = Cur_khbh
            '金额
            If dec_ysje <= 0 Then
                '没有预收款
                ywdj.Je = dec_jkje '收入费用中录入的结算金额合计
                ywdj.Dec_YSFkje = 0
            Else
                If dec_ysje >= dec_jkje Then
                    '预收款>=结款金额，形成负款都是从预收款中扣除
                    ywdj.Je = 0 '收入费用中录入的结算金额合计
                    ywdj.Dec_YSFkje = dec_jkje                  '  从预收款中扣除的金额 
                Else
                    ywdj.Je = dec_jkje - dec_ysje '收入费用中录入的结算金额合计
                    ywdj.Dec_YSFkje = dec_ysje                 '  从预收款中扣除的金额 
                End If
            End If
            ywdj.Jsr = lanrinia.Mdl_全局变量.OC_Curr_Gh
            ywdj.Jsfs = cmbjsfs.Text
            ywdj.DjJe = 0
            ywdj.Rq = DTPrq.Value '业务日期
            ywdj.Jqbh = OC_Curr_jqbh                         '下单机器
            ' When a prepayment is used, the remark records the split ahead of the user's own
            ' note.
            If dec_ysje <= 0 Then
                ywdj.Bz = cmbdjbz.Text
            Else
                If dec_ysje >= dec_jkje Then
                    ywdj.Bz = "从预收款中扣除:" & txthjsk.Text & ",  " & cmbdjbz.Text
                Else
                    ywdj.Bz = "从预收款中扣除:" & txtysje.Text & ",实际只收取:" & (dec_jkje - dec_ysje).ToString(LOA_Str_dj_xsd) & "  " & cmbdjbz.Text
                End If
            End If
            '发票相关
            ywdj.FP_code = txtfp_code.Text
            ywdj.FP_lx = cmbfp_lx.Text
            ywdj.FP_je = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txtfp_je.Text)
            ywdj.FP_rq = txtfp_rq.Text

            ' row_cnt starts at -1 so the first ReDim Preserve creates index 0; MX is erased first
            ' so no detail lines from an earlier save carry over.
            Dim row_cnt As Integer = -1
            Erase ywdj.MX   '清空
            For Each r1 As DataGridViewRow In DGV.Rows
                ' Only rows whose flag changed are written, the same rows JE_Row_Chg counted.
                If r1.Cells("点击结款").Value <> r1.Cells("原结款状态").Value Then
                    '结款状态有所不同
                    row_cnt += 1
                    ReDim Preserve ywdj.MX(row_cnt)
                    With ywdj.MX(row_cnt)
                        .Ywlx = "收款单"
                        .Djbh = Txtdjbh.Text
                        .mx_djtype = r1.Cells("业务类型").Value
                        .mx_djbh = r1.Cells("单据编号").Value
                        .mx_rq = r1.Cells("日期").Value
                        .mx_cpbh = r1.Cells("产品编号").Value
                        .mx_cpmc = OC_DbFiledVal_Ret_StrVal(r1.Cells("产品名称").Value)
                        .mx_ggxh = OC_DbFiledVal_Ret_StrVal(r1.Cells("规格型号").Value)
                        .mx_sl = r1.Cells("数量").Value
                        .mx_je = r1.Cells("金额").Value
                        .mx_jk_flag = r1.Cells("点击结款").Value

                        SqlStr = New StringBuilder
                        ' 收入费用 records are matched by number and type. Sales lines are matched by
                        ' number plus id, because one document holds several lines. The Boolean
                        ' flag is concatenated straight into the SQL text.
                        Select Case .mx_djtype
                            Case "其它收入", "费用支出"
                                SqlStr.Append("update [收入费用] set 结算方式='" & Replace(cmbjsfs.Text, "'", "''") & "',[结款]=" & .mx_jk_flag & ",收付款单号='" & Replace(Txtdjbh.Text, "'", "''") & "',发票单号='" & Replace(txtfp_code.Text, "'", "''") & "',发票类型='" & Replace(cmbfp_lx.Text, "'", "''") & "',开票日期='" & Replace(txtfp_rq.Text, "'", "''") & "'  where [单据编号]='" & Replace(.mx_djbh, "'", "''") & "' and 业务类型='" & .mx_djtype & "'")
                            Case "销售出库单"
                                SqlStr.Append("update [业务单据明细] set [结款]=" & .mx_jk_flag & ",收款单号='" & Replace(Txtdjbh.Text, "'", "''") & "',发票票号='" & Replace(txtfp_code.Text, "'", "''") & "',发票类型='" & Replace(cmbfp_lx.Text, "'", "''") & "',开票日期='" & Replace(txtfp_rq.Text, "'", "''") & "'  where [单据编号]='" & Replace(.mx_djbh, "'", "''") & "' and id=" & r1.Cells("id").Value)
                        End Select
                        ' Each update runs immediately inside the transaction, before the receipt
                        ' itself is added, so a later failure undoes them through the rollback.
                        Mdl_数据库相关.CNmain.RunSql(SqlStr.ToString)
                    End With
                End If
            Next
            If Skd_Fkd_Add(ywdj) = False Then GoTo Err_Rtn
            Dim jeb_dj As New Mdl_金额_收款单_付款单._DJStruct_Jeb

            jeb_dj.Ywlx = "收款单"
            jeb_dj.Djbh = ywdj.Djbh
            jeb_dj.Rq = ywdj.Rq
            jeb_dj.DwType = ywdj.DwType
            jeb_dj.DwType_Dwbh = ywdj.DwType_Dwbh
            jeb_dj.Bz = ywdj.Bz
            jeb_dj.Jsfs = ywdj.Jsfs
            jeb_dj.Jsr = ywdj.Jsr
            jeb_dj.Jqbh = ywdj.Jqbh
            ' The amount entry copies the receipt header with the cash part Je negated; the
            ' prepayment part is not included.
            jeb_dj.Je = ywdj.Je * -1
            If JEB_Add(jeb_dj, False) = False Then
                GoTo Err_Rtn
            End If
            '客户冲减预收款,并增加已欠款中(在出库时点击预算款时，并没有冲减欠款，而，也没有增加已欠款金额，在做此收款单的时候，要增加已欠款金额)
            Dim cls_kh = New Class_Kh
            If dec_ysje > 0 Then
                ' The fourth argument is the negated prepayment used, the smaller of prepayment
                ' and receipt: prepayment 200 with receipt 500 passes -200, and prepayment 800
                ' with receipt 500 passes -500.
                If cls_kh.Kh_Je_Chg(Cur_khbh, 0, dec_jkje, IIf(dec_ysje >= dec_jkje, dec_jkje * -1, dec_ysje * -1)) = False Then
                    GoTo Err_Rtn
                End If
            Else
                If cls_kh.Kh_Je_Chg(Cur_khbh, 0, dec_jkje, 0) = False Then
                    GoTo Err_Rtn
                End If
            End If
            ''客户冲减预收款,增加已欠款部份 结束
            If ywdj_pic.ywdj_pic.ywdj_save(“收款单”, Txtdjbh.Text, Me.UC_ywdj_pic_list1) = False Then
                GoTo Err_Rtn
            End If
            Mdl_数据库相关.CNmain.Commit()
            MsgBox("单据保存操作成功！")
            ' Relisting after commit fetches a new document number and refreshed flags, so the
            ' saved rows now show as unchanged.
            btndisp_Click(btndisp, Nothing) 'DGV数据重新列出
            UC_ywdj_pic_list1.cls()
            lbdispic_text()
            save_dj = True
            Exit Function
        Catch ex As Exception
            Mdl_数据库相关.CNmain.Rollback()
            MsgBox("单据保存操作失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            save_dj = False
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' This line is reached only after the Catch block has run; success has already returned at
        ' Exit Function.
        Exit Function
' Reached only by GoTo when a helper returns False; the rollback happens without a message, and
' Finally has already restored the cursor.
Err_Rtn:
        Mdl_数据库相关.CNmain.Rollback()
        Me.Cursor = Cursors.Default
        save_dj = False
    End Function

    ''' <summary>
    ''' Shows a saved receipt: header fields from Skd_Fkd_read, then the MX lines as grid rows,
    ''' bound through a separate Class_SQLRD_DT_DGV. The outer Finally calls Lock_All on every exit
    ''' path, including failure, so the form always ends up read-only.
    ''' </summary>
    Public Function Load_Dj(Djbh As String) As Boolean
        Load_Dj = False
        Try
            Try
                DT_init()
                Dim dj As Mdl_金额_收款单_付款单._DJStruct_Skd_Fkd = Mdl_金额_收款单_付款单.Skd_Fkd_read("收款单", Djbh)
                If IsNothing(dj) Then MsgBox("单据编号不存在，读取单据失败！") : Load_Dj = False : Exit Function
                Uc_kh1.SetBh(dj.DwType_Dwbh)
                Txtdjbh.Text = dj.Djbh
                cmbdjbz.Text = dj.Bz
                cmbjsfs.Text = dj.Jsfs
                DTPrq.Value = dj.Rq
                txtgh.Text = dj.Jsr
                ' txthjsk shows the stored Je rather than a recomputed total.
                txthjsk.Text = dj.Je.ToString(LOA_Str_dj_xsd)

                ' The prepayment split labels are hidden because update_ysje is not rerun for a
                ' loaded receipt.
                lbysje_use1.Visible = False
                lbysje_use2.Visible = False

                '发票相关
                txtfp_code.Text = dj.FP_code
                txtfp_je.Text = dj.FP_je.ToString(LOA_Str_dj_xsd)
                cmbfp_lx.Text = dj.FP_lx
                txtfp_rq.Text = dj.FP_rq

                If Not IsNothing(dj.MX) Then
                    For I As Integer = 0 To dj.MX.GetUpperBound(0)
                        With dj.MX(I)
                            Dim r1 = Dt.NewRow
                            r1("点击结款") = .mx_jk_flag
                            r1("业务类型") = .mx_djtype
                            r1("日期") = .mx_rq
                            r1("单据编号") = .mx_djbh
                            r1("产品编号") = .mx_cpbh
                            r1("产品名称") = .mx_cpmc
                            r1("规格型号") = .mx_ggxh
                            r1("数量") = .mx_sl
                            r1("金额") = .mx_je
                            ' Both flags get the stored value, so JE_Row_Chg would count none of
                            ' these rows; id is 0 because nothing here is ever written back.
                            r1("原结款状态") = .mx_jk_flag
                            r1("id") = 0
                            Dt.Rows.Add(r1)
                        End With
                    Next
                End If
                Dim Load_Class_Dgv As New Class_SQLRD_DT_DGV
                Dim SUM_col As String = ""
                Dim Sum_hjcols As String() = {}
                Load_Class_Dgv.T_Dt = Dt
                Load_Class_Dgv.T_Dgv = DGV
                Load_Class_Dgv.T_Sumcol_Text = SUM_col
                Load_Class_Dgv.T_Sumcol_hjcols = Sum_hjcols
                Load_Class_Dgv.T_Add_NO = True

                Load_Class_Dgv.T_RowHeadersVisible = False
                Load_Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
                Load_Class_Dgv.OC_Dt_To_Dgv()

                ywdj_pic.ywdj_pic.load_ywdj_pic(“收款单”, Djbh, Me.UC_ywdj_pic_list1)
                ywdj_pic.ywdj_pic.set_djbh(Txtdjbh.Text, Me.UC_ywdj_pic_list1)
                lbdispic_text()
                Lock_All()
                Load_Dj = True
            Catch ex As Exception
                MsgBox("读取单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Load_Dj = False
            End Try
        Finally
            Me.Cursor = Cursors.Default
            Lock_All()
        End Try
    End Function

    ''' <summary>
    ''' Hides listing and saving and disables the header inputs; since DGV_CellMouseClick checks
    ''' BtnSave.Visible, hiding it also stops row toggling. Picture editing follows the 销售收款
    ''' permission: without it, upload and delete are disabled; with it, Work_db_flag is set.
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
        Uc_kh1.LockAll()

        If Mdl_相关函数_员工.OC_Check_Ygqx("销售收款", False, "") = False Then
            '如果员工没有使用此功能的权限的话，将不允许上传和删除图片
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else                                                                '可以使用此功能
            UC_ywdj_pic_list1.Work_db_flag = True
        End If

        txtfp_code.Enabled = False
        txtfp_je.Enabled = False
        cmbfp_lx.Enabled = False
        dtpfp_rq.Visible = False
        txtfp_rq.Enabled = False
    End Sub

    Private Sub btnFind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind_dj.Click
        ' The search form is shown modeless, so this form stays usable.
        Dim frm As frmyw_skd_find = New frmyw_skd_find
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        frm.Show()
    End Sub

    Private Sub me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 opens the search only while its button is both visible and enabled.
                If btnFind_dj.Visible And btnFind_dj.Enabled Then btnFind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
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

    ''' <summary>
    ''' Each of these menu handlers sets flags across rows and then calls JE_Row_Chg so the totals
    ''' follow.
    ''' </summary>
    Private Sub 选取所有行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选取所有行ToolStripMenuItem1.Click
        For I As Integer = 0 To DGV.Rows.Count - 1
            DGV.Rows(I).Cells("点击结款").Value = True
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 反向选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反向选取所有行ToolStripMenuItem.Click
        '反向选择所有行
        For I As Integer = 0 To DGV.Rows.Count - 1
            ' A flag that is Nothing or DBNull counts as unchecked and becomes True.
            If DGV.Rows(I).Cells("点击结款").Value Is Nothing Or DGV.Rows(I).Cells("点击结款").Value Is DBNull.Value Then
                DGV.Rows(I).Cells("点击结款").Value = True
            Else
                DGV.Rows(I).Cells("点击结款").Value = Not DGV.Rows(I).Cells("点击结款").Value
            End If
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 取消所有选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消所有行的选取ToolStripMenuItem.Click
        '取消所有行的选取
        For I As Integer = 0 To DGV.Rows.Count - 1
            DGV.Rows(I).Cells("点击结款").Value = False
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 选中当前选中行置为选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选中当前选中行置为选取状态ToolStripMenuItem.Click
        '将当前选中行置为选中状态
        If DGV.SelectedRows Is Nothing Then Exit Sub
        For Each iro As DataGridViewRow In DGV.SelectedRows
            iro.Cells("点击结款").Value = True
        Next
        JE_Row_Chg()
    End Sub

    Private Sub 取消当前选中行的选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消当前选中行的选取状态ToolStripMenuItem.Click
        '取消当前选中行的选取状态
        If DGV.SelectedRows Is Nothing Then Exit Sub
        For Each iro As DataGridViewRow In DGV.SelectedRows
            iro.Cells("点击结款").Value = False
        Next
        JE_Row_Chg()
    End Sub

    Private Sub dtpfp_rq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpfp_rq.ValueChanged
        ' The visibility check keeps initialization from overwriting txtfp_rq, which is what
        ' save_dj stores as the invoice date.
        If Me.Visible = False Then Exit Sub
        txtfp_rq.Text = dtpfp_rq.Text
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The context menu opens at the cursor on right-button release.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip_sp.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Sub chkdisp_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdisp_all.CheckedChanged
        ' The date-range panel is shown only when chkdisp_all is checked, because only then does
        ' Find_sp apply that range.
        panjqdj.Visible = chkdisp_all.Checked
    End Sub

    Private Sub frmyw_sk_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Repeated on Shown so the panel matches the checkbox's initial state.
        panjqdj.Visible = chkdisp_all.Checked
    End Sub

    Private Sub btnyskd_Click(sender As Object, e As EventArgs) Handles btnyskd.Click
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_预收款单()
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        ' Opens help for the "收款" topic.
        lanrinia.MyProg.Mdl_公共子程序.Show_Help("收款")
    End Sub
End Class
