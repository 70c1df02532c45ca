' Backs the sales-order form: it applies employee permissions to the grid, seeds default column
' values, checks and normalises edited cells, shows the right-click edit menu, loads a saved order
' into the form and prints it. Load_Dj reads the header row from 业务单据 into the controls, then the
' line rows from 业务单据明细 into DGV. Each line is recalculated through Re_Cmp_RowVal, and the totals
' through Re_Cmp_HjVal. The audit and void flags it sets (Dj_Sh_Flag, Sou_Dj_Sh_Flag and the 作废
' pair) decide which panels and buttons appear. Its Finally block re-enables autofill and
' recomputes totals on every exit path.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyVal

Partial Public Class frmyw_xsdd
    Inherits System.Windows.Forms.Form

    '检查员工权限
    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, {"进货价", "最后进货价", "成本单价", "成本金额"}, {"总库存数"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "销售订单")
        ' The two total-amount labels are hidden only when this restriction check returns True;
        ' the grid columns have already been handled by the two helpers above.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            lbhjje.Visible = False
            lbhjsqje.Visible = False
        End If
    End Sub

    '装入默认的单据数据
    Private Sub DGV_Default_Val()
        Dim ColName() As String
        Dim Defaultval() As String
        ' Both arrays get 101 slots so defaults can be appended by bumping ptr; ptr starts at -1
        ' so the first increment writes index 0.
        ReDim ColName(100)
        ReDim Defaultval(100)
        Dim ptr As Integer = -1
        ptr += 1 : ColName(ptr) = "数量" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "数量2" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "备注" : Defaultval(ptr) = ""
        ptr += 1 : ColName(ptr) = "成本金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "重量小计" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "不含税单价" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "含税单价" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "折扣" : Defaultval(ptr) = "1"
        ptr += 1 : ColName(ptr) = "税率" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "不含税金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "含税金额" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "已销售出库数" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "已销售出库数2" : Defaultval(ptr) = "0"
        ptr += 1 : ColName(ptr) = "要求到货日期" : Defaultval(ptr) = ""
        ptr += 1 : ColName(ptr) = "实际到货日期" : Defaultval(ptr) = ""
        ' Trims both arrays to ptr+1 entries (15 here) so they stay equal in length with no empty
        ' tail slots; more than 101 defaults would overflow the initial size.
        ReDim Preserve ColName(ptr)
        ReDim Preserve Defaultval(ptr)
        DGV.YwDjTable.Set_Default_ColName_Val(ColName, Defaultval)
        DGV.YwDjTable.Ywlx = "销售订单"
        ' The table is tied to the customer currently chosen in Uc_kh1, so defaults should be
        ' reloaded after the customer changes.
        DGV.YwDjTable.Dwbh = Uc_kh1.GetBh
        Re_Cmp_HjVal()
    End Sub


    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                ' Numeric columns: the typed text goes through CmpGs and is capped at OC_Max_Val.
                ' A DBNull or empty cell becomes 0.
                Case "数量", "数量2", "不含税单价", "含税单价", "折扣", "税率", "不含税金额", "含税金额", "已销售出库数", "已销售出库数2"
                    Dim Val As String = "", OutputValue As Decimal
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Val = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    OutputValue = 0
                    If Val = "" Then
                        OutputValue = 0
                    Else
                        OutputValue = CmpGs(Val)
                        ' An oversized value is reported and replaced by 0, and it is still
                        ' written back. For example, anything above OC_Max_Val ends up as 0 in the
                        ' cell.
                        If OutputValue > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            OutputValue = 0
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = OutputValue
                    ' The edited column name is passed on so the row recalculation knows which
                    ' field drove the change.
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                Case "要求到货日期", "实际到货日期"
                    Dim Val As String = ""
                    Dim OutputTime As Date
                    If Not IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Val = OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    ' Leading and trailing spaces are removed before parsing. Empty text stays empty.
                    Val = Trim(Val)
                    If Val <> "" Then
                        ' An unparseable date is reported and replaced with today's date in
                        ' OC_format_Date. A valid one is re-emitted in that same format, so the
                        ' cell always holds normalised text.
                        If IsDate(Val) = False Then
                            MsgBox("您录入的日期格式不对，请检查！" & vbCrLf & "格式范例:" & Now.ToString(OC_format_Date))
                            Val = Now.ToString(OC_format_Date)
                        Else
                            OutputTime = CDate(Val)
                            Val = OutputTime.ToString(OC_format_Date)
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val


            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs after errors and for columns that match no Case, so the footer totals always
            ' reflect the grid.
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Opens only on a right-click while BtnEdit is enabled.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' Item visibility persists between openings, so each branch sets it explicitly. With
            ' BtnEdit hidden, only the 查看产品 item remains; otherwise every item is restored.
            If BtnEdit.Visible = False Then
                For Each Mydata As ToolStripItem In ContextMenuStrip_Edit.Items
                    If Mydata.Name <> 查看产品ToolStripMenuItem.Name Then Mydata.Visible = False
                Next
            Else
                For Each Mydata As ToolStripItem In ContextMenuStrip_Edit.Items
                    Mydata.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    '装入单据 Copy_Flag如果为 TRUE 表示想拷贝到其他信息
    Public Function Load_Dj(ByVal Djbh As String, ByVal Copy_Flag As Boolean) As Boolean
        Dim objRead As OleDb.OleDbDataReader = Nothing
        Dim Msel As Integer = -1
        ' A Nothing or empty number returns False before any control or grid is touched.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then
            Return False '原始单据 
        End If
        ' Binds the grid first when it has no data source yet; row loading below depends on it.
        If DGV.DataSource Is Nothing Then Dgv_init()
        Try
            ' Held True for the whole load and cleared in Finally, whichever way the function
            ' exits.
            stop_fplx_autofill = True
            ' Apostrophes are doubled so the number can sit inside the SQL literal. Only the first
            ' matching row is read.
            SqlStr = "select 到款,是否款到发货,收款账期,是否开票,发票类型,预计到款日期,单位编号,转入仓库,单据编号,已审核,作废,日期,单据备注,合计数量,生产状态,经手人,制单人,交货日期,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='销售订单' and 单据编号='" + Replace(Djbh, "'", "''") + "' order by id"
            ' The shared reader must be closed before RunSql reuses the variable for the next
            ' query.
            If IsNothing(objRead) = False Then objRead.Close()
            CNmain.RunSql(SqlStr, objRead)
            ' A missing order shows a message and returns False; Finally still closes the reader
            ' and recomputes totals.
            If objRead.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            objRead.Read()
            ' When copying, the form keeps its own number and dates; only a true load overwrites
            ' them.
            If Copy_Flag = False Then
                Sou_djbh = objRead.Item("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = objRead.Item("日期")
                DTPjhrq.Value = objRead.Item("交货日期")
            End If
            Uc_kh1.SetBh(objRead.Item("单位编号").ToString)
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(objRead.Item("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("单据备注"))
            cmbxs_type.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("转入仓库"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("制单人"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(objRead.Item("合计数量")).ToString(OC_format_Num)
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("单据状态"))
            ' The paid flag both sets the combo text and swaps which of the two payment panels is
            ' visible.
            If OC_DbFiledVal_Ret_BooleanVal(objRead.Item("到款")) Then
                cmbdk_flag.Text = "已到款"
                panDK_no.Visible = False
                panDK_yes.Visible = True
            Else
                cmbdk_flag.Text = "未到款"
                panDK_no.Visible = True
                panDK_yes.Visible = False
            End If
            txtDK_yjrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("预计到款日期"))
            chkkdfh_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(objRead.Item("是否款到发货"))
            txtskzq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("收款账期"))
            chkkp_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(objRead.Item("是否开票"))
            cmbfplx.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("发票类型"))
            ' A copy starts unaudited and not voided. The Sou_ flags are left as they were, and
            ' Finally later reads them.
            If Copy_Flag Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                Sou_Dj_Sh_Flag = objRead.Item("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = objRead.Item("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送备注"))
                ' The state, audit and void details are filled only for audited orders; the void
                ' panel is nested, so a voided but unaudited order shows none of them.
                If Dj_Sh_Flag Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("审核人"))
                    If Dj_ZF_Flag Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(objRead.Item("作废日期"))
                    End If
                    ' Date labels are reformatted only when they parse; otherwise the raw text
                    ' stays.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If
            lbalready_scrw.Visible = False
            ' Counts audited, non-voided production task documents that reference this order; any
            ' count above 0 shows the label.
            SqlStr = "select  count(*) as djnum from 业务单据 where 业务类型='生产任务单' and 订单单据编号='" + Replace(Djbh, "'", "''") + "' and 作废=false and 已审核 = true"
            If IsNothing(objRead) = False Then objRead.Close()
            CNmain.RunSql(SqlStr, objRead)
            If objRead.HasRows Then
                objRead.Read()
                If OC_DbFiledVal_Ret_IntegetVal(objRead.Item("djnum")) > 0 Then lbalready_scrw.Visible = True
            End If
            ' The helper prepares the grid rows for this order; if it reports failure, loading
            ' stops with False.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("销售订单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,备注,已出库数量,要求到货日期,实际到货日期, 税后单价  from 业务单据明细 where 业务类型='销售订单' and 单据编号='" + Replace(Djbh, "'", "''") + "' order by id"
            If IsNothing(objRead) = False Then objRead.Close()
            CNmain.RunSql(SqlStr, objRead)
            ' Lines arrive in id order. Msel starts at -1, so the first line lands on grid row 0.
            While objRead.Read
                Msel += 1
                DGV.YwDjTable.Add_row(DGV, objRead.Item("产品编号"), Msel, "销售订单", Uc_kh1.GetBh)
                DGV.Rows(Msel).Cells("数量").Value = objRead.Item("数量")
                DGV.Rows(Msel).Cells("不含税单价").Value = objRead.Item("单价")
                DGV.Rows(Msel).Cells("折扣").Value = objRead.Item("折扣")
                DGV.Rows(Msel).Cells("税率").Value = objRead.Item("税率")
                DGV.Rows(Msel).Cells("备注").Value = objRead.Item("备注")
                DGV.Rows(Msel).Cells("已销售出库数").Value = objRead.Item("已出库数量")
                DGV.Rows(Msel).Cells("要求到货日期").Value = objRead.Item("要求到货日期")
                DGV.Rows(Msel).Cells("实际到货日期").Value = objRead.Item("实际到货日期")
                ' Recalculates from quantity and from shipped quantity first. The stored
                ' tax-inclusive price is then written and recalculated last, so that price drives
                ' the final row figures.
                Re_Cmp_RowVal(Msel, "数量")
                Re_Cmp_RowVal(Msel, "已销售出库数")

                DGV.Rows(Msel).Cells("含税单价").Value = objRead.Item("税后单价")
                Re_Cmp_RowVal(Msel, "含税单价")


                ' Any line with shipped quantity above 0 makes the shipped label visible.
                If objRead.Item("已出库数量") > 0 Then lbalready_xsck.Visible = True
            End While
            ywdj_pic.ywdj_pic.load_ywdj_pic("销售订单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided order is locked for editing. The change button appears only for audited
            ' orders.
            If Dj_ZF_Flag Then Lock_All()
            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            ' A copy hides the shipped and production labels and the convert-to-purchase button,
            ' since those describe the source order.
            If Copy_Flag Then
                lbalready_xsck.Visible = False
                lbalready_scrw.Visible = False
                btnxsdd_to_cgdd.Visible = False
            Else
                btnxsdd_to_cgdd.Visible = True
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(objRead) = False Then objRead.Close()
            Re_Cmp_HjVal()
            ' The create-outbound button is shown only when the source order is audited and not
            ' voided.
            If Sou_Dj_Sh_Flag = True And Sou_Dj_ZF_Flag = False Then
                btncreat_xsckd.Visible = True
            End If
            stop_fplx_autofill = False
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' Both branches make the same Prn_Dj call, so printing does not depend on the save
        ' button's state.
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj("", False, "")
        Else
            Prn_Dj("", False, "")
        End If
    End Sub

End Class
