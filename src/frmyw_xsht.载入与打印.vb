' Loads a sales-contract document (业务类型 '销售合同') into this form, prints it through FastReport,
' hands its lines to a new sales-order form, and handles save and the grid's right-click menu.
' Load_Dj reads one header row from 业务单据 and then the detail rows from 业务单据明细 into DGV,
' recomputing each row and finally the totals. The Sou_ and Dj_ approval and void flags it sets
' drive which panels and buttons are shown, and whether the form is locked. Prn_Dj reads the
' form's controls and grid into a DataSet of four named tables and registers it with a FastReport
' report.
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.ywdj_pic
Imports lanrinia.MainWindow_Menu
Imports lanrinia.Fastreport_Prn

Partial Public Class frmyw_xsht
    Inherits System.Windows.Forms.Form

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only a right-click while editing is enabled opens the menu; when BtnEdit is hidden,
        ' every item except 查看产品 is hidden, otherwise every item is made visible again.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            If BtnEdit.Visible = False Then
                For Each it As ToolStripItem In ContextMenuStrip_Edit.Items
                    If it.Name <> 查看产品ToolStripMenuItem.Name Then
                        it.Visible = False
                    End If
                Next
            Else
                For Each it As ToolStripItem In ContextMenuStrip_Edit.Items
                    it.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the header row exists, the grid setup succeeds and every detail row
    ''' is added. Nothing or an empty number returns False before any query runs.
    ''' </summary>
    Function Load_Dj(ByVal Djbh As String) As Boolean
        If Djbh Is Nothing Then
            Djbh = ""
        End If
        If Djbh = "" Then
            Return False
        End If

        ' The grid is initialised only while it has no data source, so repeated loads reuse the
        ' same columns.
        If DGV.DataSource Is Nothing Then
            Call Dgv_init()
        End If

        Dim rd As OleDb.OleDbDataReader = Nothing
        Dim c As Int32 = -1
        Try
            ' Single quotes in the number are doubled so that the value stays inside the SQL
            ' string literal.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,有效日期,交货日期,转入仓库,单据备注,合计数量,合计金额,合计重量," & _
                        "生产状态,经手人,制单人,有效日期,签订地点,单据状态,其它约定事项,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 " & _
                        " from 业务单据 where 业务类型='销售合同' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rd) Then
                rd.Close()
            End If

            CNmain.RunSql(SqlStr, rd)
            ' If no header matches, the user is told and False is returned, but the Finally block
            ' still recomputes totals.
            If rd.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first header row is used; with order by id this is the earliest inserted
            ' one.
            rd.Read()

            Sou_djbh = rd("单据编号")
            Me.TxtDjbh.Text = Sou_djbh

            Uc_kh1.SetBh(rd("单位编号").ToString)
            DTPrq.Value = rd("日期")
            Me.DTPjhrq.Value = rd("交货日期")
            Me.DTPyxrq.Value = rd("有效日期")


            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(rd("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(rd("单据备注"))

            cmbxs_type.Text = OC_DbFiledVal_Ret_StrVal(rd("转入仓库"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(rd("制单人"))

            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(rd("单据状态"))
            txtQDDD.Text = OC_DbFiledVal_Ret_StrVal(rd("签订地点"))
            TxtOther_ydsx.Text = OC_DbFiledVal_Ret_StrVal(rd("其它约定事项"))

            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(rd("合计数量")).ToString(OC_format_Num)
            Me.lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(rd("合计金额")).ToString(LOA_Str_dj_xsd)
            Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(rd("合计重量")).ToString(OC_format_Num)

            ' The Sou_ flags keep the stored state, while the Dj_ copies are the ones the rest of
            ' the form reads. The Finally block and the grid setup below use the Sou_ values.
            Sou_Dj_Sh_Flag = rd("已审核")
            Sou_Dj_ZF_Flag = rd("作废")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag

            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rd("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rd("推送备注"))
            ' The push, approval and void panels are filled only for approved documents, so a
            ' voided but unapproved record shows no void details.
            If Dj_Sh_Flag = True Then '审核了
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(rd("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(rd("推送接收日期"))


                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(rd("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(rd("审核人"))
                If Dj_ZF_Flag = True Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(rd("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(rd("作废日期"))
                End If
                ' The dates arrive as database text; they are reformatted with OC_format_Date only
                ' when they parse, otherwise the raw text stays.
                If IsDate(Me.lbDj_Staterq.Text) Then
                    lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                End If
                If IsDate(Me.lbrecrq.Text) Then
                    lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(Me.lbshrq.Text) Then
                    lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(Me.lbzfrq.Text) Then
                    lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)
                End If

            End If


            '装入明细
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("销售合同", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                ' Grid setup for this document failed, so loading stops; the reader is still
                ' closed in Finally.
                Return False
            End If

            ' Detail lines are ordered by id, so grid rows follow their insertion order.
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,备注,要求到货日期,税后单价  from 业务单据明细 where 业务类型='销售合同' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            ' The header reader must be closed before the same variable is reused for the detail
            ' query.
            If Not IsNothing(rd) Then
                rd.Close()
            End If
            CNmain.RunSql(SqlStr, rd)
            Do While (rd.Read())
                ' c starts at -1, so the first detail row gets index 0. The cells are then
                ' addressed by that same index, which relies on Add_row placing the row at
                ' position c.
                c = c + 1
                DGV.YwDjTable.Add_row(DGV, rd("产品编号"), c, "销售合同", Uc_kh1.GetBh)
                DGV.Rows(c).Cells("数量").Value = rd("数量")
                DGV.Rows(c).Cells("不含税单价").Value = rd("单价")
                DGV.Rows(c).Cells("折扣").Value = rd("折扣")
                DGV.Rows(c).Cells("税率").Value = rd("税率")
                DGV.Rows(c).Cells("备注").Value = rd("备注")
                DGV.Rows(c).Cells("单品重量").Value = rd("单品重量")
                DGV.Rows(c).Cells("要求到货日期").Value = rd("要求到货日期")
                ' The row is recomputed from quantity first. The stored after-tax price is then
                ' written and the row is recomputed again, so the saved 税后单价 is the value that
                ' stays rather than one derived from 不含税单价.
                Re_Cmp_RowVal(c, "数量")
                DGV.Rows(c).Cells("含税单价").Value = rd("税后单价")
                Re_Cmp_RowVal(c, "含税单价")
            Loop

            ywdj_pic.load_ywdj_pic("销售合同", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(Me.TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()

            ' A voided document is locked completely after loading.
            If Dj_ZF_Flag = True Then
                Call Lock_All()
            End If
            ' The change button appears only for approved documents.
            btnchg.Visible = Dj_Sh_Flag

            ' Rows(0) must exist here; with no rows the exception is caught below and the load
            ' reports failure.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(rd) = False Then
                rd.Close()
            End If

            ' Totals are recomputed on every outcome, including early returns and exceptions.
            Call Re_Cmp_HjVal()

            ' Only approved, non-void documents may generate follow-on documents.
            If Sou_Dj_Sh_Flag = True And Sou_Dj_ZF_Flag = False Then
                btncreat_dj.Visible = True
            End If


        End Try
    End Function


    Private Sub btncreat_dj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncreat_dj.Click
        ContextMenuStrip_creat_dj.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub
    Private Sub 导出生成销售订单ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出生成销售订单ToolStripMenuItem.Click
        ' Holding either right is enough; for example, a user with only 销售订单_存为待审核单 passes, and
        ' only a user holding neither is stopped.
        If Not OC_Check_Ygqx("销售订单_存为待审核单", False, "") And Not OC_Check_Ygqx("销售订单_存为正式单", False, "") Then
            MsgBox("权限不够:您没有销售订单【保存为待审核单、正式单】的权限！")
            Exit Sub
        End If
        ' c counts the kept rows starting at -1, so the arrays are sized by the upper bound c.
        Dim dr As New Class_MyInData, sp As String = "", c As Int32 = -1
        dr.IN_Read_ywlx = "销售合同"
        dr.IN_Ret_Djbh = Me.TxtDjbh.Text
        dr.IN_Ret_inck = cmbxs_type.Text
        For i As Int32 = 0 To DGV.Rows.Count - 1
            sp = OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
            ' Rows with a blank product code, such as the trailing new row, are skipped and do not
            ' take an index.
            If sp = "" Then
                Continue For
            End If
            c = c + 1
            ' All five arrays grow together, one slot per kept row, so index c refers to the same
            ' line in each.
            ReDim Preserve dr.IN_spbh(c)
            ReDim Preserve dr.IN_SL(c)
            ReDim Preserve dr.IN_DJ(c)
            ReDim Preserve dr.IN_ZK(c)
            ReDim Preserve dr.IN_SuiLi(c)

            dr.IN_spbh(c) = sp
            dr.IN_SL(c) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)
            dr.IN_DJ(c) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("不含税单价").Value.ToString)
            dr.IN_ZK(c) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("折扣").Value.ToString)
            dr.IN_SuiLi(c) = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("税率").Value.ToString)

        Next

        ' IN_Rec_num is the upper bound, not the count: three kept rows give 2.
        dr.IN_Rec_num = dr.IN_spbh.GetUpperBound(0)
        dr.IN_Sou_Text = dr.IN_spbh
        ' Menu_销售订单 may return Nothing, in which case nothing is transferred. The customer is set
        ' before the rows are imported.
        Dim aa As frmyw_xsdd = Menu_销售订单()
        If IsNothing(aa) = False Then
            aa.Uc_kh1.SetBh(Me.Uc_kh1.GetBh)

            aa.导入增加行(0, dr, False)
            aa.DTPjhrq.Value = Me.DTPjhrq.Value
            aa.cmbxs_type.Text = cmbxs_type.Text
            aa.WindowState = FormWindowState.Normal
        End If
    End Sub


    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' Both branches print through the selection dialog with the default arguments.
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            Prn_Dj("", False, "")
        Else
            Prn_Dj("", False, "")
        End If

    End Sub
    ''' <summary>
    ''' Three modes are supported. With _Edit_Flag, _FrxFilename is opened in the designer. With
    ''' _PrinterName, the default contract template prints straight to that printer. Otherwise a
    ''' dialog chooses the template, printer, copies and preview.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim frmprndj As frmprndj = Nothing, r As FastReport.Report = Nothing
        Dim ds As DataSet, dt_head As DataTable, dt_Company As DataTable, dt_Kh As DataTable
        Dim dt As DataTable
        Try
            frmprndj = New frmprndj(DGV, LOC_Str_PrnFile_Xsht, "销售合同")

            ' The selection dialog is used only in the interactive mode; otherwise it is disposed
            ' at once and never shown.
            If _Edit_Flag = True Or _PrinterName <> "" Then
                frmprndj.Dispose()
                frmprndj = Nothing
            Else
                ' Cancelling the dialog ends printing before any data is built; Finally still
                ' disposes it.
                If frmprndj.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                Else
                    ' Picture paths are written into the grid only on request, so that the detail
                    ' table can carry them.
                    If frmprndj.chkpic.Checked = True Then
                        cpbh_set_picpath_to_DGV(DGV, True)
                    End If
                End If
            End If

            ' The table names below are the data source names that templates refer to after
            ' RegisterData.
            ds = New DataSet

            dt_Company = New DataTable
            dt_Company.TableName = "公司信息"
            ds.Tables.Add(dt_Company)


            dt_Kh = New DataTable
            dt_Kh.TableName = "客户信息"
            ds.Tables.Add(dt_Kh)

            dt_head = New DataTable
            dt_head.TableName = "单据汇总"
            ds.Tables.Add(dt_head)

            dt = New DataTable
            dt.TableName = "明细记录"
            ds.Tables.Add(dt)

            Prn_Fill_Gsxx(dt_Company)
            Prn_Fill_khxx(dt_Kh, Uc_kh1.GetBh)
            Dt_Add_ColAndVal_Str(dt_head, "单据编号", Me.TxtDjbh.Text)

            Dt_Add_ColAndVal_Str(dt_head, "制单工号", Me.Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_head, "制单姓名", OC_Get_Ygname_From_Gh(Me.Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_head, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_head, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_head, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_head, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_head, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))

            Dt_Add_ColAndVal_Str(dt_head, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_head, "有效日期", DTPyxrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_head, "交货日期", DTPjhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_head, "单据备注", Me.cmbdjbz.Text)

            Dt_Add_ColAndVal_Str(dt_head, "销售类型", Me.cmbxs_type.Text)
            Dt_Add_ColAndVal_Str(dt_head, "签订地点", Me.txtQDDD.Text)
            Dt_Add_ColAndVal_Str(dt_head, "合同条款", Me.TxtOther_ydsx.Text)

            Dt_Add_ColAndVal_Str(dt_head, "数量合计", Me.LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt_head, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))

            ' 金额合计 and 含税金额合计 both come from lbhjje, while 税前金额合计 and 不含税金额合计 both come from
            ' lbhjsqje.
            Dt_Add_ColAndVal_Str(dt_head, "金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))

            Dt_Add_ColAndVal_Str(dt_head, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_head, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_head, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_head, "重量合计", Me.lbhjzl.Text)

            ' A nonzero LOC_Int_Prn_Emp_Row setting is passed as a flag, with 产品编号 as the key
            ' column.
            Prn_Fill_Dgv_To_DataTable(dt, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            r = New FastReport.Report
            r.RegisterData(ds)

            r.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                r.Load(_FrxFilename)
                r.Design()
            Else
                ' The default contract template is loaded first; in dialog mode it is replaced by
                ' the file the user selected.
                r.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Xsht)
                r.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    r.Load(Application.StartupPath & "\" & frmprndj.cmbprnfilename.Text)
                    r.PrintSettings.Printer = frmprndj.CmbPrinter.Text
                    r.PrintSettings.Copies = frmprndj.NUDcopierNum.Value
                    ' Preview replaces printing; the early exit still runs Finally, which disposes
                    ' the report and the dialog.
                    If frmprndj.Pre_Flag = True Then
                        r.Show(True)
                        Exit Sub
                    End If
                Else
                    r.PrintSettings.Printer = _PrinterName
                End If

                r.Print()

            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If IsNothing(r) = False Then r.Dispose()
            If IsNothing(frmprndj) = False Then frmprndj.Dispose()
        End Try

    End Sub


    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is disabled during the save to block a second click, and Finally re-enables it on
    ''' every path. The form is cleared only when Save_dj returns a non-empty string.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If Not BtnSave.Enabled Then
                Exit Sub
            End If
            BtnSave.Enabled = False

            If Check_Save() = False Then
                Exit Sub
            Else
                If Save_dj() <> "" Then
                    Call Clear_val()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The picker is seeded with the current 经手人 number, and its result replaces it.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))

    End Sub

End Class
