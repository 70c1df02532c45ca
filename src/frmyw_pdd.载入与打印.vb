' Loads a stocktake document (盘点单) from the 业务单据 header table and the 业务单据明细 detail table into
' this form's fields and grid, prints it through FastReport, checks and saves it, and voids it.
' Load_Dj fills the header controls first, then has DGV.YwDjTable prepare the grid rows, then
' reads the detail rows, recomputing each one with Re_Cmp_RowVal and the totals with Re_Cmp_HjVal.
' Prn_Dj builds its data from the form's current labels and grid, not from the database, so it
' prints whatever is on screen. BtnSave_Click runs Check_Save before Save_dj, and Dj_ZF runs undo,
' the state change and the history entry in one CNmain transaction.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Partial Public Class frmyw_pdd
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only after both header and detail are loaded. A missing header row, a failed
    ''' row setup or an exception all return False, and the Finally block still closes the reader
    ''' and reruns Re_Cmp_HjVal so the totals match whatever rows were loaded.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        '导入相关单据的明细记录至dgv中
        Dim _Sdr As OleDbDataReader = Nothing
        ' Grid row index for the detail loop; starting at -1 makes the first record land on row 0.
        Dim j As Integer = -1
        Dim Loc_Dec As Decimal
        ' Nothing is turned into "" so one emptiness test covers both, and Exit Function then
        ' returns the default False.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Exit Function
        ' The grid's named columns must exist before any cell is addressed by name below.
        If DGV.DataSource Is Nothing Then Call Dgv_init()
        Try
            ' Single quotes are doubled so the number stays inside the SQL literal, e.g. A'1 is
            ' sent as 'A''1'.
            SqlStr = "select 仓库,退货,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额,经手人,制单人, 单据状态,合计盘点前数量,合计盘点前金额,合计盈亏数量,合计盈亏金额,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='盘点单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(_Sdr) Then
                _Sdr.Close()
            End If
            Call CNmain.RunSql(SqlStr, _Sdr)
            If _Sdr.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first header row is read.
            _Sdr.Read()
            Me.Sou_djbh = _Sdr.Item("单据编号")

            TxtDjbh.Text = Me.Sou_djbh
            DTPrq.Value = _Sdr.Item("日期")
            cmbck.Text = _Sdr.Item("仓库")
            CmbJsr.SetGh(Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("经手人")))
            cmbdjbz.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("单据备注"))
            Lbgh.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("制单人"))
            cmbDj_State.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("单据状态"))
            ' The Sou_ flags keep the values as loaded; the working flags start out equal to them.
            Sou_Dj_Sh_Flag = _Sdr.Item("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = _Sdr.Item("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag

            '====推送文件====================================================
            cmbsendywlx.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("推送给业务"))
            cmbsendbz.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("推送备注"))
            ' The status, audit and void panels are shown only for audited documents, and the void
            ' panel only when the document is also voided.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("状态更新日期"))
                lbrecrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("推送接收日期"))

                Pansh.Visible = True
                lbshrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("审核日期"))
                lbshr.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("审核人"))
                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("作废人"))
                    lbzfrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(_Sdr.Item("作废日期"))
                End If
                ' Each date text is reformatted with OC_format_Date only when it parses as a date,
                ' so empty or non-date values stay as read.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
            End If
            '================================================================

            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计盘点前数量"))
            LBhjsl_pdqsl.Text = Loc_Dec.ToString(OC_format_Num)
            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计数量"))
            Lbhjsl_PdSl.Text = Loc_Dec.ToString(OC_format_Num)
            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计盈亏数量"))
            Lbhjsl_yksl.Text = Loc_Dec.ToString(OC_format_Num)
            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计盘点前金额"))
            LBhjcb_pdq.Text = Loc_Dec.ToString(OC_format_Num)
            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计成本金额"))
            Lbhjcb_Pd.Text = Loc_Dec.ToString(OC_format_Num)
            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计盈亏金额"))
            lbhjcb_yk.Text = Loc_Dec.ToString(OC_format_Num)

            Loc_Dec = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(_Sdr.Item("合计重量"))
            lbhjzl.Text = Loc_Dec.ToString(OC_format_Num)

            ' The last flag passed differs for audited and unaudited documents; if row setup fails
            ' the function returns False and the Finally block still runs.
            If Me.DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("盘点单", Djbh, Me.DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            '==================================================================
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次,盘点前数量,盘点前金额,盈亏数量,盈亏金额,生产日期,到期日期  " & _
                      " from 业务单据明细 where 业务类型='盘点单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            ' The header reader is closed before the variable is reused for the detail query.
            If Not IsNothing(_Sdr) Then
                _Sdr.Close()
            End If
            Call CNmain.RunSql(SqlStr, _Sdr)
            '增加明细数据

            Do While _Sdr.Read
                j = j + 1
                ' Existing rows are reused and a row is added only when j passes the last index;
                ' e.g. with 3 rows and 5 records, j = 0 to 2 reuse rows and j = 3 and 4 add rows.
                If j > Me.DGV.Rows.Count - 1 Then Me.DGV.Rows.Add()
                Me.DGV.YwDjTable.Add_row(Me.DGV, _Sdr("产品编号"), j, "盘点单", "")
                DGV.Rows(j).Cells("盘点数量").Value = _Sdr("数量")
                DGV.Rows(j).Cells("单品重量").Value = _Sdr("单品重量")
                DGV.Rows(j).Cells("备注").Value = _Sdr("备注")
                DGV.Rows(j).Cells("批次").Value = _Sdr("批次")

                ' Audited documents show the stored pre-stocktake quantity and unit cost.
                ' Unaudited ones take the current stock from Sp.Get_SP_KCSL for the product in the
                ' warehouse in cmbck, which the header load set above.
                If Sou_Dj_Sh_Flag Then      '单据已审核，直接读取，否则读取库存
                    DGV.Rows(j).Cells("盘点前数量").Value = _Sdr("盘点前数量")
                    DGV.Rows(j).Cells("成本单价").Value = _Sdr("成本单价")
                Else
                    DGV.Rows(j).Cells("盘点前数量").Value = Sp.Get_SP_KCSL(_Sdr("产品编号"), cmbck.Text, 0)
                End If


                ' Runs after the counted and pre-stocktake quantities are in the row, treating
                ' 盘点数量 as the changed column.
                Call Re_Cmp_RowVal(j, "盘点数量")
                DGV.Rows(j).Cells("生产日期").Value = _Sdr("生产日期")
                DGV.Rows(j).Cells("到期日期").Value = _Sdr("到期日期")

                ' Uses the working flag, so this follows the form's current audit state.
                If Dj_Sh_Flag = False Then
                    '还未审核需要设置单行到期日期颜色
                    Me.DGV.YwDjTable.cmp_dqrq(Me.DGV, j)
                End If

            Loop
            Call Re_Cmp_HjVal()
            Call ywdj_pic.load_ywdj_pic("盘点单", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            Call lbdispic_text()
            ' Voided documents are loaded and then locked.
            If Dj_ZF_Flag Then Call Lock_All()
            Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(_Sdr) Then
                _Sdr.Close()
            End If
            Call Re_Cmp_HjVal()
        End Try

    End Function


    ''' <summary>
    ''' Both branches print with default arguments, which goes through the print-options dialog.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            Call Prn_Dj()
        Else
            Call Prn_Dj()
        End If
    End Sub
    ''' <summary>
    ''' Works in three modes: with no arguments the frmprndj dialog picks template, printer, copies
    ''' and preview; with _PrinterName it prints the default template straight to that printer; with
    ''' _Edit_Flag it opens _FrxFilename in the FastReport designer. Errors are shown in a message
    ''' and not rethrown.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim Zy_Prn_Frm As frmprndj = Nothing
        Dim PrnRpt As FastReport.Report = Nothing
        Dim DSPrn As DataSet
        Dim dt_main As DataTable
        Dim dt_mx As DataTable
        Dim DTGsxx As DataTable
        Try
            Zy_Prn_Frm = New frmprndj(Me.DGV, LOC_Str_PrnFile_Pdd, "盘点单")
            ' The dialog is shown only when neither edit mode nor a printer name is given;
            ' cancelling exits, and the Finally block disposes the form.
            If Not (_Edit_Flag Or (_PrinterName <> "")) Then
                If Zy_Prn_Frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' If the picture option is checked, picture paths are written into the grid before
                ' it is copied into the report data.
                If Zy_Prn_Frm.chkpic.Checked Then Call Mdl_公共子程序.cpbh_set_picpath_to_DGV(Me.DGV, True)
            Else
                ' Set to Nothing after disposal so the Finally block does not dispose it a second
                ' time.
                Zy_Prn_Frm.Dispose()
                Zy_Prn_Frm = Nothing
            End If
            DSPrn = New DataSet()
            DTGsxx = New DataTable()
            ' The report refers to these table and column names, so renaming them here breaks
            ' templates that use them.
            DTGsxx.TableName = "公司信息"
            DSPrn.Tables.Add(DTGsxx)

            dt_main = New DataTable
            dt_main.TableName = "单据汇总"
            DSPrn.Tables.Add(dt_main)

            dt_mx = New DataTable
            dt_mx.TableName = "明细记录"
            DSPrn.Tables.Add(dt_mx)

            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(DTGsxx)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "单据编号", Me.TxtDjbh.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "制单工号", Me.Lbgh.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "制单姓名", OC_Get_Ygname_From_Gh(Me.Lbgh.Text))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "经手人", Me.CmbJsr.GetGh())
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "经手人姓名", Me.CmbJsr.GetXm())
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "经手人部门", Me.CmbJsr.GetBm())
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "单据状态", Me.cmbDj_State.Text)
            ' IIf gives an empty string for a live document and 作废 for a voided one.
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "仓库", Me.cmbck.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "单据备注", Me.cmbdjbz.Text)

            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盘点前数量合计", Me.LBhjsl_pdqsl.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盘点前成本合计", Me.LBhjcb_pdq.Text)

            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盘点数量合计", Me.Lbhjsl_PdSl.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盘点成本合计", Me.Lbhjcb_Pd.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盈亏数量合计", Me.Lbhjsl_yksl.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "盈亏成本合计", Me.lbhjcb_yk.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_main, "重量合计", Me.lbhjzl.Text)

            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Dgv_To_DataTable(dt_mx, Me.DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            '================================================================================================
            PrnRpt = New FastReport.Report

            PrnRpt.RegisterData(DSPrn)
            ' The printer dialog is suppressed because printer and copies come from frmprndj or
            ' from the caller.
            PrnRpt.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                PrnRpt.Load(_FrxFilename)
                PrnRpt.Design()
            Else

                ' The default stocktake template is loaded first; in dialog mode it is replaced by
                ' the template chosen in the dialog.
                PrnRpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Pdd)
                PrnRpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    PrnRpt.Load(Application.StartupPath & "\" & Zy_Prn_Frm.cmbprnfilename.Text)
                    PrnRpt.PrintSettings.Printer = Zy_Prn_Frm.CmbPrinter.Text
                    PrnRpt.PrintSettings.Copies = Convert.ToInt32(Zy_Prn_Frm.NUDcopierNum.Value)

                    ' Preview shows the report modally and returns without printing; the Finally
                    ' block still disposes both objects.
                    If Zy_Prn_Frm.Pre_Flag Then
                        '打印预览
                        PrnRpt.Show(True)
                        Exit Sub
                    End If
                Else
                    PrnRpt.PrintSettings.Printer = _PrinterName
                End If
                PrnRpt.Print()    '直接打印
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Zy_Prn_Frm IsNot Nothing Then Zy_Prn_Frm.Dispose()
            If PrnRpt IsNot Nothing Then PrnRpt.Dispose()
        End Try
    End Sub


    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled during the save so a second click cannot start another save;
            ' the Finally block enables it again even after a failed check or an exception.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False

            If Me.Check_Save = False Then Exit Sub

            ' A non-empty result from Save_dj counts as success and clears the form for a new
            ' document.
            If Save_dj() <> "" Then
                Call Clear_val()
            End If

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try


    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        Me.CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(Me.CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure shows its message and returns False; an exception
    ''' is reported and also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim Dgv_Flag As Boolean = False
        Try
            Dim LOC_Str As String
            Dim LOC_Dec As Decimal
            If Me.TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Mdl_公共子程序.Check_DGV_Re_Record("盘点单", Me.DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Mdl_相关函数_员工.Check_Gh_Exist(Me.CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If


            ' Rows with no product are skipped. A non-numeric quantity counts as 0, and any row
            ' with a product marks the grid as non-empty.
            For Each row As DataGridViewRow In Me.DGV.Rows
                LOC_Str = row.Cells("产品编号").Value.ToString
                LOC_Dec = 0
                If LOC_Str = "" Then Continue For
                If IsNumeric(row.Cells("盘点数量").Value.ToString) Then LOC_Dec = row.Cells("盘点数量").Value.ToString
                If LOC_Dec < 0 Then
                    ' Settings 1 and 2 ask before accepting a negative quantity, 3 and 4 reject
                    ' it, and any other value accepts it silently; e.g. -5 with setting 3 stops
                    ' the save.
                    Select Case LOA_Int_xskcbztx
                        Case 1, 2
                            ' Adds 1 to the zero-based row index so the user sees a one-based row
                            ' number.
                            If MessageBox.Show("第 " & row.Index + CInt(1.ToString) & " 行的产品的数量小于0，您确认要继续吗？", "负数量", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                                Return False
                            End If
                        Case 3, 4
                            MessageBox.Show("第 " & row.Index + CInt(1.ToString) & " 行的产品的数量要求不能小于0！")
                            Return False
                    End Select

                End If
                Dgv_Flag = True
            Next
            If Dgv_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            If Me.cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' The warehouse text must match an entry in the combo's list, not just be non-empty.
            If Mdl_公共子程序.Check_CMB_samp_strval(Me.cmbck, Me.cmbck.Text) = False Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 被其它公共子程序调用，如有修改，注意返回参数一致
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' 按照作废按钮相同的操作处理单据的作废相关后续操作  
        Dim LOC_Sdr As OleDbDataReader = Nothing

        ' True while the transaction is open. Commit clears it, so any Return False after
        ' BeginTransaction leaves it True and the Finally block rolls back.
        Dim State_Flag As Boolean = False
        Dim Sh_Flag As Boolean
        Try
            ' An already voided document is refused before any transaction is opened.
            If Ywdj_Read_State(Djbh, "盘点单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' Audited documents are undone first through Dj_UnDo inside the same transaction;
            ' unaudited ones only get their state and history changed.
            Sh_Flag = Ywdj_Read_State(Djbh, "盘点单", "已审核")

            CNmain.BeginTransaction()
            State_Flag = True
            '已审核的盘点单，在未审核修改，再undo，操作如下
            '已审核的单据需要删除最后出入库的记录并计算库存
            '没有审核的单据不需要改变现有状态
            If Sh_Flag Then
                If Dj_UnDo(Djbh) = False Then Return False
            End If
            If Ywdj_Set_State(Djbh, "盘点单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("盘点单", Djbh, "作废单据", "") = False Then Return False
            ' Commit happens only after undo, state change and history entry have all succeeded.
            CNmain.Commit()
            State_Flag = False
            Return True
        Catch ex As Exception
            If State_Flag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If State_Flag Then CNmain.Rollback()
            If Not IsNothing(LOC_Sdr) Then LOC_Sdr.Close()
        End Try

    End Function

End Class
