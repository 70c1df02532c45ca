' Loads a saved sales quotation into the form, prints it through FastReport, copies its lines into
' a new sales-contract form, and handles the save, close and grid right-click buttons. Load_Dj
' reads one header row from 业务单据 and then the detail rows from 业务单据明细, both filtered to 业务类型
' '销售报价'. It sets a stored pair and a working pair of audit/void flags. Those flags later decide
' the locking, the visible panels and buttons, and the printed void mark. Prn_Dj and the contract
' export read the header controls and grid as they stand, so unsaved edits on screen are what gets
' printed or copied.
Imports System.Data.OleDb
Imports Newtonsoft
Imports lanrinia.MyPublic
Imports lanrinia.MyProg
Imports lanrinia.ywdj_pic
Imports lanrinia.MyYgxx
Imports lanrinia.MyProg.Mdl_用户权限
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyProg.Mdl_数据库相关
Imports lanrinia.MyProg.Mdl_自动编号生成
Imports lanrinia.MdlGssj
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports FastReport

Partial Public Class frmyw_xsbj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On a right-click, the edit menu opens at the cursor only while BtnEdit is enabled. When
    ''' BtnEdit is hidden, every item except the view-product entry is hidden. Otherwise every item
    ''' is made visible again, so a previous click's hiding never carries over.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        Dim item_xd As ToolStripItem

        If e.Button = MouseButtons.Right And BtnEdit.Enabled Then
            If Not BtnEdit.Visible Then
                For Each item_xd In Me.ContextMenuStrip_Edit.Items
                    If item_xd.Name <> 查看产品ToolStripMenuItem.Name Then item_xd.Visible = False
                Next
            Else
                For Each item_xd In Me.ContextMenuStrip_Edit.Items
                    item_xd.Visible = True
                Next
            End If
            Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
    ''' <summary>
    ''' Returns False for a null or empty number, a missing header row, a failed grid row setup, or
    ''' any exception. The grid is initialised first when it has no DataSource, so the later Add_row
    ''' calls have columns to fill.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        Dim myreader As OleDbDataReader = Nothing, myrow As Int32 = -1
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then Return False
        If Me.DGV.DataSource Is Nothing Then Call Dgv_init()
        Try
            ' Single quotes in the number are doubled before it is put into the literal; for
            ' example, A'1 becomes 'A''1'. Only the first header row in id order is read.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,转入仓库,单据备注,合计数量,合计重量,合计金额,生产状态,经手人,制单人,有效日期,付款方式,交货方式,负责人,单据状态,其它约定事项,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人  from 业务单据 where 业务类型='销售报价' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(myreader) Then myreader.Close()
            CNmain.RunSql(SqlStr, myreader)
            ' No header row means no quotation with this number exists; the user is told and no
            ' control is changed.
            If myreader.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            Else
                myreader.Read()
                Me.Sou_djbh = myreader("单据编号")
                Me.TxtDjbh.Text = Me.Sou_djbh
                Me.Uc_kh1.SetBh(myreader("单位编号").ToString)
                Me.DTPrq.Value = myreader("日期")
                Me.DTPyxrq.Value = myreader("有效日期")
                Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(myreader("经手人")))
                Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(myreader("单据备注"))
                Me.cmbxs_type.Text = OC_DbFiledVal_Ret_StrVal(myreader("转入仓库"))
                Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(myreader("制单人"))
                Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(myreader("单据状态"))
                Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(myreader("合计数量")).ToString(OC_format_Num)
                Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(myreader("合计重量")).ToString(OC_format_Num)
                Me.lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(myreader("合计金额")).ToString(OC_format_Num)
                Me.cmbfkfs.Text = OC_DbFiledVal_Ret_StrVal(myreader("付款方式"))
                Me.cmbjhfs.Text = OC_DbFiledVal_Ret_StrVal(myreader("交货方式"))
                Me.cmbfzr.Text = OC_DbFiledVal_Ret_StrVal(myreader("负责人"))
                Me.TxtOther_ydsx.Text = OC_DbFiledVal_Ret_StrVal(myreader("其它约定事项"))
                ' The Sou_ flags keep the values as stored, and the Dj_ flags are the working
                ' copies. Both start equal here, and the Finally block decides on the stored pair.
                Me.Sou_Dj_Sh_Flag = myreader("已审核")
                Me.Sou_Dj_ZF_Flag = myreader("作废")
                Me.Dj_Sh_Flag = Me.Sou_Dj_Sh_Flag
                Me.Dj_ZF_Flag = Sou_Dj_ZF_Flag
                Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(myreader("推送给业务"))
                Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(myreader("推送备注"))
                ' The send-state, audit and void panels are shown only for audited quotations. The
                ' void panel is nested inside, so a voided but unaudited record shows no void
                ' panel.
                If Me.Dj_Sh_Flag Then
                    Me.Pansendstate.Visible = True
                    Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(myreader("状态更新日期"))
                    Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(myreader("推送接收日期"))

                    Me.Pansh.Visible = True
                    Me.lbshrq.Text = OC_DbFiledVal_Ret_StrVal(myreader("审核日期"))
                    Me.lbshr.Text = OC_DbFiledVal_Ret_StrVal(myreader("审核人"))

                    If Me.Dj_ZF_Flag Then
                        Me.Panzf.Visible = True
                        Me.lbzfr.Text = OC_DbFiledVal_Ret_StrVal(myreader("作废人"))
                        Me.lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(myreader("作废日期"))
                    End If
                    ' A date label is reformatted only when its text parses as a date, so a null
                    ' field stays as the blank text that OC_DbFiledVal_Ret_StrVal returned.
                    If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
                ' The grid's rows are prepared from the quotation number, passing whether the
                ' stored record is unaudited. A False result aborts before any detail row is read,
                ' though the Finally block still runs.
                If Me.DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("销售报价", Djbh, Me.DGV, True, Not Me.Sou_Dj_Sh_Flag, "") = False Then Return False

                SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,备注,税后单价  from 业务单据明细 where 业务类型='销售报价' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
                If Not IsNothing(myreader) Then myreader.Close()
                CNmain.RunSql(SqlStr, myreader)
                ' myrow starts at -1, so the first detail becomes row 0. Each row is added with
                ' the customer number already set in Uc_kh1 above, so the header must be loaded
                ' before the details.
                Do While myreader.Read
                    myrow += 1
                    Me.DGV.YwDjTable.Add_row(Me.DGV, myreader("产品编号"), myrow, "销售报价", Uc_kh1.GetBh)
                    Me.DGV.Rows(myrow).Cells("数量").Value = myreader("数量")
                    Me.DGV.Rows(myrow).Cells("不含税单价").Value = myreader("单价")
                    Me.DGV.Rows(myrow).Cells("折扣").Value = myreader("折扣")
                    Me.DGV.Rows(myrow).Cells("税率").Value = myreader("税率")
                    Me.DGV.Rows(myrow).Cells("备注").Value = myreader("备注")
                    Me.DGV.Rows(myrow).Cells("单品重量").Value = myreader("单品重量")
                    ' The row is recomputed from the quantity, and then the stored 税后单价 is written
                    ' and the row is recomputed again from it. This way the saved tax-inclusive
                    ' price, not one derived from the net price, ends up in the row.
                    Re_Cmp_RowVal(myrow, "数量")
                    Me.DGV.Rows(myrow).Cells("含税单价").Value = myreader("税后单价")
                    Re_Cmp_RowVal(myrow, "含税单价")
                Loop
                Call ywdj_pic.load_ywdj_pic("销售报价", Djbh, Me.UC_ywdj_pic_list1)
                Call ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
                Call lbdispic_text()

                ' A voided quotation has every control locked, and the revise button is shown only
                ' for audited ones.
                If Me.Dj_ZF_Flag Then Call Lock_All()
                Me.btnchg.Visible = Me.Dj_Sh_Flag
                Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on every exit, including the early Return False paths. It closes the reader,
            ' recomputes the totals, and shows the generate-document button only for a quotation
            ' stored as audited and not void.
            If Not IsNothing(myreader) Then myreader.Close()
            Call Re_Cmp_HjVal()
            If Me.Sou_Dj_Sh_Flag And Not Me.Sou_Dj_ZF_Flag Then Me.btncreat_dj.Visible = True
        End Try
    End Function
    Private Sub btncreat_dj_Click(sender As Object, e As EventArgs) Handles btncreat_dj.Click
        Me.ContextMenuStrip_creat_dj.Show(MousePosition.X, MousePosition.Y)
    End Sub

    ''' <summary>
    ''' Requires at least one of the two contract save permissions. Each grid row with a non-empty
    ''' product number is copied into the parallel arrays, which grow by one slot with ReDim
    ''' Preserve. This keeps _i contiguous past blank rows; for example, rows P1, blank, P2 fill
    ''' indices 0 and 1.
    ''' </summary>
    Private Sub 导出生成销售合同ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出生成销售合同ToolStripMenuItem.Click
        If Not Mdl_相关函数_员工.OC_Check_Ygqx("销售合同_存为待审核单", False, "") And Not Mdl_相关函数_员工.OC_Check_Ygqx("销售合同_存为正式单", False, "") Then
            MsgBox("权限不够:您没有采购订单【保存为待审核单、正式单】的权限！")
        Else
            Dim myinfo As New Class_MyInData, _i As Int32 = -1, sp As String

            myinfo.IN_Read_ywlx = "销售报价"
            myinfo.IN_Ret_Djbh = Me.TxtDjbh.Text
            myinfo.IN_Ret_inck = Me.cmbxs_type.Text

            For i As Int32 = 0 To Me.DGV.Rows.Count - 1
                sp = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("产品编号").Value.ToString)
                If sp = "" Then
                Else
                    _i += 1

                    ReDim Preserve myinfo.IN_spbh(_i), myinfo.IN_SL(_i), myinfo.IN_DJ(_i), myinfo.IN_ZK(_i), myinfo.IN_SuiLi(_i), myinfo.IN_Mxbz(_i)

                    myinfo.IN_spbh(_i) = sp
                    myinfo.IN_SL(_i) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("数量").Value.ToString)
                    myinfo.IN_DJ(_i) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("不含税单价").Value.ToString)
                    myinfo.IN_ZK(_i) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("折扣").Value.ToString)
                    myinfo.IN_SuiLi(_i) = OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("税率").Value.ToString)
                    myinfo.IN_Mxbz(_i) = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("备注").Value.ToString)
                End If
            Next

            ' IN_Rec_num is the upper bound, which is the count minus one; two copied lines give
            ' 1.
            myinfo.IN_Rec_num = myinfo.IN_spbh.GetUpperBound(0)
            myinfo.IN_Sou_Text = myinfo.IN_spbh

            Dim frm As frmyw_xsht
            ' The contract form comes from the menu routine, and a Nothing result means nothing is
            ' copied. The customer is set before 导入增加行 imports the lines, the same order Load_Dj
            ' uses when adding rows.
            frm = lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_销售合同()
            If Not IsNothing(frm) Then
                frm.Uc_kh1.SetBh(Me.Uc_kh1.GetBh)
                frm.导入增加行(0, myinfo, False)
                frm.cmbxs_type.Text = Me.cmbxs_type.Text
                frm.WindowState = FormWindowState.Normal
                frm.cmbdjbz.Text = Me.cmbdjbz.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both branches call Prn_Dj with its defaults, so the save button's state does not change what
    ''' is printed.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub
    ''' <summary>
    ''' Has three modes. With no printer and no edit flag, a dialog lets the user pick the template,
    ''' printer, copies and preview, and Cancel exits. With a named printer, the default quotation
    ''' template prints directly. With the edit flag, the given template file opens in the designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional _PrinterName As String = "", Optional _Edit_Flag As Boolean = False, Optional _FrxFilename As String = "")
        Dim mydjds As Data.DataSet, DtDjsj As Data.DataTable, DtKhxx As Data.DataTable, DtGsxx As Data.DataTable
        Dim DtMxjl As Data.DataTable, Frm_prndj As frmprndj = Nothing, FReport1 As Report = Nothing

        Try
            Frm_prndj = New frmprndj(Me.DGV, LOC_Str_PrnFile_Xsbj, "销售报价")

            If _Edit_Flag = False And _PrinterName = "" Then
                If Frm_prndj.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' When pictures are requested, the product picture paths are written into the grid
                ' before it is copied into the detail table.
                If Frm_prndj.chkpic.Checked Then
                    Call cpbh_set_picpath_to_DGV(Me.DGV, True)
                End If
            Else
                ' The dialog exists only for interactive printing; the other modes dispose it at
                ' once and read nothing from it.
                Frm_prndj.Dispose()
                Frm_prndj = Nothing
            End If

            ' RegisterData exposes these four tables to the report under their TableName, so the
            ' names must match those the templates use.
            mydjds = New Data.DataSet

            DtGsxx = New Data.DataTable
            DtGsxx.TableName = "公司信息"
            mydjds.Tables.Add(DtGsxx)

            DtKhxx = New Data.DataTable
            DtKhxx.TableName = "客户信息"
            mydjds.Tables.Add(DtKhxx)

            DtDjsj = New Data.DataTable
            DtDjsj.TableName = "单据汇总"
            mydjds.Tables.Add(DtDjsj)

            DtMxjl = New Data.DataTable
            DtMxjl.TableName = "明细记录"
            mydjds.Tables.Add(DtMxjl)

            Prn_Fill_Gsxx(DtGsxx)
            Prn_Fill_khxx(DtKhxx, Me.Uc_kh1.GetBh)

            Call Dt_Add_ColAndVal_Str(DtDjsj, "单据编号", Me.TxtDjbh.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "制单工号", Me.Lbgh.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "制单姓名", Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Me.Lbgh.Text))

            Call Dt_Add_ColAndVal_Str(DtDjsj, "经手人", Me.CmbJsr.GetGh)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "经手人姓名", Me.CmbJsr.GetXm)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "经手人部门", Me.CmbJsr.GetBm)

            ' The void column holds either an empty string or 作废, taken from the working void
            ' flag.
            Call Dt_Add_ColAndVal_Str(DtDjsj, "是否作废", IIf(Me.Dj_ZF_Flag = False, "", "作废"))

            Call Dt_Add_ColAndVal_Str(DtDjsj, "制单日期", Me.DTPrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(DtDjsj, "有效日期", Me.DTPyxrq.Value.ToString(OC_format_Date))

            Call Dt_Add_ColAndVal_Str(DtDjsj, "单据备注", Me.cmbdjbz.Text)

            Call Dt_Add_ColAndVal_Str(DtDjsj, "销售类型", Me.cmbxs_type.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "付款方式", Me.cmbfkfs.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "交货方式", Me.cmbjhfs.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "负责人", Me.cmbfzr.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "其它约定事项", Me.TxtOther_ydsx.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "数量合计", Me.LBhjsl.Text)
            Call Dt_Add_ColAndVal_Str(DtDjsj, "数量合计2", DGV_SL2_hj(Me.DGV).ToString(OC_format_Num))

            ' 金额合计 and 含税金额合计 both take lbhjje, and the two pre-tax names both take lbhjsqje. All
            ' four use the print amount format.
            Call Dt_Add_ColAndVal_Str(DtDjsj, "金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(DtDjsj, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(DtDjsj, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(DtDjsj, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Call Dt_Add_ColAndVal_Str(DtDjsj, "重量合计", Me.lbhjzl.Text)

            ' The detail table is filled from the grid's rows, keyed on 产品编号. The flag passed in
            ' is True whenever LOC_Int_Prn_Emp_Row is non-zero.
            Call Prn_Fill_Dgv_To_DataTable(DtMxjl, Me.DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            FReport1 = New Report

            FReport1.RegisterData(mydjds)
            FReport1.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                FReport1.Load(_FrxFilename)
                Call FReport1.Design()
            Else
                ' In interactive mode, the default template is loaded first and then replaced by
                ' the one chosen in the dialog. Preview shows the report and exits without
                ' printing, and the Finally block still disposes both objects.
                FReport1.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Xsbj)
                FReport1.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    FReport1.Load(Application.StartupPath & "\" & Frm_prndj.cmbprnfilename.Text)
                    FReport1.PrintSettings.Printer = Frm_prndj.CmbPrinter.Text
                    FReport1.PrintSettings.Copies = Frm_prndj.NUDcopierNum.Value
                    If Frm_prndj.Pre_Flag Then
                        FReport1.Show(True)
                        Exit Sub
                    End If
                Else
                    FReport1.PrintSettings.Printer = _PrinterName
                End If

                FReport1.Print()
            End If
        Catch ex As Exception
            ' Any failure while building, loading or printing is reported here. The Finally block
            ' disposes the report and any dialog left open.
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(FReport1) Then FReport1.Dispose()
            If Not IsNothing(Frm_prndj) Then Frm_prndj.Dispose()
        End Try
    End Sub
    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The button is disabled during the save so a second click cannot start another save. Finally
    ''' re-enables it on every path, including a failed Check_Save. The form is cleared only when
    ''' Save_dj returns a non-empty string.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            If Me.BtnSave.Enabled = False Then Exit Sub
            Me.BtnSave.Enabled = False
            If Not Me.Check_Save() Then Exit Sub

            If Not Me.Save_dj() = "" Then
                Call Clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

End Class
