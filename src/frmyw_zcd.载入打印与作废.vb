' Loads, prints, checks and voids warehouse transfer documents (business type 转仓单) on this form.
' Load_Dj reads one header row from 业务单据 into the form's controls, then the detail rows from
' 业务单据明细 into the grid, and sets the review and void flags that later steps read. Prn_Dj rebuilds
' a three-table DataSet from whatever the form currently shows, so it reflects unsaved edits too.
' Check_Save gates BtnSave_Click before Save_dj runs. Dj_ZF and Dj_CXZF each run in one
' transaction, so undoing or redoing a reviewed document's effect, the void flag and the history
' record commit or roll back together.
Imports System.Data.SqlClient
Imports System.Collections
Imports System
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.Fastreport_Prn

Partial Public Class frmyw_zcd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False on an empty or Nothing number, a missing document, a grid setup failure or any
    ''' exception. With Copy_Flag True the stored content is loaded as a new draft: the current
    ''' number and date stay, and the review and void flags are cleared instead of read.
    ''' </summary>
    Function Load_Dj(ByVal Djbh As String, ByVal Copy_Flag As Boolean) As Boolean
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then Return False
        ' The grid columns must exist before rows are added by name below.
        If DGV.DataSource Is Nothing Then Dgv_init()

        Dim Rd As OleDb.OleDbDataReader = Nothing
        Dim Row_MaxIndex As Integer = -1
        ' The same business type string filters both queries and is passed to the grid, row and
        ' picture helpers, so all of them address the same document kind.
        Const LOA_Str_DJLX_CC As String = "转仓单"

        Try

            ' Single quotes in the number are doubled so a value such as A'1 becomes A''1 and
            ' stays inside the SQL literal.
            SqlStr = "select 仓库,转入仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量," & _
                     "合计成本金额,经手人,制单人, 单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,生产任务单_单据编号  " & _
                     " from 业务单据 where 业务类型='转仓单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(Rd) Then Rd.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, Rd)
            If Rd.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            Rd.Read()
            ' Only a real load takes over the stored number and date; Sou_djbh keeps the loaded
            ' number.
            If Copy_Flag = False Then
                Sou_djbh = Rd("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = Rd("日期")
            End If


            cmbck.Text = Rd("仓库")
            cmbinck.Text = Rd("转入仓库")
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Rd("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Rd("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Rd("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Rd("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Rd("生产任务单_单据编号"))

            ' A copy starts unreviewed and not voided, so none of the stored review, void or push
            ' details are shown.
            If Copy_Flag Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False

            Else
                ' The Sou_ flags keep the stored state apart from the working flags, which can
                ' change later.
                Sou_Dj_Sh_Flag = Rd("已审核")
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = Rd("作废")
                Dj_ZF_Flag = Sou_Dj_ZF_Flag

                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Rd("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Rd("推送备注"))

                ' Push-state, review and void panels are only filled for a reviewed document, and
                ' the void panel only when it is also voided.
                If Dj_Sh_Flag = True Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Rd("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Rd("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Rd("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(Rd("审核人"))
                    If Dj_ZF_Flag = True Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Rd("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Rd("作废日期"))
                    End If

                    ' Date texts are reformatted only when they parse as dates, so an empty field
                    ' stays empty instead of raising an error.
                    If IsDate(lbDj_Staterq.Text) Then
                        lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbrecrq.Text) Then
                        lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbshrq.Text) Then
                        lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    End If
                    If IsDate(lbzfrq.Text) Then
                        lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                    End If

                End If
            End If


            ' Null totals become 0 through the helper before formatting; the cost total uses its
            ' own format string.
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Rd("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Rd("合计重量")).ToString(OC_format_Num)
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(Rd("合计成本金额")).ToString(LOA_Str_dj_xsd)

            ' The last True/False argument is the inverse of the stored review flag, so the grid
            ' is set up differently for reviewed documents.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh(LOA_Str_DJLX_CC, Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                Return False
            End If

            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次   from 业务单据明细 where 业务类型='转仓单' and 单据编号='" & _
                              Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(Rd) Then Rd.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, Rd)
            ' Row_MaxIndex starts at -1, so the first detail row gets index 0 and the grid rows
            ' follow the query's id order.
            While (Rd.Read)
                Row_MaxIndex = Row_MaxIndex + 1
                DGV.YwDjTable.Add_row(DGV, Rd("产品编号"), Row_MaxIndex, LOA_Str_DJLX_CC, "")
                DGV.Rows(Row_MaxIndex).Cells("数量").Value = Rd("数量")
                DGV.Rows(Row_MaxIndex).Cells("单品重量").Value = Rd("单品重量")
                DGV.Rows(Row_MaxIndex).Cells("成本单价").Value = Rd("成本单价")
                DGV.Rows(Row_MaxIndex).Cells("备注").Value = Rd("备注")
                DGV.Rows(Row_MaxIndex).Cells("批次").Value = Rd("批次")

                ' Recomputes the derived values of the new row from its quantity, once each row's
                ' cells are filled.
                Re_Cmp_RowVal(Row_MaxIndex, "数量")
            End While

            ywdj_pic.ywdj_pic.load_ywdj_pic(LOA_Str_DJLX_CC, Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is locked after everything is loaded, so the loading code itself
            ' can still write to the controls.
            If Dj_ZF_Flag = True Then
                Lock_All()
            End If
            ' Moves the focus to the product cell of the first row.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")

            Load_Dj = True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Load_Dj = False
        Finally
            If Not IsNothing(Rd) Then Rd.Close()
            Re_Cmp_HjVal()
        End Try

    End Function


    ''' <summary>
    ''' Both branches call Prn_Dj with no arguments, so the interactive print dialog is used
    ''' whatever the save button's state.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()

        End If
    End Sub

    '/// <summary>
    '/// 打印单据
    '/// </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim FrmPrn As frmprndj = Nothing
        Dim report As FastReport.Report = Nothing
        Try
            FrmPrn = New frmprndj(DGV, LOC_Str_PrnFile_Zcd, "转仓单")
            If _Edit_Flag = False And _PrinterName = "" Then
                ' Cancelling the dialog ends printing before any data is built; the Finally still
                ' disposes the dialog.
                If FrmPrn.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If FrmPrn.chkpic.Checked = True Then
                    ' Picture paths are only put into the grid when the user asks for pictures.
                    cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                ' The dialog is not needed in the other modes, and setting it to Nothing keeps the
                ' Finally from disposing it a second time.
                FrmPrn.Dispose()
                FrmPrn = Nothing
            End If

            ' The table names 公司信息, 单据汇总 and 明细记录 are the data source names the report template
            ' uses.
            Dim Ds As DataSet = New DataSet
            Dim Master_dt As DataTable = New DataTable
            Master_dt.TableName = "公司信息"
            Ds.Tables.Add(Master_dt)
            Dim Dj_message_dt As DataTable = New DataTable
            Dj_message_dt.TableName = "单据汇总"
            Ds.Tables.Add(Dj_message_dt)
            Dim Detail_dt As DataTable = New DataTable
            Detail_dt.TableName = "明细记录"
            Ds.Tables.Add(Detail_dt)

            Prn_Fill_Gsxx(Master_dt)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(Dj_message_dt, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "经手人部门", CmbJsr.GetBm)

            Dt_Add_ColAndVal_Str(Dj_message_dt, "单据状态", cmbDj_State.Text)
            ' Prints the text 作废 only for a voided document and an empty string otherwise.
            Dt_Add_ColAndVal_Str(Dj_message_dt, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(Dj_message_dt, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(Dj_message_dt, "转出仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "转入仓库", cmbinck.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "单据备注", cmbdjbz.Text)

            Dt_Add_ColAndVal_Str(Dj_message_dt, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            Dt_Add_ColAndVal_Str(Dj_message_dt, "成本合计", lbhjcb.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "重量合计", lbhjzl.Text)
            Dt_Add_ColAndVal_Str(Dj_message_dt, "生产任务单号", txtscrwdh.Text)

            ' Grid rows become the detail table; whether a non-zero LOC_Int_Prn_Emp_Row is set is
            ' passed as a flag, and 产品编号 is named as the product column.
            Prn_Fill_Dgv_To_DataTable(Detail_dt, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            report = New FastReport.Report
            report.RegisterData(Ds)
            ' The report's own printer dialog is turned off because printer and copies come from
            ' frmprndj or from the caller.
            report.PrintSettings.ShowDialog = False

            If _Edit_Flag = True Then
                report.Load(_FrxFilename)
                report.Design()
            Else
                report.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Zcd)
                report.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    ' In interactive mode the template chosen in the dialog replaces the default
                    ' template loaded just before it.
                    report.Load(Application.StartupPath & "\" & FrmPrn.cmbprnfilename.Text)
                    report.PrintSettings.Printer = FrmPrn.CmbPrinter.Text
                    report.PrintSettings.Copies = FrmPrn.NUDcopierNum.Value
                    ' Preview shows the report and returns without printing; the Finally still
                    ' disposes the report and the dialog.
                    If FrmPrn.Pre_Flag Then
                        report.Show(True)
                        Exit Sub
                    End If
                Else
                    report.PrintSettings.Printer = _PrinterName
                End If
                report.Print()

            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(report) Then report.Dispose()
            If Not IsNothing(FrmPrn) Then FrmPrn.Dispose()
        End Try

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            Try
                ' The button is disabled during the save so a second click cannot start another
                ' save; the outer Finally re-enables it even after an early exit or an error.
                If BtnSave.Enabled = False Then Exit Sub
                BtnSave.Enabled = False
                If Check_Save() = False Then Exit Sub
                ' A non-empty result from Save_dj is treated as success and clears the form for
                ' the next document.
                If Not Save_dj() = "" Then
                    Clear_val()
                End If

            Catch ex As Exception
                MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

#Region "单据操作"

    '/// <summary>
    '/// 保存单据前检测
    '/// </summary>
    Private Function Check_Save() As Boolean
        Dim Rows As IEnumerator
        Try
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            ' Each product may appear on only one row.
            If MyProg.Mdl_公共子程序.Check_DGV_Re_Record("转仓单", DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Check_Gh_Exist(CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            Dim Is_Has_Cp As Boolean = False
            Dim Cpbh As String
            Dim SL As Decimal
            ' Rows with an empty product number are skipped, and a non-numeric quantity counts as
            ' 0.
            Rows = CType(DGV.Rows, IEnumerable).GetEnumerator
            While Rows.MoveNext
                With CType(Rows.Current, DataGridViewRow)
                    Cpbh = .Cells("产品编号").Value.ToString
                    SL = 0
                    If Cpbh = "" Then Continue While
                    If IsNumeric(.Cells("数量").Value.ToString) = True Then
                        SL = .Cells("数量").Value.ToString
                    End If
                    If SL < 0 Then
                        ' Message row numbers start at 1, so grid index 2 is shown as row 3.
                        MessageBox.Show("第 " & (.Index + CDbl(1.ToString)) & " 行的产品的数量不能小于0！")
                        Return False
                    ElseIf SL = 0 Then
                        ' A zero quantity is allowed only after the user confirms; a negative one
                        ' is always refused.
                        If MessageBox.Show("第 " & (.Index + CDbl(1.ToString)) & " 行的产品的数量=0 ，您确认要保存吗?", "确认", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    End If
                    Is_Has_Cp = True
                End With
            End While
            If Is_Has_Cp = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                cmbck.Focus()
                Return False
            End If

            ' Each warehouse name must match an entry of its combo box, not only be non-empty.
            If Check_CMB_samp_strval(cmbck, cmbck.Text) = False Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If

            If cmbinck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                cmbinck.Focus()
                Return False
            End If

            If Check_CMB_samp_strval(cmbinck, cmbinck.Text) = False Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

#End Region


    '''/// <summary>
    '''/// 单据作废
    '''/// </summary>
    Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Dim Sou_Dj_Sh_Flag As Boolean = False
        Dim Dj_Sh_BC_Flag As Boolean = False

        Try

            ' Both states are read before the transaction starts; voiding twice is refused.
            If Ywdj_Read_State(Djbh, "转仓单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            Sou_Dj_Sh_Flag = Ywdj_Read_State(Djbh, "转仓单", "已审核")

            Mdl_数据库相关.CNmain.BeginTransaction()
            ' While this flag is True, an early Return False leaves it set, so the Finally rolls
            ' back everything written so far.
            Dj_Sh_BC_Flag = True


            '如果单据状态为审核，则需要先将单据反审核
            If Sou_Dj_Sh_Flag = True Then
                If Dj_UnDo(Djbh) = False Then
                    Return False
                End If
            End If


            '写入已作废标压
            If Ywdj_Set_State(Djbh, "转仓单", "作废", True) = False Then
                Return False
            End If

            '写入操作历史记录
            If Dj_Operation_History_Add("转仓单", Djbh, "作废单据", "") = False Then
                Return False
            End If


            ' Clearing the flag after Commit keeps the Finally from rolling back a committed
            ' transaction.
            Mdl_数据库相关.CNmain.Commit()
            Dj_Sh_BC_Flag = False
            Return True
        Catch ex As Exception
            If Dj_Sh_BC_Flag Then Mdl_数据库相关.CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If Dj_Sh_BC_Flag Then Mdl_数据库相关.CNmain.Rollback()
            If Not IsNothing(Rd) Then Rd.Close()
        End Try

    End Function

    ''/// <summary>
    ''/// 单据撤消作废
    ''/// </summary>
    Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Rd As OleDb.OleDbDataReader = Nothing
        Dim Sou_Dj_Sh_Flag As Boolean = False
        Dim Dj_Sh_BC_Flag As Boolean = False
        Try

            ' Only a document currently voided can be restored.
            If Ywdj_Read_State(Djbh, "转仓单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            '判断原单据是否审核
            Sou_Dj_Sh_Flag = Ywdj_Read_State(Djbh, "转仓单", "已审核")

            Mdl_数据库相关.CNmain.BeginTransaction()
            ' As in Dj_ZF, any Return False before the commit leaves this flag True, so the
            ' Finally rolls back the transaction.
            Dj_Sh_BC_Flag = True

            '如果单据状态为审核，则需要处理单据库存，将原单据减少的库存添加回来
            If Sou_Dj_Sh_Flag = True Then
                If Dj_Do(Djbh) = False Then
                    Return False
                End If
            End If


            '写入已作废标压
            If Ywdj_Set_State(Djbh, "转仓单", "作废", False) = False Then
                Return False
            End If

            '写入操作历史记录
            If Dj_Operation_History_Add("转仓单", Djbh, "撤消作废", "") = False Then
                Return False
            End If


            ' The flag is always True at this point, so the commit always runs here and clearing
            ' the flag afterwards keeps the Finally from rolling back.
            If Dj_Sh_BC_Flag Then Mdl_数据库相关.CNmain.Commit()
            Dj_Sh_BC_Flag = False

            Return True
        Catch ex As Exception
            If Dj_Sh_BC_Flag Then Mdl_数据库相关.CNmain.Rollback()

            MessageBox.Show("单据撤消作废操作失败！" + vbCrLf + ex.Message)
            Return False
        Finally
            If Dj_Sh_BC_Flag Then Mdl_数据库相关.CNmain.Rollback()
            If Not IsNothing(Rd) Then Rd.Close()
        End Try
    End Function

End Class
