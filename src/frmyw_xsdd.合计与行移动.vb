' Recomputes a sales-order grid row from whichever column was edited, and wires the form's toolbar
' and menu actions around that grid. Re_Cmp_RowVal reads the row's numeric cells, syncs the paired
' quantity columns through the unit-conversion helpers, re-reads everything, and derives prices
' and amounts from the edited column. Bulk actions such as barcode entry and merging run it on
' every row and then call Re_Cmp_HjVal. Other handlers move between orders by document number,
' open lookup forms filtered by TxtDjbh, and push the unshipped quantities into a new outbound
' form. Header edits first pass Check_JZ_Date and reload the order with Load_Dj when the edit
' dialog reports success.
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyVal.Mdl_全局常量
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the row was recomputed, and False after showing a message. Any exception
    ''' inside ends in the Catch, such as ToString on a cell whose Value is Nothing or a division by
    ''' zero. ChgSouColName chooses which paired quantity is converted and which price or amount is
    ''' the source for the rest.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean

        Dim Str_cp As String = ""
        Dim DEC_sl, DEC_sl2, DEC_dj_not_taxrate As Decimal

        Dim declshj, Dec_Zk, DEC_dj_hsj As Decimal

        Dim Dec_weight_pdj As Decimal
        Dim sl_lshj, hsj_lsje, not_hsj_lsje, lscb_free As Decimal


        Dim Dec_rate As Decimal
        ' Hold the paired 已销售出库数 columns, which are converted into each other the same way as the
        ' 数量 pair.
        Dim wait_sell_outck, wait_sell_outck2 As Decimal

        Try
            Str_cp = DGV.Rows(R).Cells("产品编号").Value.ToString
            DEC_sl = 0
            Dec_weight_pdj = 0
            DEC_sl2 = 0
            declshj = 0
            DEC_dj_hsj = 0
            Dec_Zk = 0
            DEC_dj_not_taxrate = 0
            Dec_rate = 0
            hsj_lsje = 0
            not_hsj_lsje = 0
            wait_sell_outck = 0 : wait_sell_outck2 = 0
            lscb_free = 0
            '======计算相关数量==============

            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then
                DEC_sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then
                DEC_sl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                Dec_weight_pdj = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If


            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then
                lscb_free = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then
                DEC_dj_not_taxrate = DGV.Rows(R).Cells("不含税单价").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then
                DEC_dj_hsj = DGV.Rows(R).Cells("含税单价").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then
                Dec_Zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then
                Dec_rate = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then
                hsj_lsje = DGV.Rows(R).Cells("含税金额").Value.ToString
            End If


            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then
                not_hsj_lsje = DGV.Rows(R).Cells("不含税金额").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("已销售出库数").Value.ToString) Then
                wait_sell_outck = DGV.Rows(R).Cells("已销售出库数").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("已销售出库数2").Value.ToString) Then
                wait_sell_outck2 = DGV.Rows(R).Cells("已销售出库数2").Value.ToString
            End If

            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then
                lscb_free = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If


            ' This first pass only keeps paired columns in step: editing one quantity rewrites its
            ' partner through the conversion helpers, with "-987654321" passed as both extra
            ' arguments of Cmp_DwSL_To_Dw2SL. Any other source column leaves both quantities as
            ' entered.
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Str_cp, DEC_sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Str_cp, DEC_sl2)
                Case "已销售出库数"
                    DGV.Rows(R).Cells("已销售出库数2").Value = Cmp_DwSL_To_Dw2SL(Str_cp, wait_sell_outck, "-987654321", "-987654321")
                Case "已销售出库数2"
                    DGV.Rows(R).Cells("已销售出库数").Value = Cmp_Dw2SL_To_DwSL(Str_cp, wait_sell_outck2)
            End Select

            ' All inputs are read again because the conversion above may have rewritten 数量, and
            ' the amounts below must use the converted value rather than the one read before the
            ' Select.
            DEC_sl = 0
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString) Then
                DEC_sl = DGV.Rows(R).Cells("数量").Value.ToString
            End If

            DEC_sl2 = 0
            If IsNumeric(DGV.Rows(R).Cells("数量2").Value.ToString) Then
                DEC_sl2 = DGV.Rows(R).Cells("数量2").Value.ToString
            End If

            Dec_weight_pdj = 0
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString) Then
                Dec_weight_pdj = DGV.Rows(R).Cells("单品重量").Value.ToString
            End If

            lscb_free = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString) Then
                lscb_free = DGV.Rows(R).Cells("成本单价").Value.ToString
            End If

            DEC_dj_not_taxrate = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税单价").Value.ToString) Then
                DEC_dj_not_taxrate = DGV.Rows(R).Cells("不含税单价").Value.ToString
            End If

            DEC_dj_hsj = 0
            If IsNumeric(DGV.Rows(R).Cells("含税单价").Value.ToString) Then
                DEC_dj_hsj = DGV.Rows(R).Cells("含税单价").Value.ToString
            End If


            Dec_Zk = 0
            If IsNumeric(DGV.Rows(R).Cells("折扣").Value.ToString) Then
                Dec_Zk = DGV.Rows(R).Cells("折扣").Value.ToString
            End If

            Dec_rate = 0
            If IsNumeric(DGV.Rows(R).Cells("税率").Value.ToString) Then
                Dec_rate = DGV.Rows(R).Cells("税率").Value.ToString
            End If

            hsj_lsje = 0
            If IsNumeric(DGV.Rows(R).Cells("含税金额").Value.ToString) Then
                hsj_lsje = DGV.Rows(R).Cells("含税金额").Value.ToString
            End If

            not_hsj_lsje = 0
            If IsNumeric(DGV.Rows(R).Cells("不含税金额").Value.ToString) Then
                not_hsj_lsje = DGV.Rows(R).Cells("不含税金额").Value.ToString
            End If


            ' In this second pass the edited column stays fixed and the others are derived from
            ' it. Amounts use quantity × 折扣, and the tax-inclusive side multiplies by (1 + 税率).
            Select Case ChgSouColName
                Case "含税金额"
                    ' Example: 数量 10, 折扣 0.9, 税率 0.13 and 含税金额 1017 give a divisor of 10.17 and a
                    ' tax-exclusive unit price of 100. 含税单价 then becomes 113 and 不含税金额 becomes
                    ' 900.
                    declshj = 0
                    declshj = DEC_sl * Dec_Zk * (1 + Dec_rate)
                    ' With a zero divisor (zero quantity or discount), the price already read from
                    ' 不含税单价 is kept instead of being derived.
                    If declshj <> 0 Then
                        ' Formatting through LOA_Str_dj_xsd and converting back rounds the derived
                        ' unit price before it feeds the other cells, so the rebuilt amounts can
                        ' differ slightly from the typed one.
                        DEC_dj_not_taxrate = (hsj_lsje / declshj).ToString(LOA_Str_dj_xsd)
                    End If

                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_not_taxrate * (1 + Dec_rate)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                Case "不含税金额"
                    sl_lshj = 0
                    sl_lshj = DEC_sl * Dec_Zk
                    If sl_lshj <> 0 Then
                        DEC_dj_not_taxrate = (not_hsj_lsje / sl_lshj).ToString(LOA_Str_dj_xsd)
                    End If

                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_not_taxrate * (1 + Dec_rate)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk * (1 + Dec_rate)
                Case "含税单价"
                    ' Example: 含税单价 113 at 税率 0.13 gives 100. 含税金额 uses the typed price directly:
                    ' 113 × 10 × 0.9 = 1017. A rate of -1 divides by zero and ends in the Catch.
                    DEC_dj_not_taxrate = (DEC_dj_hsj / (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_hsj * DEC_sl * Dec_Zk
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                Case "不含税单价"
                    DEC_dj_hsj = (DEC_dj_not_taxrate * (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_hsj
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_hsj * DEC_sl * Dec_Zk
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                ' A changed rate keeps the tax-inclusive price and rebuilds only the tax-exclusive
                ' price and amount; 含税金额 is left as it was.
                Case "税率"
                    DEC_dj_not_taxrate = (DEC_dj_hsj / (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("不含税单价").Value = DEC_dj_not_taxrate
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
                ' Every other column, including 数量, 折扣 and the quantity pairs, keeps the
                ' tax-exclusive price and rebuilds the tax-inclusive price and both amounts from
                ' it.
                Case Else
                    DEC_dj_hsj = (DEC_dj_not_taxrate * (1 + Dec_rate)).ToString(LOA_Str_dj_xsd)
                    DGV.Rows(R).Cells("含税单价").Value = DEC_dj_hsj
                    DGV.Rows(R).Cells("含税金额").Value = DEC_dj_hsj * DEC_sl * Dec_Zk
                    DGV.Rows(R).Cells("不含税金额").Value = DEC_dj_not_taxrate * DEC_sl * Dec_Zk
            End Select

            ' Weight and cost totals are rebuilt for every source column from the final quantity,
            ' and cell_val_format is then applied to row R.
            DGV.Rows(R).Cells("重量小计").Value = DEC_sl * Dec_weight_pdj
            DGV.Rows(R).Cells("成本金额").Value = DEC_sl * lscb_free
            Class_Ywdj_Table.cell_val_format(DGV, "", R)

            Re_Cmp_RowVal = True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Re_Cmp_RowVal = False
        End Try
    End Function


    Private Sub 上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Nothing is cleared unless the user answers Yes; Dgv_init then rebuilds the grid.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Up.Click
        Dim str_DJbh As String = ""

        ' Get_Up_Djbh returns an empty string when there is no earlier 销售订单, which is reported and
        ' stops here.
        str_DJbh = Get_Up_Djbh(TxtDjbh.Text, "销售订单")
        If str_DJbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If

        Ywdj_Look_DJ(str_DJbh, "销售订单", False, "", False)

        '/20160524,按照配置文件可设置新窗口，或者不新窗口

        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Works like BtnDj_Up_Click but uses Get_Down_Djbh, with the same empty-result check and the
    ''' same close rule.
    ''' </summary>
    Private Sub BtnDj_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDj_Down.Click
        Dim str_DJbh As String = ""

        str_DJbh = Get_Down_Djbh(TxtDjbh.Text, "销售订单")
        If str_DJbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If

        Ywdj_Look_DJ(str_DJbh, "销售订单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        Dim fwin As frmInput_txm

        fwin = New frmInput_txm("销售订单", Uc_kh1.GetBh, DGV, "数量", "不含税单价")
        ' The dialog is modal, so the loop below runs only after it closes. Every row is then
        ' recomputed as if 数量 had changed, which also refreshes 数量2, before Re_Cmp_HjVal runs.
        fwin.ShowDialog()

        Dim Ri As Integer = 0
        For Ri = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(Ri, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        Dim Ri As Integer

        ' After Dgv_SampCpbh_Megre runs on the grid with 数量, every remaining row is recomputed
        ' with 数量 as the source, and then Re_Cmp_HjVal runs, so the merged quantities carry
        ' through to the amounts.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For Ri = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(Ri, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("销售业务")
    End Sub

    Private Sub 从销售合同导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从销售合同导入ToolStripMenuItem.Click
        ' A current row is required because the imported rows are added at its index. A False
        ' result from InData_From_Djbh stops the handler without touching the grid.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub
        Dim in_tmp_class As New Class_MyInData
        If in_tmp_class.InData_From_Djbh("销售订单", "销售合同", "") = False Then
            Exit Sub
        End If

        导入增加行(DGV.CurrentRow.Index, in_tmp_class, True)
    End Sub

    Private Sub Uc_kh1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uc_kh1.LostFocus
        ' Keeps DGV.YwDjTable.Dwbh in step with Uc_kh1 each time that control loses focus.
        DGV.YwDjTable.Dwbh = Uc_kh1.GetBh
    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售订单查询()
    End Sub

    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("销售订单", TxtDjbh.Text)
    End Sub

    Private Sub lbalready_xsck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbalready_xsck.Click

        Dim str_xsdd_bh As String = TxtDjbh.Text()
        Dim frm_xsckd_find1 As frmyw_xsckd_find = New frmyw_xsckd_find

        If frm_xsckd_find1 Is Nothing OrElse frm_xsckd_find1.IsDisposed Then
            Exit Sub
        End If

        ' The lookup form is shown first. It then receives the date range from OC_Min_Date to
        ' OC_Max_Date and this order's number, and Find_sp runs the search with those values.
        frm_xsckd_find1.Show()
        frm_xsckd_find1.DTPrq1.Value = OC_Min_Date
        frm_xsckd_find1.DTPrq2.Value = OC_Max_Date
        frm_xsckd_find1.txtxsdd_djbh.Text = str_xsdd_bh
        frm_xsckd_find1.Find_sp("sql", "")

    End Sub

    Private Sub btncreat_xsckd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreat_xsckd.Click
        Dim mfrmyw_xsckd As frmyw_xsckd
        Dim str_spbh As String

        Dim ri As Integer

        ' Either permission is enough: the handler stops only when both checks return False.
        If OC_Check_Ygqx("销售出库单_存为待审核单", False, "") = False And OC_Check_Ygqx("销售出库单_存为正式单", False, "") = False Then
            MsgBox("权限不够:您没有销售出库单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If

        Dim LS_IN_DATA_CLS As New Class_MyInData
        Dim LSJ_int_rec_num As Integer = -1

        LS_IN_DATA_CLS.IN_Read_ywlx = "销售订单"
        LS_IN_DATA_CLS.IN_Ret_Djbh = TxtDjbh.Text
        LS_IN_DATA_CLS.IN_Ret_inck = cmbxs_type.Text

        ' Rows with an empty product code are skipped, so array positions follow the kept rows
        ' rather than grid row numbers. LSJ_int_rec_num starts at -1, so the first kept row lands
        ' at index 0.
        For ri = 0 To DGV.Rows.Count - 1
            str_spbh = OC_DbFiledVal_Ret_StrVal(DGV.Rows(ri).Cells("产品编号").Value.ToString)
            If str_spbh = "" Then Continue For

            LSJ_int_rec_num += 1
            ' The seven parallel arrays grow together, so index LSJ_int_rec_num refers to the same
            ' row in each one.
            ReDim Preserve LS_IN_DATA_CLS.IN_spbh(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_SL(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_DJ(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_ZK(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_SuiLi(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_DDbh(LSJ_int_rec_num)
            ReDim Preserve LS_IN_DATA_CLS.IN_Mxbz(LSJ_int_rec_num)
            LS_IN_DATA_CLS.IN_spbh(LSJ_int_rec_num) = str_spbh
            ' Only the quantity not yet shipped is carried over: 数量 10 with 已销售出库数 4 gives 6.
            LS_IN_DATA_CLS.IN_SL(LSJ_int_rec_num) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(ri).Cells("数量").Value.ToString) - OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(ri).Cells("已销售出库数").Value.ToString)
            LS_IN_DATA_CLS.IN_DJ(LSJ_int_rec_num) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(ri).Cells("不含税单价").Value.ToString)
            LS_IN_DATA_CLS.IN_ZK(LSJ_int_rec_num) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(ri).Cells("折扣").Value.ToString)
            LS_IN_DATA_CLS.IN_SuiLi(LSJ_int_rec_num) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(ri).Cells("税率").Value.ToString)
            LS_IN_DATA_CLS.IN_DDbh(LSJ_int_rec_num) = TxtDjbh.Text
            LS_IN_DATA_CLS.IN_Mxbz(LSJ_int_rec_num) = OC_DbFiledVal_Ret_StrVal(DGV.Rows(ri).Cells("备注").Value.ToString)
        Next

        ' IN_Rec_num holds the upper bound, which is one less than the number of kept rows.
        LS_IN_DATA_CLS.IN_Rec_num = LS_IN_DATA_CLS.IN_spbh.GetUpperBound(0)
        LS_IN_DATA_CLS.IN_Sou_Text = LS_IN_DATA_CLS.IN_spbh

        mfrmyw_xsckd = MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售出库()

        ' Menu_销售出库 can return Nothing, and then nothing is copied. The customer is set before
        ' 导入增加行 adds the rows, and the payment, invoice, panel-visibility and type controls are
        ' copied from this form afterwards.
        If IsNothing(mfrmyw_xsckd) = False Then
            mfrmyw_xsckd.Uc_kh1.SetBh(Uc_kh1.GetBh)
            mfrmyw_xsckd.导入增加行(0, LS_IN_DATA_CLS, False)
            mfrmyw_xsckd.WindowState = FormWindowState.Normal
            mfrmyw_xsckd.cmbdk_flag.Text = Me.cmbdk_flag.Text
            mfrmyw_xsckd.panDK_no.Visible = Me.panDK_no.Visible
            mfrmyw_xsckd.txtDK_yjrq.Text = Me.txtDK_yjrq.Text
            mfrmyw_xsckd.chkkdfh_flag.Checked = Me.chkkdfh_flag.Checked
            mfrmyw_xsckd.panDK_yes.Visible = Me.panDK_yes.Visible
            mfrmyw_xsckd.txtskzq.Text = Me.txtskzq.Text
            mfrmyw_xsckd.chkkp_flag.Checked = Me.chkkp_flag.Checked
            mfrmyw_xsckd.cmbfplx.Text = Me.cmbfplx.Text
            mfrmyw_xsckd.cmbxs_type.Text = Me.cmbxs_type.Text
            mfrmyw_xsckd.cmbdjbz.Text = Me.cmbdjbz.Text
        End If

    End Sub

    Private Sub lbalready_scrw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbalready_scrw.Click
        Dim frm_yw_scrwd_find1 As frmyw_scrwd_find = New frmyw_scrwd_find
        frm_yw_scrwd_find1.Show()
        frm_yw_scrwd_find1.close_Fun_Btn()
        ' The filter lists only approved, non-voided 生产任务单 records linked to this order. Single
        ' quotes in the order number are doubled so the number stays inside the quoted literal.
        Dim str_find As String = " where 业务类型='生产任务单' and 作废 =false  and 已审核 =true and 订单单据编号='" & TxtDjbh.Text.Replace("'", "''") & "'"
        frm_yw_scrwd_find1.Find_sp_hz("outform_in_sqlstr", str_find)
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Check_JZ_Date must accept the order date before the dialog opens. The order number is
        ' passed as a one-element array, and Load_Dj reloads the order only when the dialog
        ' returns True.
        If lanrinia.MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim str_DJbh(0) As String
        str_DJbh(0) = TxtDjbh.Text
        If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(str_DJbh, "销售订单") Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        ' Follows the same pattern as the remark edit above, but opens Chg_DjZT_Window.
        If lanrinia.MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim str_DJbh(0) As String
        str_DJbh(0) = TxtDjbh.Text
        If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(str_DJbh, "销售订单") Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub btnchg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnchg.Click
        ' The menu opens at the current cursor position.
        ContextMenuStrip_chg.Show(Control.MousePosition)
    End Sub


    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' The label text follows the list's visibility, so this must run after each toggle.
    ''' </summary>
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub

    Private Sub cmbdk_flag_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbdk_flag.SelectedValueChanged
        ' Exactly one of the two panels is visible: panDK_yes only for the text 已到款, and panDK_no
        ' for anything else, including empty text.
        If cmbdk_flag.Text = "已到款" Then
            panDK_no.Visible = False
            panDK_yes.Visible = True
        Else
            panDK_no.Visible = True
            panDK_yes.Visible = False
        End If
    End Sub

    Private Sub dtpdk_yjrq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpdk_yjrq.ValueChanged
        ' Changes made while the form is not visible do not overwrite txtDK_yjrq; dtpskzq below
        ' has no such guard.
        If Not Me.Visible Then Exit Sub
        txtDK_yjrq.Text = dtpdk_yjrq.Text
    End Sub

    Private Sub dtpskzq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpskzq.ValueChanged
        txtskzq.Text = dtpskzq.Text
    End Sub

    Private Sub 更改到款状态及开票信息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更改到款状态及开票信息ToolStripMenuItem.Click
        If lanrinia.MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim str_DJbh(0) As String
        str_DJbh(0) = TxtDjbh.Text
        If lanrinia.MyDJ.Mdl_金额_收款单_付款单.Chg_Dj_DK_and_FP_Window(str_DJbh, "销售订单") Then
            Load_Dj(TxtDjbh.Text, False)
        End If
    End Sub

    Private Sub frmyw_xsdd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' btnchg is hidden when the form is shown with a visible, enabled save button; otherwise
        ' its visibility is left unchanged.
        If BtnSave.Visible = True And BtnSave.Enabled = True Then
            btnchg.Visible = False
        End If
    End Sub

End Class
