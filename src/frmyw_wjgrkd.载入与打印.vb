' Loads a saved document of business type 外加工入库单 from the 业务单据 header table and the 业务单据明细 detail
' table into the form's controls and grid, prints it through FastReport, validates and saves it,
' and voids it inside a transaction. Load_Dj sets the header fields and the audit, void and return
' flags before it fills the grid, because the row loading and the expiry-date recalculation depend
' on those flags. Prn_Dj builds its report data from the form controls and grid, not from the
' database, so unsaved edits are printed. Dj_ZF works through the shared CNmain connection: it
' runs the state checks first, then opens a transaction that reverses an audited document, marks
' it void and records history.
Imports System.Data
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports FastReport
Imports lanrinia.Fastreport_Prn
Imports lanrinia.ywdj_pic.ywdj_pic
Partial Public Class frmyw_wjgrkd
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False at once for a Nothing or empty number. Otherwise it fills the header controls
    ''' from the first header row, then the grid from the detail rows. Any exception shows a message
    ''' and returns False.
    ''' </summary>
    Public Function Load_Dj(Djbh As String) As Boolean
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then
            Load_Dj = False
            Exit Function
        End If
        ' Grid columns must exist before cells are addressed by name below, so the grid is
        ' initialised only when nothing is bound yet.
        If DGV.DataSource Is Nothing Then
            Me.Dgv_init()
        End If
        Dim mydbread As OleDbDataReader = Nothing
        ' Grid row index for the detail loop. Starting at -1 makes the first detail record land at
        ' row 0.
        Dim i As Integer = -1

        Try
            ' Apostrophes are doubled so the number stays inside the SQL literal; for example, A'1
            ' becomes 'A''1'. Only the first matching row by id is read.
            Me.SqlStr = "select 仓库,退货,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计金额,合计成本金额,生产状态,经手人,制单人,单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='外加工入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(mydbread) Then mydbread.Close()
            CNmain.RunSql(Me.SqlStr, mydbread)
            ' On a missing document the Finally block still closes the reader and recomputes
            ' totals before False is returned.
            If Not mydbread.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Load_Dj = False
                Exit Function
            End If
            mydbread.Read()

            ' Sou_djbh keeps the number as loaded, separate from the editable text box.
            Me.Sou_djbh = mydbread("单据编号")
            Me.TxtDjbh.Text = Me.Sou_djbh
            Uc_Gys1.SetBh(mydbread("单位编号").ToString)
            DTPrq.Value = mydbread("日期")


            Me.cmbck.Text = mydbread("仓库")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(mydbread("经手人")))
            Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据备注"))
            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("制单人"))
            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(mydbread("单据状态"))

            Me.txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(mydbread("生产任务单_单据编号"))

            Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计数量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计重量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)
            Me.lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(mydbread("合计成本金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)

            ' Each Sou_ flag keeps the state read from the database, and its Dj_ counterpart is
            ' the working value. Both start equal here.
            Sou_Dj_Sh_Flag = mydbread("已审核")

            Dj_Sh_Flag = Sou_Dj_Sh_Flag

            Sou_Dj_ZF_Flag = mydbread("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            Sou_Dj_TH_Flag = mydbread("退货")
            Dj_TH_Flag = Sou_Dj_TH_Flag

            Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送给业务"))
            Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送备注"))
            '显示推送状态
            If Dj_Sh_Flag Then
                '已推送
                Pansendstate.Visible = True
                ' The push, audit and void panels are filled only for audited documents. Void
                ' details are shown only when the document is both audited and void.
                Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("推送接收日期"))
                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(mydbread("审核人"))
                If Dj_ZF_Flag Then
                    Panzf.Visible = True

                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(mydbread("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(mydbread("作废日期"))
                End If

                ' A date label is reformatted only when its stored text parses as a date. Anything
                ' else stays as returned by the helper.
                If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(Mdl_全局变量.OC_format_Date)
                If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(Mdl_全局变量.OC_format_Date)
                If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(Mdl_全局变量.OC_format_Date)
                If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(Mdl_全局变量.OC_format_Date)
            End If
            ' Prepares the grid for this document before the detail rows are added; a False result
            ' aborts the load. The fifth argument is True only for unaudited documents.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("外加工入库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                Load_Dj = False
                Exit Function
            End If

            ' 单价 is aliased to 加工单价 so the reader column matches the grid column of that name.
            SqlStr = "select 结款,单据编号,产品编号,数量,单价 as 加工单价,折扣,税率,金额,单品重量,成本单价,备注,批次,生产日期,到期日期  " &
                     " from 业务单据明细 where 业务类型='外加工入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(mydbread) Then mydbread.Close()
            CNmain.RunSql(Me.SqlStr, mydbread)
            While mydbread.Read
                i = i + 1
                ' Add_row creates row i for the product and supplier; its cells are then
                ' overwritten with the stored detail values.
                Me.DGV.YwDjTable.Add_row(DGV, mydbread("产品编号"), i, "外加工入库单", Uc_Gys1.GetBh())
                DGV.Rows(i).Cells("数量").Value = mydbread("数量")
                DGV.Rows(i).Cells("加工单价").Value = mydbread("加工单价")
                DGV.Rows(i).Cells("折扣").Value = mydbread("折扣")
                DGV.Rows(i).Cells("税率").Value = mydbread("税率")
                DGV.Rows(i).Cells("备注").Value = mydbread("备注")
                DGV.Rows(i).Cells("批次").Value = mydbread("批次")
                DGV.Rows(i).Cells("单品重量").Value = mydbread("单品重量")
                DGV.Rows(i).Cells("成本单价").Value = mydbread("成本单价")
                DGV.Rows(i).Cells("结款").Value = OC_DbFiledVal_Ret_BooleanVal(mydbread("结款"))
                ' Row values are recomputed only after quantity, price, discount, tax, weight and
                ' cost are in place. The two dates are set afterwards.
                Re_Cmp_RowVal(i, "数量")
                DGV.Rows(i).Cells("生产日期").Value = mydbread("生产日期")
                DGV.Rows(i).Cells("到期日期").Value = mydbread("到期日期")

                ' Expiry dates are recalculated only for unaudited documents; audited ones keep
                ' their stored dates.
                If Dj_Sh_Flag = False Then
                    DGV.YwDjTable.cmp_dqrq(DGV, i)
                End If
            End While
            load_ywdj_pic("外加工入库单", Djbh, UC_ywdj_pic_list1)
            set_djbh(Me.TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' Void documents are locked only after every control and row has been filled.
            If Dj_ZF_Flag Then Lock_All()
            ' If the grid has no row 0, the exception is caught and the load reports failure.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Load_Dj = True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Load_Dj = False
        Finally
            If Not IsNothing(mydbread) Then mydbread.Close()
            ' Totals are recomputed on every exit path, including early returns and failures.
            Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Both branches make the same call with default arguments, so the dialog-driven print path
    ''' runs in either state.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If

    End Sub

    ''' <summary>
    ''' Runs in one of three modes. With no printer and no edit flag, a dialog chooses the template,
    ''' printer, copies and preview. With a printer name, the default template prints directly to
    ''' that printer. With the edit flag, the designer opens on _FrxFilename.
    ''' </summary>
    Sub Prn_Dj(Optional _PrinterName As String = "",
               Optional _Edit_Flag As Boolean = False,
               Optional ByVal _FrxFilename As String = "")
        Dim prndlg As frmprndj = Nothing
        Dim report1 As FastReport.Report = Nothing
        Dim Dst As DataSet
        Dim Dt_DjHz As DataTable
        Dim Dt_Gsxx As DataTable
        Dim dt_gysxx As DataTable
        Dim dt_dj_Detail As DataTable
        Try

            prndlg = New frmprndj(DGV, Mdl_全局变量.LOC_Str_PrnFile_Wjgrkd, "外加工入库单")

            ' Cancelling the dialog exits before any data is built, and Finally disposes the
            ' dialog. In the other modes the dialog is disposed at once because it is not used.
            If _Edit_Flag = False And _PrinterName = "" Then
                If prndlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                If prndlg.chkpic.Checked Then
                    ' Picture paths are written into the grid only when that option is checked.
                    ' This happens before the grid is copied into the detail table.
                    cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                prndlg.Dispose()
                prndlg = Nothing
            End If

            ' The report templates bind to these table names. dt_gysxx holds the table named 公司信息
            ' (filled by Prn_Fill_Gsxx), and Dt_Gsxx holds 供应商信息 (filled from the supplier in
            ' Uc_Gys1).
            Dst = New DataSet
            dt_gysxx = New DataTable
            dt_gysxx.TableName = "公司信息"
            Dst.Tables.Add(dt_gysxx)
            Dt_Gsxx = New DataTable
            Dt_Gsxx.TableName = "供应商信息"
            Dst.Tables.Add(Dt_Gsxx)
            Dt_DjHz = New DataTable
            Dt_DjHz.TableName = "单据汇总"
            Dst.Tables.Add(Dt_DjHz)
            dt_dj_Detail = New DataTable
            dt_dj_Detail.TableName = "明细记录"
            Dst.Tables.Add(dt_dj_Detail)

            Prn_Fill_Gsxx(dt_gysxx)
            Prn_Fill_Gysxx(Dt_Gsxx, Uc_Gys1.GetBh)

            Dt_Add_ColAndVal_Str(Dt_DjHz, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))

            Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "单据状态", cmbDj_State.Text)
            ' Boolean flags become text columns, which are empty when the flag is False.
            Dt_Add_ColAndVal_Str(Dt_DjHz, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))

            Dt_Add_ColAndVal_Str(Dt_DjHz, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))

            Dt_Add_ColAndVal_Str(Dt_DjHz, "制单日期", DTPrq.Value.ToString(Mdl_全局变量.OC_format_Date))
            Dt_Add_ColAndVal_Str(Dt_DjHz, "仓库", Me.cmbck.Text)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "生产任务单号", txtscrwdh.Text)

            Dt_Add_ColAndVal_Str(Dt_DjHz, "数量合计", Me.LBhjsl.Text)
            Dt_Add_ColAndVal_Str(Dt_DjHz, "数量合计2", DGV_SL2_hj(DGV).ToString(Mdl_全局变量.OC_format_Num))

            ' The amount total is parsed back from its label and reformatted with the print
            ' decimal format. The other totals are passed exactly as displayed.
            Dt_Add_ColAndVal_Str(Dt_DjHz, "金额合计", OC_DbFiledVal_Ret_DecimalVal(Me.lbhjje.Text).ToString(Mdl_全局变量.LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(Dt_DjHz, "重量合计", Me.lbhjzl.Text)

            ' Copies the grid rows into 明细记录, keyed on the 产品编号 column.
            Prn_Fill_Dgv_To_DataTable(dt_dj_Detail, DGV, Mdl_全局变量.LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            report1 = New FastReport.Report
            report1.RegisterData(Dst)
            report1.PrintSettings.ShowDialog = False


            If _Edit_Flag Then
                report1.Load(_FrxFilename)
                report1.Design()
            Else
                ' The default template loads first. In dialog mode it is replaced by the chosen
                ' template; in direct-printer mode it is the one printed.
                report1.Load(Application.StartupPath & "\" & Mdl_全局变量.LOC_Str_PrnFile_Wjgrkd)

                report1.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    report1.Load(Application.StartupPath & "\" & prndlg.cmbprnfilename.Text)
                    report1.PrintSettings.Printer = prndlg.CmbPrinter.Text
                    report1.PrintSettings.Copies = prndlg.NUDcopierNum.Value

                    If prndlg.Pre_Flag Then
                        report1.Show(True)
                    Else
                        report1.Print()
                    End If
                Else
                    report1.PrintSettings.Printer = _PrinterName
                    report1.Print()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Finally disposes the report and dialog on every path, including cancel and error.
            If prndlg IsNot Nothing Then prndlg.Dispose()
            If report1 IsNot Nothing Then report1.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is disabled during the save to block re-entry and is re-enabled in Finally, even
    ''' when validation fails. The form is cleared only when Save_dj returns a non-empty string.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        Try

            If Not BtnSave.Enabled Then Exit Sub
            BtnSave.Enabled = False

            If Not Check_Save() Then Exit Sub
            If Save_dj() <> "" Then
                Me.Clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        Me.CmbJsr.SetGh(Select_gh(Me.CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in order; the first failure shows its message and returns False. An exception
    ''' also ends in False.
    ''' </summary>
    Private Function Check_Save() As Boolean


        Try

            If Not Uc_Gys1.Check_gys_Exist() Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If
            If Me.TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If


            If Check_Gh_Exist(Me.CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            If Check_DGV_Re_Record("外加工入库单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim DGV_ValidFlag As Boolean = False
            ' Rows with an empty product code are skipped. Every other row needs a numeric
            ' quantity above 0; non-numeric text counts as 0 and fails, and a Nothing value throws
            ' into the Catch. At least one filled row is required.
            For Each ROW As DataGridViewRow In DGV.Rows
                Dim Djbh As String = Convert.ToString(ROW.Cells("产品编号").Value)
                Dim NumVal As Decimal = 0
                If Djbh = "" Then
                    Continue For
                Else
                    If IsNumeric(ROW.Cells("数量").Value.ToString) Then NumVal = CDec(ROW.Cells("数量").Value.ToString)
                    If NumVal <= 0 Then
                        MessageBox.Show("第 " & (ROW.Index + 1.ToString) & " 行的产品的数量要求大于0！")
                        Return False
                    End If
                    DGV_ValidFlag = True
                End If

            Next
            If DGV_ValidFlag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If

            ' The warehouse text must match an entry in the warehouse combo.
            If Check_CMB_samp_strval(Me.cmbck, cmbck.Text) = False Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
        End Try
        Return False

    End Function
    ''' <summary>
    ''' Refuses documents that are already void or already settled, checking both before any
    ''' transaction starts.
    ''' </summary>
    Public Function Dj_ZF(Djbh As String) As Boolean
        Dim mydbread As OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False
        Try
            Dim old_flag As Boolean
            old_flag = Ywdj_Read_State(Djbh, "外加工入库单", "作废")
            If old_flag Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Dj_ZF = False
                Exit Function
            End If
            ' A settled document can only have its settlement removed elsewhere, so voiding stops
            ' here without opening a transaction.
            If Ywdj_Check_Alread_Dk_Flag("外加工入库单", Djbh) Then
                MessageBox.Show("单据已结款，不可以作废！" & vbCrLf & vbCrLf &
                                "您可以使用【付款单】取消结款!")
                Return False
            End If
            Dim Shflag As Boolean = Ywdj_Read_State(Djbh, "外加工入库单", "已审核")
            '开始操作
            CNmain.BeginTransaction()
            Trans_Flag = True
            ' Dj_UnDo runs only for audited documents, with the reason 作废单据, inside the same
            ' transaction as the void flag and the history record.
            If Shflag Then
                If Dj_UnDo(Djbh, "作废单据") = False Then
                    Return False
                End If
            End If

            If Ywdj_Set_State(Djbh, "外加工入库单", "作废", True) = False Then
                Return False
            End If
            If Dj_Operation_History_Add("外加工入库单", Djbh, "作废单据", "") = False Then
                Return False
            End If
            CNmain.Commit()
            ' Clearing the flag after Commit keeps Finally from rolling back the committed work.
            Trans_Flag = False
            Return True
        Catch ex As Exception
            If Trans_Flag Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Dj_ZF = False
        Finally
            ' Every Return False taken after BeginTransaction leaves Trans_Flag True, so the
            ' transaction is rolled back here.
            If Trans_Flag Then
                CNmain.Rollback()
            End If
            If Not IsNothing(mydbread) Then mydbread.Close()
        End Try
    End Function

End Class
