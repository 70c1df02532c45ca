' Loads, prints, validates, saves, approves, un-approves, voids and un-voids 其它收入 documents, whose
' header is in 收入费用 and whose lines are in 收入费用明细. Load_Dj fills the controls and a grid padded to
' Row_Num rows, and records the loaded number and flags in Sou_djbh, Sou_Dj_Sh_Flag and
' Sou_Dj_ZF_Flag; Save_dj later uses these to tell a new document from an edit. Save_dj deletes
' the old version, voiding it first if it was approved, writes header and lines in one transaction
' and commits; approval then runs in a second transaction through DJ_SH. Approval posts one ledger
' amount record through Dj_Do and JEB_Add, and un-approval or voiding removes it through Dj_UnDo
' and Jeb_Del.
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyVal
Imports lanrinia.ywdj_pic
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports FastReport
Imports lanrinia.MyDJ
Imports NPOI.OpenXmlFormats.Wordprocessing
Imports Newtonsoft.Json
Imports LitJson

''' <summary>
''' 其它收入: loading, printing, saving and posting a document, built as its twin 其它收入 (frmyw_qtsr) is,
''' with income posted to the ledger in the other direction.
''' </summary>
Partial Public Class frmyw_qtsr
    ''' <summary>
    ''' 将单据的信息加载到Dgv
    ''' </summary>
    ''' <param name="Djbh"></param>
    ''' <returns></returns>
    Public Function Load_Dj(Djbh As String) As Boolean

        ' A Nothing or empty number returns False with no message and without touching the grid.
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then
            Return False
        End If

        '初始化表格
        If DGV.DataSource Is Nothing Then
            ' The grid is built only once; later loads reuse the DataTable already bound to it,
            ' which Dt takes below.
            Call Dgv_init(0)
        End If

        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim i As Integer = -1

        Try
            '读取收入费用主表信息
            Dt = DGV.DataSource
            SqlStr = "select 业务类型,单位类型,单位类型_单位编号,单据编号,日期,已审核,作废, 制单人,经手人,单据状态,合计金额,发票单号,单据备注,机器编号,结算方式,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,结款,收付款单号,发票类型,开票日期 "
            ' Single quotes in the number are doubled before it goes into the literal, so AB'1 is
            ' matched as 'AB''1'.
            SqlStr += " from 收入费用 where 业务类型='" & "其它收入" & "' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            '关闭之前打开的DataReader
            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)
            ' No header row means the document can't be loaded. The grid keeps its previous rows,
            ' because they are cleared only after both queries succeed.
            If Not dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first header row is used.
            dr.Read()

            ' A non-empty Sou_djbh makes Save_dj treat the next save as an edit of this document
            ' rather than a new one.
            Me.Sou_djbh = CStr(dr("单据编号"))

            Txtdjbh.Text = Sou_djbh
            DTPrq.Value = dr("日期")
            cmbjsr.SetGh(OC_DbFiledVal_Ret_StrVal(dr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(dr("单据备注"))
            cmbjsfs.Text = dr("结算方式").ToString

            ' Both party pickers are blanked and all three type buttons hidden, so only the stored
            ' party type's button is shown. A type other than the three listed leaves all of them
            ' hidden.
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

            ' The Sou_ flags keep the state as loaded, while Dj_Sh_Flag and Dj_ZF_Flag are working
            ' copies. Save_dj compares Sou_Dj_Sh_Flag with Dj_Sh_Flag to spot a first approval.
            Sou_Dj_Sh_Flag = dr("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = dr("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag


            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(dr("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(dr("推送备注"))

            ' Status, approval and void details are shown only for an approved document, and void
            ' details also need the void flag.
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


                ' Each date is reformatted with OC_format_Date only when its text parses as a
                ' date; other text is shown unchanged.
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
            txthjje.Text = OC_DbFiledVal_Ret_DecimalVal(dr("合计金额")).ToString(LOA_Str_dj_xsd)
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(dr("单据状态"))
            txtfp_code.Text = OC_DbFiledVal_Ret_StrVal(dr("发票单号"))
            chkdk_flag.Checked = OC_DbFiledVal_Ret_BooleanVal(dr("结款"))
            txtsfkd_djbh.Text = OC_DbFiledVal_Ret_StrVal(dr("收付款单号"))
            cmbfp_lx.Text = OC_DbFiledVal_Ret_StrVal(dr("发票类型"))
            txtfp_rq.Text = OC_DbFiledVal_Ret_StrVal(dr("开票日期"))

            '读取收入费用的明细
            SqlStr = "select 业务类型,单据编号,类别,摘要,金额 "
            SqlStr += " from 收入费用明细 where 业务类型='" & "其它收入" & "' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            '关闭之前打开的DataReader
            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)
            ' A header with no detail lines is treated as unreadable too.
            If Not dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            Dt.Rows.Clear()

            ' i starts at -1, so the first line gets 序号 1 and after n lines i equals n - 1.
            Do While dr.Read
                i += 1
                Dim dnewrow As DataRow
                dnewrow = Dt.NewRow()

                dnewrow("序号") = i + 1
                dnewrow("收入类别") = dr("类别")
                dnewrow("金额") = dr("金额")
                dnewrow("摘要") = dr("摘要")

                Dt.Rows.Add(dnewrow)
            Loop

            ' Pads with blank rows up to Row_Num and continues the numbering: with 3 lines and
            ' Row_Num = 10, i is 2, so rows 4 to 10 are added. When the document already has
            ' Row_Num lines or more, nothing is added.
            For i = i + 2 To Row_Num
                Dim dnewrow As DataRow
                dnewrow = Dt.NewRow()

                dnewrow("序号") = i
                dnewrow("收入类别") = ""
                dnewrow("金额") = 0.ToString(LOA_Str_dj_xsd)
                dnewrow("摘要") = ""

                Dt.Rows.Add(dnewrow)
            Next

            DGV.DataSource = Dt
            Btncls.Visible = False

            '加载单据图片
            load_ywdj_pic("其它收入", Djbh, UC_ywdj_pic_list1)
            '设置单单号
            ywdj_pic.set_djbh(Txtdjbh.Text, UC_ywdj_pic_list1)

            lbdispic_text()

            ' A void document is opened read-only through Lock_All.
            If Dj_ZF_Flag Then
                Lock_All()
            End If

            Return True
        Catch ex As Exception
            MsgBox("读取单据失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            ' Runs on every exit, including the early Return False paths, so an opened reader is
            ' closed and the cursor reset.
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
        ' Removing the current cell ends any edit in progress, so the grid's values are settled
        ' before they are copied.
        DGV.CurrentCell = Nothing
        Dim myds As New DataSet
        Dim frmprn As frmprndj = Nothing
        Dim myfastrp As Report = Nothing
        Try
            frmprn = New frmprndj(DGV, LOC_Str_PrnFile_Qtsr, "其它收入")

            ' With no printer and no design request, the print dialog chooses template, printer,
            ' copies and preview; cancelling it leaves the Sub, and Finally disposes the form.
            ' Otherwise the dialog isn't needed and is disposed at once.
            If Not _Edit_Flag And _PrinterName = "" Then
                frmprn.chkpic.Visible = False
                If (frmprn.ShowDialog() <> Windows.Forms.DialogResult.OK) Then
                    Exit Sub
                End If
            Else
                frmprn.Dispose()
                frmprn = Nothing
            End If

            ' The three table names are the data source names the report template refers to.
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
            ' The company party type carries no party number or name.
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
            Dt_Add_ColAndVal_Str(dt_dj, "合计金额", OC_DbFiledVal_Ret_DecimalVal(txthjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            ' The total is parsed back from the text box and written twice: formatted with
            ' LOC_Str_Prn_JE_Xsd, and in capital characters through RMB_DX.
            Dt_Add_ColAndVal_Str(dt_dj, "合计金额大写", RMB_DX(OC_DbFiledVal_Ret_DecimalVal(txthjje.Text)))
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)

            Dim dgvr As Integer
            ' Removes blank padding rows from the bottom up and stops at the first row with a
            ' category, so blank rows between filled ones are kept and row 0 is never removed.
            ' Because the grid is bound, this also removes the rows from its DataTable; they are
            ' put back after printing.
            For dgvr = DGV.Rows.Count - 1 To 1 Step -1
                If DGV.Rows(dgvr).Cells("收入类别").Value.ToString = "" Then
                    DGV.Rows.RemoveAt(dgvr)
                Else
                    Exit For
                End If
            Next

            Prn_Fill_Dgv_To_DataTable(dt_mx, DGV, LOC_Int_Prn_Emp_Row <> 0, "收入类别")

            myfastrp = New Report
            myfastrp.RegisterData(myds)
            myfastrp.PrintSettings.ShowDialog = False
            ' Design mode opens the given template in the FastReport designer instead of printing.
            If _Edit_Flag Then
                myfastrp.Load(_FrxFilename)
                myfastrp.Design()
            Else
                ' The default template is loaded first. When no printer was passed, the template
                ' picked in the dialog replaces it, and the dialog's printer and copy count are
                ' applied.
                myfastrp.Load(Windows.Forms.Application.StartupPath & "\" & LOC_Str_PrnFile_Qtsr)
                myfastrp.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    myfastrp.Load(Windows.Forms.Application.StartupPath & "\" & frmprn.cmbprnfilename.Text)
                    myfastrp.PrintSettings.Printer = frmprn.CmbPrinter.Text
                    myfastrp.PrintSettings.Copies = frmprn.NUDcopierNum.Value
                    ' Pre_Flag selects an on-screen preview instead of direct printing.
                    If frmprn.Pre_Flag Then
                        myfastrp.Show(True)
                    Else
                        myfastrp.Print()
                    End If
                Else
                    ' A named printer prints the default template straight away, with no dialog.
                    myfastrp.PrintSettings.Printer = _PrinterName
                    myfastrp.Print()
                End If

            End If

            ' Re-pads the grid to Row_Num rows after the trimming above: with 3 rows left and
            ' Row_Num = 10, rows numbered 4 to 10 are added.
            Dt = New DataTable
            Dt = DGV.DataSource
            Dim nDt As Integer = Dt.Rows.Count
            For i As Integer = nDt To Row_Num - 1
                Dim dnewrow As DataRow

                dnewrow = Dt.NewRow()

                dnewrow("序号") = i + 1
                dnewrow("收入类别") = ""
                dnewrow("金额") = 0
                dnewrow("摘要") = ""

                Dt.Rows.Add(dnewrow)
            Next
            DGV.DataSource = Dt


        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' The report and the print form are disposed on every exit, including the cancelled
            ' dialog.
            If myfastrp IsNot Nothing Then myfastrp.Dispose()
            If frmprn IsNot Nothing Then frmprn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Validates an amount cell, then recomputes the total on every cell validation while the grid
    ''' is editable. A blank amount counts as 0. Non-numeric text, or a value above OC_Max_Val,
    ''' cancels the edit and keeps the user in the cell.
    ''' </summary>
    Private Sub DGV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        Dim i As Integer
        If DGV.ReadOnly Then

        Else
            Dim colmanstr As String
            colmanstr = DGV.Columns(e.ColumnIndex).Name.ToString()
            Select Case colmanstr
                Case "金额"
                    Try
                        Dim dblval As Decimal = 0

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

                        If dblval > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            e.Cancel = True
                            Exit Sub
                        End If

                        ' An amount typed on a row without a category is stored as 0, so
                        ' uncategorised rows never add to the total.
                        If DGV.Rows(e.RowIndex).Cells("收入类别").Value.ToString = "" Then
                            DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                        Else
                            DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dblval
                        End If
                    Catch ex As Exception
                        e.Cancel = True
                        MsgBox("要求录入数字！", MsgBoxStyle.Information)
                    End Try
            End Select
            ' Sums the amounts of rows with a category and zeroes the others. Rows (租金, 100),
            ' (blank, 30) and (利息, 20) give a total of 120, and the blank row's amount becomes 0.
            Dim hjje As Decimal = 0
            For i = 0 To DGV.Rows.Count - 1
                If DGV.Rows(i).Cells("收入类别").Value.ToString <> "" Then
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
            ' The Enabled check keeps a second click from starting another save while one is
            ' running. A non-empty number from Save_dj means the save succeeded, and
            ' Clear_val(False) then resets the form. Finally re-enables the button in every case.
            If Not BtnSave.Enabled Then Exit Sub
            BtnSave.Enabled = False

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
        cmbjsr.SetGh(Select_gh(cmbjsr.GetGh))
    End Sub

    ''' <summary>
    ''' Returns False with a message at the first failed check. The handler's number must exist,
    ''' every row with a non-zero amount needs a category and at least one amount must be non-zero.
    ''' A settlement method must be chosen, and a chosen customer or supplier must exist; the
    ''' company party type needs no lookup.
    ''' </summary>
    Private Function Check_Save() As Boolean
        '检测员工工号，客户编号，供应商是否存在
        If Not Check_Gh_Exist(cmbjsr.GetGh) Then
            MessageBox.Show("经手人工号不存在，请检查！")
            Return False
        End If

        Dim flag As Boolean = False
        For Each r As DataGridViewRow In DGV.Rows
            ' Rows are checked in grid order, so the message names the first offending row by its
            ' 序号.
            If r.Cells("金额").Value <> 0 And Convert.ToString(r.Cells("收入类别").Value) = "" Then
                MessageBox.Show("第 " & r.Cells("序号").Value.ToString & " 行的类别没有录入！")
                Return False
            Else
                If r.Cells("金额").Value <> 0 Then flag = True
            End If
        Next
        If Not flag Then
            MsgBox("您还没有录入收入项目，不能保存！")
            Return False
        End If

        If cmbjsfs.Text = "" Then
            MessageBox.Show("您还没有选择结算方式！")
            cmbjsfs.Focus()
            Return False
        End If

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

    ''' <summary>
    ''' 作废单据
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Voiding refuses a document that is already void or already settled (结款). The
            ' approval state is read before the transaction opens. Ledger removal, the void flag
            ' and the history entry then commit together.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("其它收入", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以作废！" & vbCrLf & vbCrLf & "您可以使用【收、付款单】取消结款!")
                Return False
            End If
            Dim IsShState As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "已审核")

            CNmain.BeginTransaction()
            Isok = True
            ' Only an approved document has a ledger record to remove; an unapproved one is just
            ' flagged.
            If IsShState Then
                If Dj_UnDo(Djbh) = False Then Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "其它收入", "作废", True) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("其它收入", Djbh, "作废单据", "") = False Then Return False

            CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function

    ''' <summary>
    ''' Reads one 收入费用 header row by number and business type into the ByRef arguments and returns
    ''' True when it is found. When no row matches, it returns False and leaves the arguments
    ''' unchanged; a read error shows a message and returns False. Finally closes the reader in
    ''' every case.
    ''' </summary>
    Private Function Read_Dj_qtsr_qtsr(ByVal Djbh As String, ByVal Ywlx As String, ByRef Rq As Date, ByRef Djbz As String, ByRef Dwlx As String, ByRef Dwbh As String,
                                      ByRef SH_Flag As Boolean, ByRef ZF_Flag As Boolean, ByRef Hjje As Decimal,
                                      ByRef Jsfs As String, ByRef Jsr As String, ByRef Jqbh As String) As Boolean
        Read_Dj_qtsr_qtsr = False
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Try
            SqlStr = "select 结算方式,经手人,机器编号,单据备注,日期,单位类型_单位编号,单位类型,单据编号,合计金额,已审核,作废 from [收入费用] where [单据编号]='" & Replace(Djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
            If Not IsNothing(Rs) Then Rs.Close()
            CNmain.RunSql(SqlStr.ToString, Rs)
            If Rs.HasRows Then

                Rs.Read()
                Rq = Rs("日期")
                Jsfs = Rs("结算方式")
                Jsr = Rs("经手人")
                Jqbh = Rs("机器编号")
                Dwbh = Rs("单位类型_单位编号")
                Dwlx = Rs("单位类型")
                Djbz = Rs("单据备注")
                ' The total goes through OC_DbFiledVal_Ret_DecimalVal, while the other fields are
                ' assigned straight from the row.
                Hjje = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Rs("合计金额"))
                SH_Flag = Rs("已审核")
                ZF_Flag = Rs("作废")
                Read_Dj_qtsr_qtsr = True
            Else
                Read_Dj_qtsr_qtsr = False
            End If

        Catch ex As Exception
            MsgBox("读取单据记录出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not IsNothing(Rs) Then Rs.Close()

        End Try

    End Function

    ''' <summary>
    ''' Posts the document as one ledger amount record. It re-reads the header and copies date,
    ''' party, remark, settlement method, handler and machine number into a _DJStruct_Jeb. It then
    ''' signs the total by party type and adds the record with JEB_Add. Only the header total is
    ''' posted, not the individual lines.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String) As Boolean
        Try
            Dim djrq As Date
            Dim djbz As String = ""
            Dim Hjje As Decimal = 0
            Dim Dwtype As String = ""
            Dim Dwtype_Dwbh As String = ""
            Dim Zf_Flag As Boolean = False
            Dim SH_Flag As Boolean = False
            Dim Jsfs As String = ""
            Dim Jsr As String = ""
            Dim Jqbh As String = ""
            If Read_Dj_qtsr_qtsr(djbh, "其它收入", djrq, djbz, Dwtype, Dwtype_Dwbh, SH_Flag, Zf_Flag, Hjje, Jsfs, Jsr, Jqbh) = False Then Return False

            Dim Str_Jeb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Jeb

            Str_Jeb.Ywlx = "其它收入"
            Str_Jeb.Djbh = djbh
            Str_Jeb.Rq = djrq
            Str_Jeb.DwType = Dwtype
            Str_Jeb.DwType_Dwbh = Dwtype_Dwbh
            Str_Jeb.Bz = djbz

            Str_Jeb.Jsfs = Jsfs
            Str_Jeb.Jsr = Jsr
            Str_Jeb.Jqbh = Jqbh

            ' Income posts the other way round from an expense: negated for a customer, as is for a
            ' supplier or the company. Any other party type leaves Je at its default.
            Select Case Str_Jeb.DwType
                Case "客户"
                    ' A total of 500 posts Je = -500 for a customer, and 500 for a supplier or the
                    ' company.
                    Str_Jeb.Je = Hjje * -1
                Case "供应商"
                    Str_Jeb.Je = Hjje
                Case "公司"
                    Str_Jeb.Je = Hjje
            End Select

            If MyDJ.Mdl_金额_收款单_付款单.JEB_Add(Str_Jeb, True) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Removes the ledger record that Dj_Do posted. The header is read only for the party type and
    ''' number, which Jeb_Del needs together with the business type and document number.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String)
        Try
            Dim djrq As Date
            Dim djbz As String = ""
            Dim Hjje As Decimal = 0
            Dim Dwtype As String = ""
            Dim Dwtype_Dwbh As String = ""
            Dim Zf_Flag As Boolean = False
            Dim SH_Flag As Boolean = False

            Dim Jsfs As String = ""
            Dim Jsr As String = ""
            Dim Jqbh As String = ""
            If Read_Dj_qtsr_qtsr(djbh, "其它收入", djrq, djbz, Dwtype, Dwtype_Dwbh, SH_Flag, Zf_Flag, Hjje, Jsfs, Jsr, Jqbh) = False Then Return False

            If MyDJ.Mdl_金额_收款单_付款单.Jeb_Del("其它收入", djbh, Dwtype, Dwtype_Dwbh) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 撤消作废
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Un-voiding requires the void flag. If the document is also approved, its ledger
            ' record is posted again through Dj_Do before the void flag is cleared, so the ledger
            ' matches the approval state.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            Dim IsShState As Boolean = Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "已审核")

            CNmain.BeginTransaction()
            Isok = True
            If IsShState Then
                If Dj_Do(Djbh) = False Then Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "其它收入", "作废", False) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("其它收入", Djbh, "撤消作废", "") = False Then Return False

            If Isok = True Then CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function


    ''' <summary>
    ''' 单据审核,已录入数据的暂存单据审核,或存为正式单审核
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    ''' <param name="Prompt_Sh_Select_Window_Flag">是否显示单据审核窗体选项</param>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Approval needs the 其它收入_存为正式单 permission. Check_Dj_State_Flag = False skips the void
            ' and approval checks; Save_dj passes False right after writing the document.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_存为正式单", True, "") = False Then Return False

            If Check_Dj_State_Flag Then
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            Isok = True
            ' The ledger record is posted before the approval flag is set. If either step fails,
            ' Isok is still True and Finally rolls both back.
            If Dj_Do(Djbh) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "其它收入", "已审核", True) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("其它收入", Djbh, "审核单据", "") = False Then Return False


            CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function
    ''' <summary>
    ''' 单据撤消审核
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    Public Function DJ_CxSH(ByVal Djbh As String, ByVal Prompt_Flag As Boolean) As Boolean
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Isok As Boolean = False

        Try
            ' Un-approval needs the same permission and refuses void, unapproved or settled
            ' documents. The confirmation comes before the transaction opens, so answering No
            ' changes nothing.
            If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("其它收入_存为正式单", True, "") = False Then Return False

            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "其它收入", "已审核") = False Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If
            If Mdl_金额_收款单_付款单.Ywdj_Check_Alread_Dk_Flag("其它收入", Djbh) = True Then
                MessageBox.Show("单据已结款，不可以撤消审核！" & vbCrLf & vbCrLf & "您可以使用【收、付款单】取消结款!")
                Return False
            End If

            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
            End If

            CNmain.BeginTransaction()
            Isok = True

            ' Removing the ledger record, clearing the flag and logging the action commit
            ' together.
            If Dj_UnDo(Djbh) = False Then Return False
            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "其它收入", "已审核", False) = False Then Return False
            If Mdl_公共子程序.Dj_Operation_History_Add("其它收入", Djbh, "撤消审核", "") = False Then Return False

            CNmain.Commit()
            Isok = False
            Return True
        Catch ex As Exception
            If Isok Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally

            If Isok Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()

        End Try

    End Function

    ''' <summary>
    ''' 暂存单删除
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    Public Function DJ_Del(ByVal Djbh As String) As Boolean
        Dim IsOK As Boolean
        Dim 单据编号(0) As String
        单据编号(0) = Djbh
        ' The single number is passed as a one-element array.
        IsOK = Mdl_金额_收款单_付款单.Ywdj_Del(单据编号, "其它收入", False, True, True)
        DJ_Del = IsOK
    End Function

    ''' <summary>
    ''' Saves the form as a new or edited document and returns its number. It returns an empty
    ''' string when a check fails, the user cancels or a step fails. Sou_djbh decides the path: when
    ''' it is empty a new number is drawn. Otherwise the old version is voided if it was approved,
    ''' then deleted, before the document is written under Txtdjbh.Text.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Isok As Boolean = False
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Dj_Save_Type_Select As Frmdjsavetype_select
        Dim select_result As Integer
        Dim str_Dj_Struct As Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc_MX()
        Dim Mx_index As Integer = -1
        Dim i As Integer
        Dim Mx_lb As String
        Dim Str_Qtsr_Fyzc As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Qtsr_Fyzc
        Try
            ' Form checks, END_QCJZ and the closing-date check on DTPrq.Value all run before the
            ' save-type dialog, so a failure here shows no dialog.
            If Check_Save() = False Then Return ""
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then Return ""
            If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Return ""

            Dj_Save_Type_Select = New Frmdjsavetype_select("其它收入")
            If Dj_Save_Type_Select Is Nothing OrElse Dj_Save_Type_Select.IsDisposed Then Return ""

            ' When an approved document is being edited, the btnyd button is hidden in the
            ' save-type dialog.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then
                Dj_Save_Type_Select.btnyd.Visible = False
            End If

            select_result = Dj_Save_Type_Select.ShowDialog()
            Dj_Save_Type_Select.Dispose()
            Select Case select_result
                ' 4 + 2 and 4 + 3 equal DialogResult.Yes (6) and DialogResult.No (7). Yes saves as
                ' an approved document, No saves as a temporary one, and any other result cancels.
                Case 4 + 2
                    '正式单
                    Dj_Sh_Flag = True
                Case 4 + 3
                    '暂存单
                    Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            ' From here each Return "" leaves Isok True, so Finally rolls back everything written
            ' in this transaction.
            CNmain.BeginTransaction()
            Isok = True

            If Sou_djbh <> "" Then

                If Txtdjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' Both numbers are upper-cased before the comparison, so the duplicate check runs
                ' only when the two numbers differ beyond case.
                If Sou_djbh.ToUpper <> Txtdjbh.Text.ToUpper Then
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("其它收入", Txtdjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If


                '如果 保存单据的编号不为空,且原Sou_Dj_Sh_Flag为 未审核, 而现在 dj_Sh_Flag为已审核
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Dj_Sh_Flag = True Then
                    '检查单据编号是否已被审核
                    If Mdl_公共子程序.Check_Djbh_Exist_Flag("其它收入", Txtdjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1." & "是否重复审核此单据" & vbCrLf & "2." & "可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                '如果原单据是已审核单据,因现在是按修改单据处理的,则要先作废保存的单据编号
                If Sou_Dj_Sh_Flag Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If
                '把原单据编号的单据整单及对应的明细全部Del
                If Mdl_金额_收款单_付款单.Ywdj_Del({Sou_djbh}, "其它收入", True, False, False) = False Then Return ""

            Else
                '不是修改单据,就要新增一个单据编号
                Txtdjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("其它收入", True, True)
                ' An empty number from GetORSet_New_Djbh stops the save.
                If Txtdjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If

            ' Both structures are reset, so fields not set below keep their default values. If no
            ' party type button is checked, DwType stays at its default.
            Str_Qtsr_Fyzc = Nothing
            str_Dj_Struct = Nothing

            Str_Qtsr_Fyzc.Ywlx = "其它收入"

            If Optdwtype_kh.Checked Then
                Str_Qtsr_Fyzc.DwType = "客户"
                Str_Qtsr_Fyzc.DwType_Dwbh = Uc_kh1.GetBh()
            End If
            If Optdwtype_gys.Checked Then
                Str_Qtsr_Fyzc.DwType = "供应商"
                Str_Qtsr_Fyzc.DwType_Dwbh = Uc_Gys1.GetBh()
            End If
            If Optdwtype_gs.Checked Then
                Str_Qtsr_Fyzc.DwType = "公司"
                Str_Qtsr_Fyzc.DwType_Dwbh = ""
            End If
            Str_Qtsr_Fyzc.Djbh = Txtdjbh.Text
            Str_Qtsr_Fyzc.Rq = DTPrq.Value
            Str_Qtsr_Fyzc.Jsr = cmbjsr.GetGh()

            Str_Qtsr_Fyzc.Zdr = txtgh.Text
            Str_Qtsr_Fyzc.Fp_code = txtfp_code.Text
            Str_Qtsr_Fyzc.DK_flag = chkdk_flag.Checked
            Str_Qtsr_Fyzc.sfkd_djbh = txtsfkd_djbh.Text
            Str_Qtsr_Fyzc.fp_lx = cmbfp_lx.Text
            Str_Qtsr_Fyzc.fp_rq = txtfp_rq.Text

            Str_Qtsr_Fyzc.Djbz = cmbdjbz.Text
            Str_Qtsr_Fyzc.Jqbh = OC_Curr_jqbh
            ' The total is taken from the text box, which DGV_CellValidating keeps in step with
            ' the rows.
            Str_Qtsr_Fyzc.Hjje = txthjje.Text
            Str_Qtsr_Fyzc.Jsfs = cmbjsfs.Text
            Str_Qtsr_Fyzc.Dj_State = cmbDj_State.Text
            Str_Qtsr_Fyzc.ZF = Dj_ZF_Flag
            ' Already_SH_Flag records the dialog choice. The approval itself, with its ledger
            ' posting, happens after the commit through DJ_SH.
            Str_Qtsr_Fyzc.Already_SH_Flag = Dj_Sh_Flag
            Str_Qtsr_Fyzc.Shr = ""

            Str_Qtsr_Fyzc.Sendywlx = cmbsendywlx.Text
            Str_Qtsr_Fyzc.SendBz = cmbsendbz.Text

            Mx_index = -1
            ' Only rows with a category become lines, even when their amount is 0: rows (租金, 100),
            ' (blank, 0), (利息, 0) give two lines, 租金 and 利息. Mx_index is the last filled slot, and
            ' str_Dj_Struct stays Nothing when no row has a category.
            For i = 0 To Me.DGV.Rows.Count - 1
                Mx_lb = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("收入类别").Value.ToString)
                If Mx_lb = "" Then Continue For
                Mx_index = Mx_index + 1
                ReDim Preserve str_Dj_Struct(Mx_index)

                str_Dj_Struct(Mx_index).Ywlx = "其它收入"
                str_Dj_Struct(Mx_index).Djbh = Txtdjbh.Text
                str_Dj_Struct(Mx_index).LB = Mx_lb
                str_Dj_Struct(Mx_index).Je = Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Me.DGV.Rows(i).Cells("金额").Value.ToString)
                str_Dj_Struct(Mx_index).Bz = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(i).Cells("摘要").Value.ToString)

            Next

            If MyDJ.Mdl_金额_收款单_付款单.Qtsr_Fyzc_Add(Str_Qtsr_Fyzc, str_Dj_Struct) = False Then Return ""

            ' The history action is 新增单据 for a new document and 更改单据 for an edit, with 正式单 or 待审核
            ' as the note.
            If Mdl_公共子程序.Dj_Operation_History_Add("其它收入", Str_Qtsr_Fyzc.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then
                Return ""
            End If
            If ywdj_pic.ywdj_save("其它收入", Txtdjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            ' The document, its history and its pictures are committed together, before approval.
            CNmain.Commit()
            Isok = False

            If Str_Qtsr_Fyzc.Already_SH_Flag Then
                ' Approval runs in its own transaction with both state checks off. If it fails,
                ' the committed save stays in place and an empty string is returned.
                If DJ_SH(Str_Qtsr_Fyzc.Djbh, False, False) = False Then Return ""
            End If

            Me.Cursor = Cursors.Default

            ' Sou_djbh now names the saved document, so a further save from this form is treated
            ' as an edit.
            Sou_djbh = Txtdjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & "单据编号:" & Txtdjbh.Text)

            ' Printing is offered only after a successful save.
            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Prn_Dj("", False, "")
            Return Txtdjbh.Text

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If Isok Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
            Me.Cursor = Cursors.Default
            If Isok Then CNmain.Rollback()
        End Try

    End Function
    Private Sub BtnLook_History_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_History.Click
        MyProg.Mdl_公共子程序.Dj_Operation_History_Look("其它收入", Txtdjbh.Text)
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mdl_公共子程序.Show_Help("其它收入")
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frmtemp As frmDgvMenu
        ' Opens the column-settings menu at the mouse position, then calls Check_Qx once the menu
        ' is closed.
        Frmtemp = New frmDgvMenu(Me, Me.DGV, "", Me.DGVCOL_name, Me.Get_DGVCOL_DispFlag)
        Frmtemp.Left = MousePosition.X
        Frmtemp.Top = MousePosition.Y
        Frmtemp.ShowDialog()
        Frmtemp.Dispose()
        Check_Qx()
    End Sub

    Private Sub BtnLB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLB.Click
        Call MyProg.Mdl_公共子程序.Set_Lb("收入")
        SysVal_read("收入")
    End Sub

    ''' <summary>
    ''' Shared by all three party type buttons. The supplier panel is moved onto the customer
    ''' panel's spot, and only the panel for the checked type is shown, with none for the company.
    ''' </summary>
    Private Sub Optdwtype_kh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Optdwtype_gs.CheckedChanged, Optdwtype_gys.CheckedChanged, Optdwtype_kh.CheckedChanged
        Pangys.Location = Pankh.Location

        If Optdwtype_gs.Checked Then
            Me.Pankh.Visible = False
            Me.Pangys.Visible = False
        End If

        If Optdwtype_gys.Checked Then
            Me.Pangys.Visible = True
            Me.Pankh.Visible = False
        End If

        If Optdwtype_kh.Checked Then
            Me.Pankh.Visible = True
            Me.Pangys.Visible = False
        End If

    End Sub

    Private Sub Re_Cmp_JE()
        Dim Hjje As Decimal = 0
        If IsNumeric(txthjje.Text) Then Hjje = txthjje.Text

    End Sub

    Private Sub btnfind_dj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind_dj.Click
        MainWindow_Menu.Mdl_MainWindow_Menu.Menu_其它收入查询()
    End Sub

    Private Sub lbdispic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list and updates the link text to match.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub
    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub
    Private Sub dtpfp_rq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpfp_rq.ValueChanged
        ' The picker writes its date into txtfp_rq in OC_format_Date, which is the text Save_dj
        ' stores as the invoice date.
        txtfp_rq.Text = dtpfp_rq.Value.ToString(OC_format_Date)
    End Sub
    Private Sub BtnHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Call MyProg.Mdl_公共子程序.Show_Help("其它收入")
    End Sub
End Class
