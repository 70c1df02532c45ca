' Loads, prints, saves, validates and voids documents of business type "采购验收" on frmyw_cgys.
' Load_Dj reads the header row from 业务单据 and then the detail rows from 业务单据明细, reusing one reader
' for both. It fills the header controls and the DGV grid, and for lines tied to an order it also
' fetches order quantities. Prn_Dj copies the values currently on the form into a four-table
' DataSet for a FastReport report, so it prints what is on screen, not what is stored.
' BtnSave_Click runs Check_Save before Save_dj. Dj_ZF runs Dj_UNDo, the void flag update and a
' history entry inside one CNmain transaction.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyDJ

Partial Public Class frmyw_cgys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when Djbh is Nothing or empty, before the grid is touched. Dgv_init runs only
    ''' when the grid has no data source yet, so loading again reuses the existing grid setup.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        If Djbh Is Nothing Then
            Djbh = ""
        End If

        If Djbh = "" Then
            Return False
        End If

        If DGV.DataSource Is Nothing Then
            Dgv_init()
        End If

        Dim DBRD As OleDb.OleDbDataReader

        DBRD = Nothing

        Dim Index As Integer

        ' Index is the grid row for the current detail record. Starting at -1 makes the first Read
        ' write to row 0.
        Index = -1

        Try
            ' Single quotes in Djbh are doubled so that they cannot end the SQL literal. The
            ' aliases rename the stored total columns to the names that the reads below use.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,转入仓库,单据备注 " & _
                ",合计数量 as 合计总数量,合计盘点前数量 as 合计不合格数量,合计盈亏数量 as 合计合格数量" & _
                ",经手人,制单人,有效日期,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期" & _
                ",审核日期,审核人,作废日期,作废人,生产任务单_单据编号 " & _
                "from 业务单据 where 业务类型='采购验收' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(DBRD) Then
                DBRD.Close()
            End If


            CNmain.RunSql(SqlStr, DBRD)

            ' With no header row the user is told, and False is returned. The Finally block still
            ' runs.
            If Not DBRD.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            DBRD.Read()

            Me.Sou_djbh = DBRD("单据编号")

            Me.TxtDjbh.Text = Me.Sou_djbh
            Me.Uc_Gys1.SetBh(DBRD("单位编号").ToString)

            Me.DTPrq.Value = DBRD("日期")

            Me.DTPyxrq.Value = DBRD("有效日期")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(DBRD("经手人")))
            Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(DBRD("单据备注"))

            Me.cmbcg_type.Text = OC_DbFiledVal_Ret_StrVal(DBRD("转入仓库"))

            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(DBRD("制单人"))
            Me.txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(DBRD("生产任务单_单据编号"))

            Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(DBRD("合计总数量")).ToString(OC_format_Num)
            Me.lbhjhgsl.Text = OC_DbFiledVal_Ret_DecimalVal(DBRD("合计不合格数量")).ToString(OC_format_Num)
            Me.lbhjbhgsl.Text = OC_DbFiledVal_Ret_DecimalVal(DBRD("合计合格数量")).ToString(OC_format_Num)


            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(DBRD("单据状态"))

            ' The Sou_ flags keep the state as read from the database, and the Dj_ flags start
            ' equal to them. The Finally block and the create button test the Sou_ copies.
            Me.Sou_Dj_Sh_Flag = DBRD("已审核")
            Me.Sou_Dj_ZF_Flag = DBRD("作废")

            Me.Dj_Sh_Flag = Me.Sou_Dj_Sh_Flag
            Me.Dj_ZF_Flag = Me.Sou_Dj_ZF_Flag

            Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(DBRD("推送给业务"))
            Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(DBRD("推送备注"))

            ' The audit and push-state panels are shown only for audited documents. The void panel
            ' is nested inside, so it shows only when the document is both audited and voided.
            If Me.Dj_Sh_Flag Then
                Me.Pansendstate.Visible = True
                Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(DBRD("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(DBRD("推送接收日期"))
                Me.Pansh.Visible = True
                Me.lbshrq.Text = OC_DbFiledVal_Ret_StrVal(DBRD("审核日期"))
                Me.lbshr.Text = OC_DbFiledVal_Ret_StrVal(DBRD("审核人"))

                If Me.Dj_ZF_Flag Then
                    Me.Panzf.Visible = True
                    Me.lbzfr.Text = OC_DbFiledVal_Ret_StrVal(DBRD("作废人"))
                    Me.lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(DBRD("作废日期"))
                End If

                ' Each date string is reformatted with OC_format_Date only when IsDate accepts it.
                ' Empty or other text is left as read.
                If IsDate(Me.lbDj_Staterq.Text) = True Then
                    Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                End If

                If IsDate(Me.lbrecrq.Text) = True Then
                    Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                End If

                If IsDate(Me.lbshrq.Text) = True Then
                    Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                End If

                If IsDate(Me.lbzfrq.Text) = True Then
                    Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)
                End If

            End If

            ' Prepares the grid for this document. The fifth argument is True only while the
            ' document is unaudited. A False result stops the load before any detail rows are
            ' read.
            If Me.DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购验收", Djbh, Me.DGV, True, Not Me.Sou_Dj_Sh_Flag, "") = False Then
                Return False
            End If

            SqlStr = "select 单据编号,产品编号,数量 as 总数量 ,盘点前数量 as 不合格数量,盈亏数量 as 合格数量,备注" & _
                  ",订单单据编号 " & _
                  "  from 业务单据明细 where 业务类型='采购验收' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            ' The header reader must be closed before RunSql fills DBRD again with the detail
            ' query.
            If Not IsNothing(DBRD) Then
                DBRD.Close()
            End If

            CNmain.RunSql(SqlStr, DBRD)

            Do While DBRD.Read() = True

                Index = Index + 1

                ' Add_row creates the row for this product using the current supplier number. The
                ' Rows(Index) writes below assume it adds rows in read order.
                Me.DGV.YwDjTable.Add_row(Me.DGV, DBRD("产品编号"), Index, "采购验收", Me.Uc_Gys1.GetBh)


                Me.DGV.Rows(Index).Cells("总数量").Value = DBRD("总数量")
                Me.DGV.Rows(Index).Cells("不合格数量").Value = DBRD("不合格数量")
                Me.DGV.Rows(Index).Cells("合格数量").Value = DBRD("合格数量")
                Me.DGV.Rows(Index).Cells("备注").Value = DBRD("备注")
                Me.DGV.Rows(Index).Cells("采购订单编号").Value = DBRD("订单单据编号")

                Dim Dd_sl, Dd_yrksl, Dd_yckcsl, Dd_ycgypdqsl, Dd_ycgypdqje, Dd_ycgyyksl As Decimal

                ' Order figures are looked up only for lines that carry an order number. On other
                ' lines the order cells keep whatever Add_row put there.
                If DBRD("订单单据编号") <> "" Then

                    ' The six decimals are declared inside the loop, so they would keep the
                    ' previous line's values. Zeroing them here gives each lookup a clean start.
                    Dd_sl = 0
                    Dd_yrksl = 0
                    Dd_yckcsl = 0
                    Dd_ycgypdqsl = 0
                    Dd_ycgypdqje = 0
                    Dd_ycgyyksl = 0

                    If Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("采购订单", "采购验收", DBRD("订单单据编号"), DBRD("产品编号"), Dd_sl, _
                                             Dd_yrksl, Dd_yckcsl, Dd_ycgypdqsl, Dd_ycgypdqje, Dd_ycgyyksl) = True Then

                        Me.DGV.Rows(Index).Cells("订单数").Value = Dd_sl
                        ' 已累计验收总数 is the sum of the fifth and sixth returned values, and 已累计验收合格
                        ' is the fifth alone. For example, 40 and 10 show as 50 and 40.
                        Me.DGV.Rows(Index).Cells("已累计验收总数").Value = Dd_ycgypdqje + Dd_ycgyyksl
                        Me.DGV.Rows(Index).Cells("已累计验收合格").Value = Dd_ycgypdqje

                    Else
                        ' When the lookup fails, the three order cells show 0 instead of stale
                        ' values.
                        Me.DGV.Rows(Index).Cells("订单数").Value = 0
                        Me.DGV.Rows(Index).Cells("已累计验收总数").Value = 0
                        Me.DGV.Rows(Index).Cells("已累计验收合格").Value = 0
                    End If
                End If

                ' Re_Cmp_RowVal is called for each quantity column after the raw values are
                ' written, so any dependent cells use the loaded numbers.
                Me.Re_Cmp_RowVal(Index, "总数量")
                Me.Re_Cmp_RowVal(Index, "不合格数量")
                Me.Re_Cmp_RowVal(Index, "合格数量")


            Loop

            ' Loads the pictures attached to this document into the list and binds the list to the
            ' number shown on the form.
            ywdj_pic.ywdj_pic.load_ywdj_pic("采购验收", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            lbdispic_text()

            ' A voided document is locked. The change button appears only for audited documents.
            If Dj_ZF_Flag = True Then
                Lock_All()
            End If
            Me.btnchg.Visible = Dj_Sh_Flag

            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")

            Load_Dj = True

        Catch ex As Exception
            MessageBox.Show("装入单据失败！" + vbCrLf + ex.Message)
            Load_Dj = False
        Finally
            ' The Finally block runs on every exit, including the early returns, so the totals are
            ' always recomputed. The create button is shown for an audited, non-voided document,
            ' but it is never hidden here.
            If Not IsNothing(DBRD) Then
                DBRD.Close()
            End If

            Me.Re_Cmp_HjVal()
            If Me.Sou_Dj_Sh_Flag = True And Me.Sou_Dj_ZF_Flag = False Then
                Me.btncreat_cgrkd.Visible = True
            End If

        End Try

    End Function
    ''' <summary>
    ''' Both branches make the same call, so the print dialog always opens from this button.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If

    End Sub
    ''' <summary>
    ''' Has three modes. With no arguments it shows frmprndj and uses its printer, copies, template
    ''' and preview choice. With _PrinterName it prints straight to that printer. With _Edit_Flag it
    ''' opens _FrxFilename in the designer.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim frm_prndj As frmprndj = Nothing
        Dim Report As FastReport.Report = Nothing


        Try

            frm_prndj = New frmprndj(Me.DGV, LOC_Str_PrnFile_Cgys, "采购验收")
            ' In direct or edit mode the dialog form is disposed at once and never shown.
            If _Edit_Flag = False And _PrinterName = "" Then
                If frm_prndj.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ' When pictures are requested, image paths are written into the grid before the
                ' grid is copied into the report data.
                If frm_prndj.chkpic.Checked = True Then
                    cpbh_set_picpath_to_DGV(Me.DGV, True)
                End If
            Else
                frm_prndj.Dispose()
                frm_prndj = Nothing
            End If

            ' The table names below are the data source names that the report templates use.
            Dim DS As DataSet

            DS = New DataSet

            Dim DT_gsxx As DataTable
            DT_gsxx = New DataTable
            DT_gsxx.TableName = "公司信息"
            DS.Tables.Add(DT_gsxx)

            Dim DT_gysxx As DataTable
            DT_gysxx = New DataTable
            DT_gysxx.TableName = "供应商信息"
            DS.Tables.Add(DT_gysxx)

            Dim DT_dj_hz As DataTable

            DT_dj_hz = New DataTable
            DT_dj_hz.TableName = "单据汇总"
            DS.Tables.Add(DT_dj_hz)

            Dim DT_mxjl As DataTable

            DT_mxjl = New DataTable
            DT_mxjl.TableName = "明细记录"
            DS.Tables.Add(DT_mxjl)

            Prn_Fill_Gsxx(DT_gsxx)
            Prn_Fill_Gysxx(DT_gysxx, Me.Uc_Gys1.GetBh)
            '单据汇总
            Dt_Add_ColAndVal_Str(DT_dj_hz, "单据编号", Me.TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "制单工号", Me.Lbgh.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "制单姓名", OC_Get_Ygname_From_Gh(Me.Lbgh.Text))

            Dt_Add_ColAndVal_Str(DT_dj_hz, "经手人", Me.CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "经手人姓名", Me.CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "经手人部门", Me.CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "单据状态", Me.cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "生产任务单号", Me.txtscrwdh.Text)
            ' "是否作废" is empty for an active document and "作废" for a voided one.
            Dt_Add_ColAndVal_Str(DT_dj_hz, "是否作废", IIf(Me.Dj_ZF_Flag = False, "", "作废"))

            Dt_Add_ColAndVal_Str(DT_dj_hz, "制单日期", Me.DTPrq.Value.ToString(OC_format_Date))

            Dt_Add_ColAndVal_Str(DT_dj_hz, "有效日期", Me.DTPyxrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(DT_dj_hz, "单据备注", Me.cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "采购类型", Me.cmbcg_type.Text)

            ' The totals are copied from the label texts, so they print in the format the labels
            ' already show.
            Dt_Add_ColAndVal_Str(DT_dj_hz, "总数量合计", Me.LBhjsl.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "不合格数量合计", Me.lbhjbhgsl.Text)
            Dt_Add_ColAndVal_Str(DT_dj_hz, "合格数量合计", Me.lbhjhgsl.Text)

            ' The third argument is True whenever LOC_Int_Prn_Emp_Row is not zero.
            Prn_Fill_Dgv_To_DataTable(DT_mxjl, Me.DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            '生成实体
            Report = New FastReport.Report

            Report.RegisterData(DS)
            ' FastReport's own print dialog is turned off. The printer and copies come from
            ' frmprndj or from _PrinterName.
            Report.PrintSettings.ShowDialog = False

            If _Edit_Flag = True Then
                Report.Load(_FrxFilename)
                Report.Design()
            Else
                Report.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Cgys)

                Report.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    ' In dialog mode the template chosen in cmbprnfilename is loaded after the
                    ' default one, so the chosen template is the one that prints.
                    Report.Load(Application.StartupPath & "\" & frm_prndj.cmbprnfilename.Text)
                    Report.PrintSettings.Printer = frm_prndj.CmbPrinter.Text
                    Report.PrintSettings.Copies = frm_prndj.NUDcopierNum.Value
                    ' Preview shows the report modally and then exits. The Finally block still
                    ' disposes the report and the dialog.
                    If frm_prndj.Pre_Flag = True Then
                        Report.Show(True)
                        Exit Sub
                    End If
                Else
                    Report.PrintSettings.Printer = _PrinterName
                End If

                Report.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" + vbCrLf + ex.Message)
        Finally
            ' Runs on every path, including a cancelled dialog, so neither object is left
            ' undisposed.
            If Not IsNothing(Report) Then Report.Dispose()
            If Not IsNothing(frm_prndj) Then frm_prndj.Dispose()
        End Try

    End Sub
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The button is disabled while saving, so repeated clicks return at once. The Finally block
    ''' enables it again, even after a failed check.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If Me.BtnSave.Enabled = False Then
                Exit Sub
            End If

            Me.BtnSave.Enabled = False

            If Me.Check_Save() = False Then
                Exit Sub
            End If

            ' A non-empty result from Save_dj counts as saved and clears the form. An empty result
            ' keeps the entered data.
            If Me.Save_dj() <> "" Then
                Me.Clear_val()
            End If


        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try


    End Sub
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The current handler number is passed in as the starting choice for the picker.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub
    ''' <summary>
    ''' Checks run in order: supplier, document number, handler, duplicate products, then lines and
    ''' dates. The first failure shows a message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Me.Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If

            If Gys.Check_Stop_gysbh_FLag(Me.Uc_Gys1.GetBh) = True Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Me.Uc_Gys1.cmbgys.Focus()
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

            If Check_DGV_Re_Record("采购验收", Me.DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim Have_Mx_Rec As Boolean

            Have_Mx_Rec = False

            Dim Cp_sl, Cp_bhgsl, Cp_hgsl As Decimal
            Dim tmpstr_cpbh As String
            ' Rows with an empty product number are skipped, so a blank row does not count. On
            ' every other row, non-numeric cells count as 0. The total must be above 0, and
            ' qualified plus unqualified must equal the total: 7+3 with total 10 passes, 7+2
            ' fails.
            For Each dgvrow As DataGridViewRow In Me.DGV.Rows

                tmpstr_cpbh = dgvrow.Cells("产品编号").Value.ToString()
                Cp_sl = 0

                If tmpstr_cpbh = "" Then

                Else
                    If IsNumeric(dgvrow.Cells("总数量").Value.ToString) Then
                        Cp_sl = dgvrow.Cells("总数量").Value.ToString
                    End If

                    If Cp_sl <= System.Decimal.Zero Then
                        MessageBox.Show("第 " & dgvrow.Index + 1.ToString & " 行的产品的总数量要求大于0！")
                        Return False
                    End If

                    Cp_hgsl = 0
                    If IsNumeric(dgvrow.Cells("合格数量").Value.ToString) Then
                        Cp_hgsl = dgvrow.Cells("合格数量").Value.ToString
                    End If

                    Cp_bhgsl = 0
                    If IsNumeric(dgvrow.Cells("不合格数量").Value.ToString) Then
                        Cp_bhgsl = dgvrow.Cells("不合格数量").Value.ToString
                    End If

                    If Cp_hgsl + Cp_bhgsl <> Cp_sl Then
                        MessageBox.Show("合格+不合格 的数量 要求等于 总数量！")
                        Return False
                    End If

                    ' Set only by a line that passes both checks. The save needs at least one such
                    ' line.
                    Have_Mx_Rec = True
                End If

            Next


            If Have_Mx_Rec = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            ' Compares the two dates as formatted strings, not as date values.
            If Me.DTPyxrq.Value.ToString(OC_format_Date) < Me.DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！")
                Return False
            End If


            Check_Save = True

        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Refuses to void a document that is already voided. Otherwise, inside one transaction it runs
    ''' Dj_UNDo, sets the 作废 flag and adds a "作废单据" history entry. If any step returns False, the
    ''' function exits without committing, and the Finally block rolls back because TransFlag is
    ''' still True.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean

        Dim DBRD As OleDb.OleDbDataReader

        DBRD = Nothing

        Dim TransFlag As Boolean = False

        Try
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "采购验收", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            CNmain.BeginTransaction()

            TransFlag = True

            If Dj_UNDo(Djbh) = False Then
                Dj_ZF = False
                Exit Function
            End If

            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "采购验收", "作废", True) = False Then
                Dj_ZF = False
                Exit Function
            End If

            If Dj_Operation_History_Add("采购验收", Djbh, "作废单据", "") = False Then
                Dj_ZF = False
                Exit Function
            End If

            CNmain.Commit()

            ' Clearing TransFlag after the commit stops the Finally block from rolling back the
            ' committed work.
            TransFlag = False

            Dj_ZF = True

        Catch ex As Exception
            If TransFlag = True Then
                CNmain.Rollback()
            End If
            MessageBox.Show("单据作废操作失败！" + vbCrLf + ex.Message)
            Dj_ZF = False
        Finally
            If TransFlag = True Then
                CNmain.Rollback()
            End If

            If Not IsNothing(DBRD) Then
                DBRD.Close()
            End If

        End Try
    End Function
End Class
