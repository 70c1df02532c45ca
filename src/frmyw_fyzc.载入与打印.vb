' Loads a saved expense-payment voucher (business type 费用支出) from the 收入费用 header table and the
' 收入费用明细 detail table into the form, prints it through FastReport, checks amount edits in the
' grid, and validates the form before saving. Load_Dj fills the controls and the grid's bound
' DataTable, then pads the table with blank rows up to Row_Num. Prn_Dj removes trailing blank
' rows, builds a three-table DataSet for the report, and pads the grid again afterwards. The grid
' columns 序号, 费用类别, 金额 and 摘要 are shared by loading, printing, cell validation and Check_Save, and
' the form-level Dt, SqlStr and voucher flags carry state between them.
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyVal
Imports lanrinia.ywdj_pic
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports FastReport


Partial Public Class frmyw_fyzc
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 将单据的信息加载到Dgv
    ''' </summary>
    ''' <param name="Djbh"></param>
    ''' <returns></returns>
    Public Function Load_Dj(Djbh As String) As Boolean

        ' Nothing is turned into an empty string so a single check covers both, and an empty
        ' number returns False before the form or the database is touched.
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then
            Return False
        End If

        '初始化表格
        If DGV.DataSource Is Nothing Then
            ' The code below takes Dt from DGV.DataSource and adds rows to it, so the grid needs a
            ' bound table first; Dgv_init(0) runs only when there is none yet.
            Call Dgv_init(0)
        End If

        Dim dr As OleDb.OleDbDataReader = Nothing
        ' i counts detail rows starting from -1, so the first detail row gets 序号 1, and after the
        ' loop i+2 is the next free serial number.
        Dim i As Integer = -1

        Try
            '读取收入费用主表信息
            Dt = DGV.DataSource
            SqlStr = "select 业务类型,单位类型,单位类型_单位编号,单据编号,日期,已审核,作废, 制单人,经手人,单据状态,合计金额,发票单号,单据备注,机器编号,结算方式,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,结款,收付款单号,发票类型,开票日期 "
            ' Doubling apostrophes keeps a quote in the voucher number from ending the SQL
            ' literal; the business type is fixed, so vouchers of other types with the same number
            ' are not matched.
            SqlStr += " from 收入费用 where 业务类型='" & "费用支出" & "' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            '关闭之前打开的DataReader
            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)
            ' A missing header shows a message and returns False; the Finally block still resets
            ' the cursor and closes the reader.
            If Not dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first header row in id order is read.
            dr.Read()

            Me.Sou_djbh = CStr(dr("单据编号"))

            Txtdjbh.Text = Sou_djbh
            DTPrq.Value = dr("日期")
            cmbjsr.SetGh(OC_DbFiledVal_Ret_StrVal(dr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(dr("单据备注"))
            cmbjsfs.Text = dr("结算方式").ToString

            ' Both unit selectors and all three unit-type options are reset first, so no value is
            ' left over from a previously loaded voucher. A unit type outside the three cases
            ' leaves both panels and all three options hidden.
            Uc_kh1.SetBh("")
            Uc_Gys1.SetBh("")
            Optdwtype_kh.Visible = False
            Optdwtype_gys.Visible = False
            Optdwtype_gs.Visible = False

            Pankh.Visible = False
            Pangys.Visible = False
            Select Case dr("单位类型")
                Case "客户"
                    Pankh.Visible = True
                    Optdwtype_kh.Visible = True
                    Uc_kh1.SetBh(dr("单位类型_单位编号"))
                    Optdwtype_kh.Checked = True
                Case "供应商"
                    Pangys.Visible = True
                    Optdwtype_gys.Visible = True
                    Uc_Gys1.SetBh(dr("单位类型_单位编号"))
                    Optdwtype_gys.Checked = True
                Case "公司"
                    Optdwtype_gs.Visible = True
                    Optdwtype_gs.Checked = True

            End Select

            ' The Sou_ flags keep the audit and void state as loaded, while the Dj_ flags are the
            ' working copies that the rest of the form reads.
            Sou_Dj_Sh_Flag = dr("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = dr("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag


            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(dr("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(dr("推送备注"))

            ' The status, receipt and audit panels are shown only for audited vouchers, and the
            ' void panel only when the voucher is both audited and voided.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(dr("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(dr("推送接收日期"))
                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(dr("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(dr("审核人"))
                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(dr("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(dr("作废日期"))
                End If


                ' Only text that parses as a date is reformatted with OC_format_Date; an empty or
                ' non-date value is left as read.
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
            ' The total is shown with the LOA_Str_dj_xsd format string, the same one the cell
            ' validation uses for its recomputed total.
            txthjje.Text = OC_DbFiledVal_Ret_DecimalVal(dr("合计金额")).ToString(LOA_Str_dj_xsd)
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(dr("单据状态"))
            txtfp_code.Text = OC_DbFiledVal_Ret_StrVal(dr("发票单号"))
            chkdk_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(dr("结款"))
            txtsfkd_djbh.Text = OC_DbFiledVal_Ret_StrVal(dr("收付款单号"))
            cmbfp_lx.Text = OC_DbFiledVal_Ret_StrVal(dr("发票类型"))
            txtfp_rq.Text = OC_DbFiledVal_Ret_StrVal(dr("开票日期"))

            '读取收入费用的明细
            SqlStr = "select 业务类型,单据编号,类别,摘要,金额 "
            SqlStr += " from 收入费用明细 where 业务类型='" & "费用支出" & "' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            '关闭之前打开的DataReader
            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)
            ' A voucher with a header but no detail rows is reported like a missing one, and the
            ' header fields filled above stay on the form.
            If Not dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Rows from any earlier voucher are cleared before the detail rows are added.
            Dt.Rows.Clear()

            Do While dr.Read
                i += 1
                Dim dnewrow As DataRow
                dnewrow = Dt.NewRow()

                dnewrow("序号") = i + 1
                dnewrow("费用类别") = dr("类别")
                dnewrow("金额") = dr("金额")
                dnewrow("摘要") = dr("摘要")

                Dt.Rows.Add(dnewrow)
            Loop

            ' Pads the table with blank rows. For example, with 3 detail rows i ends at 2, so the
            ' loop starts at 4; with Row_Num 10 it adds rows 4 to 10. If there are more detail
            ' rows than Row_Num, nothing is added.
            For i = i + 2 To Row_Num
                Dim dnewrow As DataRow
                dnewrow = Dt.NewRow()

                dnewrow("序号") = i
                dnewrow("费用类别") = ""
                dnewrow("金额") = 0.ToString(LOA_Str_dj_xsd)
                dnewrow("摘要") = ""

                Dt.Rows.Add(dnewrow)
            Next

            DGV.DataSource = Dt
            Btncls.Visible = False

            '加载单据图片
            load_ywdj_pic("费用支出", Djbh, UC_ywdj_pic_list1)
            '设置单单号
            ywdj_pic.set_djbh(Txtdjbh.Text, UC_ywdj_pic_list1)

            lbdispic_text()

            ' A voided voucher is locked after everything is shown.
            If Dj_ZF_Flag Then
                Lock_All()
            End If

            Return True
        Catch ex As Exception
            MsgBox("读取单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            ' Runs on every exit path, including the early returns, so the cursor is reset and the
            ' reader closed.
            Me.Cursor = Cursors.Default
            If Not IsNothing(dr) Then dr.Close()
        End Try

    End Function

    ''' <summary>
    ''' 打印单据
    ''' </summary>
    ''' <param name="_PrinterName"></param>
    ''' <param name="_Edit_Flag"></param>
    ''' <param name="_FrxFilename"></param>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        ' Clearing the current cell ends any edit in progress before the grid's rows are read and
        ' trimmed.
        DGV.CurrentCell = Nothing
        Dim myds As New DataSet
        Dim frmprn As frmprndj = Nothing
        Dim myfastrp As Report = Nothing
        Try
            frmprn = New frmprndj(DGV, LOC_Str_PrnFile_Fyzc, "费用支出")

            ' The print dialog appears only when neither design mode nor a printer name is
            ' requested. Otherwise it is disposed at once, and frmprn is read later only on the
            ' branch where the dialog was shown.
            If Not _Edit_Flag And _PrinterName = "" Then
                frmprn.chkpic.Visible = False
                If (frmprn.ShowDialog() <> Windows.Forms.DialogResult.OK) Then
                    Exit Sub
                End If
            Else
                frmprn.Dispose()
                frmprn = Nothing
            End If

            ' The three tables are registered with the report under these names: company
            ' information, the voucher header as single columns, and the detail lines.
            Dim dt_gsxx As New DataTable
            dt_gsxx.TableName = "公司信息"
            Dim dt_dj As New DataTable
            dt_dj.TableName = "单据汇总"
            Dim dt_mx As New DataTable
            dt_mx.TableName = "明细记录"

            myds.Tables.Add(dt_gsxx)
            myds.Tables.Add(dt_dj)
            myds.Tables.Add(dt_mx)

            Prn_Fill_Gsxx(dt_gsxx)
            Dt_Add_ColAndVal_Str(dt_dj, "单据编号", Txtdjbh.Text)

            Dim djdwtype, djdwid, djdwname As String
            djdwtype = "" : djdwid = "" : djdwname = ""
            ' The options are checked in this order, so if several were checked the customer would
            ' win; with none checked, all three values stay empty.
            If Optdwtype_gs.Checked Then
                djdwtype = "公司" : djdwid = "" : djdwname = ""
            End If
            If Optdwtype_gys.Checked Then
                djdwtype = "供应商" : djdwid = Uc_Gys1.GetBh() : djdwname = Uc_Gys1.Getmc()
            End If
            If Optdwtype_kh.Checked Then
                djdwtype = "客户" : djdwid = Uc_kh1.GetBh() : djdwname = Uc_kh1.Getmc()
            End If

            Dt_Add_ColAndVal_Str(dt_dj, "单位类型", djdwtype)
            Dt_Add_ColAndVal_Str(dt_dj, "单位编号", djdwid)
            Dt_Add_ColAndVal_Str(dt_dj, "单位名称", djdwname)
            Dt_Add_ColAndVal_Str(dt_dj, "制单工号", txtgh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单姓名", OC_Get_Ygname_From_Gh(txtgh.Text))
            Dt_Add_ColAndVal_Str(dt_dj, "经手人", cmbjsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人姓名", cmbjsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人部门", cmbjsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_dj, "制单日期", DTPrq.Value.ToString(OC_format_Date))

            Dt_Add_ColAndVal_Str(dt_dj, "发票单号", txtfp_code.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "结款", IIf(chkdk_flag.Checked, "已结款", "未结款"))
            Dt_Add_ColAndVal_Str(dt_dj, "收付款单号", txtsfkd_djbh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "发票类型", cmbfp_lx.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "开票日期", txtfp_rq.Text)

            Dt_Add_ColAndVal_Str(dt_dj, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "结算方式", cmbjsfs.Text)
            ' The total is re-parsed from the text box and formatted with the print format; the
            ' uppercase amount is produced by RMB_DX from the same number.
            Dt_Add_ColAndVal_Str(dt_dj, "合计金额", OC_DbFiledVal_Ret_DecimalVal(txthjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "合计金额大写", RMB_DX(OC_DbFiledVal_Ret_DecimalVal(txthjje.Text)))
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)

            Dim dgvr As Integer
            ' Walks up from the last row, removing rows with an empty 费用类别 until the first filled
            ' one. Row 0 is never removed, and blank rows between filled rows stay. This changes
            ' the grid's bound table, which is why it is padded again below.
            For dgvr = DGV.Rows.Count - 1 To 1 Step -1
                If DGV.Rows(dgvr).Cells("费用类别").Value.ToString = "" Then
                    DGV.Rows.RemoveAt(dgvr)
                Else
                    Exit For
                End If
            Next

            Prn_Fill_Dgv_To_DataTable(dt_mx, DGV, LOC_Int_Prn_Emp_Row <> 0, "费用类别")

            myfastrp = New Report
            myfastrp.RegisterData(myds)
            myfastrp.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                ' In design mode the given template is opened in the FastReport designer instead
                ' of being printed.
                myfastrp.Load(_FrxFilename)
                myfastrp.Design()
            Else
                ' The default template is loaded first. When the dialog was used, the template
                ' chosen there replaces it, together with the chosen printer, copy count and
                ' preview choice.
                myfastrp.Load(Windows.Forms.Application.StartupPath & "\" & LOC_Str_PrnFile_Fyzc)
                myfastrp.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    myfastrp.Load(Windows.Forms.Application.StartupPath & "\" & frmprn.cmbprnfilename.Text)
                    myfastrp.PrintSettings.Printer = frmprn.CmbPrinter.Text
                    myfastrp.PrintSettings.Copies = frmprn.NUDcopierNum.Value
                    If frmprn.Pre_Flag Then
                        myfastrp.Show(True)
                    Else
                        myfastrp.Print()
                    End If
                Else
                    myfastrp.PrintSettings.Printer = _PrinterName
                    myfastrp.Print()
                End If

            End If

            ' Pads the bound table back to Row_Num rows. For example, if 3 rows are left after
            ' trimming and Row_Num is 10, rows with 序号 4 to 10 are added with a numeric 0 amount.
            Dt = New DataTable
            Dt = DGV.DataSource
            Dim nDt As Integer = Dt.Rows.Count
            For i As Integer = nDt To Row_Num - 1
                Dim dnewrow As DataRow

                dnewrow = Dt.NewRow()

                dnewrow("序号") = i + 1
                dnewrow("费用类别") = ""
                dnewrow("金额") = 0
                dnewrow("摘要") = ""

                Dt.Rows.Add(dnewrow)
            Next
            DGV.DataSource = Dt


        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' The report and the dialog are disposed on every path, including early exit after the
            ' dialog is cancelled.
            If myfastrp IsNot Nothing Then myfastrp.Dispose()
            If frmprn IsNot Nothing Then frmprn.Dispose()
        End Try

    End Sub

    Private Sub DGV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        Dim i As Integer
        ' A read-only grid is neither validated nor re-totalled.
        If DGV.ReadOnly Then

        Else
            Dim colmanstr As String
            colmanstr = DGV.Columns(e.ColumnIndex).Name.ToString()
            Select Case colmanstr
                Case "金额"
                    Try
                        Dim dblval As Decimal = 0

                        ' An empty amount counts as zero, and non-numeric text cancels the edit so
                        ' the cell keeps focus.
                        If e.FormattedValue.ToString() = "" Then
                            dblval = 0
                        Else
                            If Not IsNumeric(e.FormattedValue.ToString()) Then
                                e.Cancel = True
                                MsgBox("要求录入数字！", MsgBoxStyle.Information)
                                Exit Sub
                            End If
                            dblval = CType(e.FormattedValue.ToString(), Decimal)
                        End If

                        ' Only an upper bound, OC_Max_Val, is enforced; negative amounts pass.
                        If dblval > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            e.Cancel = True
                            Exit Sub
                        End If

                        ' An amount typed into a row with no expense category is forced to 0.
                        If DGV.Rows(e.RowIndex).Cells("费用类别").Value.ToString = "" Then
                            DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                        Else
                            DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dblval
                        End If
                    Catch ex As Exception
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                    End Try
            End Select
            ' The total is recomputed after validation of any cell. Rows without a category are
            ' zeroed and skipped: for rows (办公, 12.5), ("", 3) and (运费, 7), the total is 19.5 and
            ' the second row's amount becomes 0.
            Dim hjje As Decimal = 0
            For i = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("费用类别").Value.ToString <> "" Then
                    hjje += OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("金额").Value)
                Else
                    DGV.Rows(i).Cells("金额").Value = 0
                End If
            Next

            '对小数位数的限制做一个总的控制
            txthjje.Text = hjje.ToString(LOA_Str_dj_xsd)
        End If


    End Sub

    Private Sub Btncls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btncls.Click
        Clear_val(True)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Prn_Dj()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' Disabling the button blocks a second click while saving; the Finally block
            ' re-enables it whatever the outcome.
            If Not BtnSave.Enabled Then Exit Sub
            BtnSave.Enabled = False

            ' A non-empty string returned by Save_dj is taken as success, and the form is then
            ' cleared with Clear_val(False).
            Dim rr As String = Save_dj()
            If rr <> "" Then
                BtnSave.Enabled = True
                Clear_val(False)
            End If

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The employee picker opens with the current handler's code, and its result is written
        ' back.
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check after showing its message and, where useful, moving
    ''' focus to the offending control.
    ''' </summary>
    Private Function Check_Save() As Boolean
        '检测员工工号，客户编号，供应商是否存在
        If Not Check_Gh_Exist(cmbjsr.GetGh) Then
            MessageBox.Show("经手人工号不存在，请检查！")
            Return False
        End If

        Dim flag As Boolean = False
        For Each r As DataGridViewRow In DGV.Rows
            ' A row with a non-zero amount but no category is rejected by its serial number, and
            ' at least one non-zero amount is needed before saving.
            If r.Cells("金额").Value <> 0 And Convert.ToString(r.Cells("费用类别").Value) = "" Then
                MessageBox.Show("第 " & r.Cells("序号").Value.ToString & " 行的类别没有录入！")
                Return False
            Else
                If r.Cells("金额").Value <> 0 Then flag = True
            End If
        Next
        If Not flag Then
            MsgBox("您还没有录入费用项目，不能保存！")
            Return False
        End If

        If cmbjsfs.Text = "" Then
            MessageBox.Show("您还没有选择结算方式！")
            cmbjsfs.Focus()
            Return False
        End If

        ' Unit existence is checked only for the selected type; the company option needs no
        ' lookup.
        If Optdwtype_kh.Checked Then
            If Not Uc_kh1.Check_kh_Exist() Then
                MessageBox.Show("选择的客户不存在，请重新选择！")
                Uc_kh1.Focus()
                Return False
            End If
        End If

        If Optdwtype_gys.Checked Then
            If Not Uc_Gys1.Check_gys_Exist() Then
                MessageBox.Show("选择的供应商不存在，请重新选择！")
                Uc_Gys1.Focus()
                Return False
            End If
        End If


        Return True
    End Function

End Class
