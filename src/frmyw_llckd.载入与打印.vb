' Loads a material-issue-out document (领料出库单) into the form, prints it with FastReport, checks and
' saves it, and voids it. Load_Dj reads the header row from 业务单据 into the controls and state
' flags. It then reads the rows from 业务单据明细 into DGV, and its Finally recomputes the totals.
' Prn_Dj builds its data only from the controls and grid as they stand, so a print shows unsaved
' edits too. BtnSave_Click runs Check_Save before Save_dj. Dj_ZF undoes an approved document, sets
' the void flag and writes history, all in one transaction on CNmain.
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.ywdj_pic.ywdj_pic
Partial Public Class frmyw_llckd
    Inherits System.Windows.Forms.Form

    '====================================================================================================================================================
    Public Function Load_Dj(ByVal Djbh As String, ByVal Copy_Flag As Boolean) As Boolean
        ' Nothing is turned into an empty string so the next check rejects both; an empty number
        ' returns False without any message.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' Grid columns must exist before rows are added below, and Dgv_init runs only while no
        ' data source is bound yet.
        If DGV.DataSource Is Nothing Then Call Dgv_init()
        '------------------------------------------------------------------------------------------
        Dim Dr As OleDbDataReader = Nothing
        ' XH starts at -1 so the first detail row read raises it to 0, matching the grid index
        ' used in DGV.Rows(XH).
        Dim XH As Integer = -1
        '------------------------------------------------------------------------------------------
        Try
            ' Single quotes in the number are doubled inside the SQL literal, e.g. A'1 becomes
            ' A''1. Only the first row by id is read, even if several headers share this number.
            SqlStr = "select 仓库,退货,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额,经手人,制单人, 单据状态,领料人,领用车间,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='领料出库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            ' RunSql hands the open reader back through Dr, which is Nothing before this call.
            CNmain.RunSql(SqlStr, Dr)
            ' A missing document is reported and returns False; the Finally block still closes the
            ' reader and recomputes totals.
            If Dr.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            Dr.Read()
            '----------------------------------------------------------------------------------------
            If Not Copy_Flag Then
                ' Only a real load, not a copy, takes the stored number and date, so a copy keeps
                ' the form's own number and date. Sou_djbh records which stored document is shown.
                Sou_djbh = Dr("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = Dr("日期")
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------
            cmbck.Text = Dr("仓库")
            ' The nullable columns go through OC_DbFiledVal_Ret_StrVal before reaching the
            ' controls, while 仓库 above is assigned directly.
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Dr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Dr("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据状态"))
            '-------------------------------------------------------------------------------------------------------------------------------------------

            cmbllr.SetGh(OC_DbFiledVal_Ret_StrVal(Dr("领料人")))
            cmbgx.Text = OC_DbFiledVal_Ret_StrVal(Dr("领用车间"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Dr("生产任务单_单据编号"))

            '--------------------------------------------------------------------------------------------------
            If Copy_Flag Then
                ' A copy starts unapproved and not void, but keeps the source's return flag.
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
                Dj_TH_Flag = Dr("退货")
            Else
                ' For a real load the Sou_ flags hold the stored state, and the Dj_ flags start
                ' equal to them.
                Sou_Dj_Sh_Flag = Dr("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = Dr("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag
                Sou_Dj_TH_Flag = Dr("退货")
                Dj_TH_Flag = Sou_Dj_TH_Flag


                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送备注"))

                ' The push, approval and void panels are shown only for approved documents, so a
                ' voided document that is not approved shows none of them.
                If Dj_Sh_Flag Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Dr("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核人"))
                    If Dj_ZF_Flag Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废日期"))
                    End If

                    ' A date is reformatted with OC_format_Date only when the text parses as a
                    ' date; empty or other text stays as read.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)

                End If

            End If

            '----------------------------------------------------------------------------------------------------------------------
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计重量")).ToString(OC_format_Num)
            ' The cost total uses the LOA_Str_dj_xsd format, unlike quantity and weight, which use
            ' OC_format_Num.
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计成本金额")).ToString(LOA_Str_dj_xsd)
            '-------------------------------------------------------------------------------------------------------------------------------
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("领料出库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            '-------------------------------------------------------------------------------
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次   from 业务单据明细 where 业务类型='领料出库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            CNmain.RunSql(SqlStr, Dr)
            ' Detail rows come in id order and are appended one per read, each addressed by the
            ' running index XH.
            Do While Dr.Read
                XH += 1
                ' Add_row creates row XH for the product, and the stored quantity, weight, unit
                ' cost, remark and batch then overwrite its cells. Re_Cmp_RowVal(XH, "数量")
                ' recomputes the row as if its quantity had just been edited.
                DGV.YwDjTable.Add_row(DGV, Dr("产品编号"), XH, "领料出库单", "")
                DGV.Rows(XH).Cells("数量").Value = Dr("数量")
                DGV.Rows(XH).Cells("单品重量").Value = Dr("单品重量")
                DGV.Rows(XH).Cells("成本单价").Value = Dr("成本单价")
                DGV.Rows(XH).Cells("备注").Value = Dr("备注")
                DGV.Rows(XH).Cells("批次").Value = Dr("批次")
                Call Re_Cmp_RowVal(XH, "数量")
            Loop
            '---------------------------------------------------
            Call load_ywdj_pic("领料出库单", Djbh, UC_ywdj_pic_list1)
            ' Pictures are bound to the number now in TxtDjbh; for a copy that is the form's own
            ' number, not Djbh.
            Call set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            Call lbdispic_text()
            ' A voided document is locked only after all of its data has been loaded.
            If Dj_ZF_Flag Then Call Lock_All()

            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            ' Totals are recomputed on every exit path, including failures, so the labels match
            ' whatever rows reached the grid.
            Call Re_Cmp_HjVal()
        End Try
    End Function
    '====================================================================================================================================================
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            ' Printing from the button always takes the dialog path, with no printer name and no
            ' design mode.
            Call Prn_Dj("", False)
        Else
            Call Prn_Dj("", False)
        End If
    End Sub
    '====================================================================================================================================================
    '====================================================================================================================================================
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '获取报表对象
        Dim prnform As frmprndj = Nothing
        '声明一个变量
        Dim report As FastReport.Report = Nothing
        Try    '创建一个新的fastreport报表的instance

            Dim ds As DataSet
            Dim dtbiaotou As DataTable
            Dim dtriqi As DataTable
            Dim dtmx As DataTable
            prnform = New frmprndj(DGV, LOC_Str_PrnFile_LLckd, "领料出库单")
            ' With no printer name and no design mode, the user picks layout, printer, copies and
            ' preview in frmprndj, and cancelling exits. Otherwise the dialog is disposed at once,
            ' so the _PrinterName and design paths must not read it.
            If _Edit_Flag = False And _PrinterName = "" Then
                If prnform.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' When pictures are requested, their paths are written into the grid before the
                ' grid is copied into the detail table.
                If prnform.chkpic.Checked Then Call cpbh_set_picpath_to_DGV(DGV, True)
            Else
                prnform.Dispose()
                prnform = Nothing
            End If
            ' The three tables are registered with the report under the names 公司信息, 单据汇总 and 明细记录.
            ds = New DataSet
            '公司信息-----------------------------------
            dtbiaotou = New DataTable
            dtbiaotou.TableName = "公司信息"
            ds.Tables.Add(dtbiaotou)
            '单据汇总--------------------------------------------------------------------
            dtriqi = New DataTable
            dtriqi.TableName = "单据汇总"
            ds.Tables.Add(dtriqi)
            '明细记录----------------------------------------------------
            dtmx = New DataTable
            dtmx.TableName = "明细记录"
            ds.Tables.Add(dtmx)
            Call Prn_Fill_Gsxx(dtbiaotou)
            '安排单头
            Call Dt_Add_ColAndVal_Str(dtriqi, "单据编号", TxtDjbh.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "制单工号", Lbgh.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Call Dt_Add_ColAndVal_Str(dtriqi, "经手人", CmbJsr.GetGh)
            Call Dt_Add_ColAndVal_Str(dtriqi, "经手人姓名", CmbJsr.GetXm)
            Call Dt_Add_ColAndVal_Str(dtriqi, "经手人部门", CmbJsr.GetBm)
            Call Dt_Add_ColAndVal_Str(dtriqi, "单据状态", cmbDj_State.Text)
            ' The flags become display text: empty when false, 作废 or 退货单 when true.
            Call Dt_Add_ColAndVal_Str(dtriqi, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Call Dt_Add_ColAndVal_Str(dtriqi, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))
            Call Dt_Add_ColAndVal_Str(dtriqi, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(dtriqi, "仓库", cmbck.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "单据备注", cmbdjbz.Text)


            Call Dt_Add_ColAndVal_Str(dtriqi, "领料人", cmbllr.GetGh)
            Call Dt_Add_ColAndVal_Str(dtriqi, "领料人姓名", cmbllr.GetXm)
            Call Dt_Add_ColAndVal_Str(dtriqi, "领料人部门", cmbllr.GetBm)

            Call Dt_Add_ColAndVal_Str(dtriqi, "领用工序", cmbgx.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "生产任务单号", txtscrwdh.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "数量合计", LBhjsl.Text)
            ' 数量合计2 is summed from the grid by DGV_SL2_hj at print time, while the other totals
            ' are the label texts set by Re_Cmp_HjVal.
            Call Dt_Add_ColAndVal_Str(dtriqi, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            Call Dt_Add_ColAndVal_Str(dtriqi, "成本合计", lbhjcb.Text)
            Call Dt_Add_ColAndVal_Str(dtriqi, "重量合计", lbhjzl.Text)

            ' The third argument is True only when LOC_Int_Prn_Emp_Row is nonzero.
            Call Prn_Fill_Dgv_To_DataTable(dtmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            report = New FastReport.Report
            report.RegisterData(ds)

            ' FastReport's own print dialog is suppressed because printer and copies come from
            ' frmprndj or _PrinterName.
            report.PrintSettings.ShowDialog = False
            ' Design mode opens _FrxFilename in the FastReport designer and prints nothing.
            If _Edit_Flag Then
                report.Load(_FrxFilename)
                report.Design()
            Else

                report.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_LLckd)
                report.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    ' The layout chosen in the dialog is loaded after the default one, so the
                    ' report uses the dialog's choice.
                    report.Load(Application.StartupPath & "\" & prnform.cmbprnfilename.Text)
                    report.PrintSettings.Printer = prnform.CmbPrinter.Text
                    report.PrintSettings.Copies = prnform.NUDcopierNum.Value
                    ' Preview shows the report and returns without printing; Finally then disposes
                    ' both report and dialog.
                    If prnform.Pre_Flag Then
                        report.Show(True)
                        Exit Sub
                    End If
                    ' 设置报表打印到默认的打印机(可以通过程序指定)
                Else
                    ' With a given printer name, the default layout file loaded above is sent
                    ' straight to that printer.
                    report.PrintSettings.Printer = _PrinterName
                End If
                report.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Both objects are disposed on every path, including the early Exit Sub after a cancel
            ' or a preview.
            If report IsNot Nothing Then report.Dispose()
            If prnform IsNot Nothing Then prnform.Dispose()
        End Try
    End Sub
    '====================================================================================================================================================
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    '==================================================================================================
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled during the save so that a second click meanwhile is ignored;
            ' Finally re-enables it on every path, including a failed check.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False

            If Not Check_Save() Then Exit Sub
            ' The form is cleared only when Save_dj returns a non-empty string; an empty result
            ' leaves the entries on screen.
            If Not (Save_dj("") = "") Then Call Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub
    Private Sub BtnSelect_yggh_llr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh_llr.Click
        ' Select_gh starts from the current staff number, and its result replaces that number.
        cmbllr.SetGh(Select_gh(cmbllr.GetGh))
    End Sub
    Private Sub BtnSelect_yggh_jsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh_jsr.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub
    ''' <summary>
    ''' The checks run in this order: number, duplicate products, both staff numbers, process, rows,
    ''' warehouse. The first failure shows a message and returns False, and any exception also
    ''' returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            If Check_DGV_Re_Record("领料出库单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Not Check_Gh_Exist(cmbllr.GetGh()) Then
                MessageBox.Show("领料人工号不存在，请检查！")
                Return False
            End If
            If Not Check_Gh_Exist(CmbJsr.GetGh()) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            ' The process name is optional, but when one is given it must be one of the names in
            ' SysVal_scgx_name.
            If cmbgx.Text <> "" Then
                If Check_arr_samp_strval(SysVal_scgx_name, cmbgx.Text) = False Then
                    MessageBox.Show("您录入的工序名称不存在,请重新选择!" & vbCrLf & vbCrLf & "可以在【基础资料维护】--【产品辅助信息】--【生产工序】窗口添加")
                    Return False
                End If
            End If
            Dim Ok_Flag As Boolean = False
            ' Rows with an empty product code are skipped, and Ok_Flag becomes True once any
            ' product row passes. A quantity of -2 is rejected. A non-numeric quantity such as abc
            ' counts as 0 and asks for confirmation.
            For Each cell As DataGridViewRow In DGV.Rows
                Dim Djhh As String = cell.Cells("产品编号").Value.ToString
                Dim Dj_Sl As Decimal = 0
                If Djhh = "" Then
                    Continue For
                End If
                If IsNumeric(cell.Cells("数量").Value.ToString) Then Dj_Sl = cell.Cells("数量").Value.ToString
                If Dj_Sl < 0 Then
                    ' The row number shown is the grid index plus one, so index 0 appears as row
                    ' 1.
                    MessageBox.Show("第 " & cell.Index + 1.ToString & " 行的产品的数量不能小于0！")
                    Return False
                ElseIf Dj_Sl = 0 Then
                    If MessageBox.Show("第 " & cell.Index + 1.ToString & " 行的产品的数量=0 ，您确认要保存吗?", "确认", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If

                Ok_Flag = True
            Next
            If Ok_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            ' The warehouse must be non-empty and must match an entry of cmbck.
            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            Else
                If Check_CMB_samp_strval(cmbck, cmbck.Text) = False Then
                    MessageBox.Show("仓库不存在!")
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 单据作废
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Dr As OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False
        Dim Read_dj_ZF_staus As Boolean
        Dim Read_Dj_Sh_staus As Boolean
        Try
            '==============================================================================================================================================================================================================================
            Read_dj_ZF_staus = Ywdj_Read_State(Djbh, "领料出库单", "作废")
            If Read_dj_ZF_staus = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            ' The approval state is read first, because an approved document is undone with
            ' Dj_UnDo inside the same transaction before it is marked void.
            Read_Dj_Sh_staus = Ywdj_Read_State(Djbh, "领料出库单", "已审核")
            '==============================================================================================================================================================================================================================
            CNmain.BeginTransaction()
            Trans_Flag = True
            If Read_Dj_Sh_staus Then
                If Dj_UnDo(Djbh, "作废") = False Then Return False
            End If
            If Ywdj_Set_State(Djbh, "领料出库单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("领料出库单", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            ' The flag is cleared after Commit so that Finally does not roll back a committed
            ' transaction.
            Trans_Flag = False
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If Not IsNothing(Dr) Then Dr.Close()
        End Try

    End Function
End Class
