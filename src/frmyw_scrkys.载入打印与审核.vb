' Loads, prints, validates, saves and changes the state of a 生产验收单 bill whose lines carry a 总数量
' that is split into 合格数量 and 不合格数量. Load_Dj reads one header row from 业务单据 and its lines from
' 业务单据明细 into the header controls and the DGV grid. Prn_Dj does not read the database for the
' bill: it builds a three-table DataSet from those controls and the grid, then hands it to a
' FastReport template. Load_Dj sets the Sou_ and Dj_ audit/void flags, which then drive panel
' visibility, locking and the printed void mark. Dj_ZF, Dj_CXZF and DJ_SH each change the bill's
' state inside one transaction on the shared CNmain connection, using an InTr flag to decide
' whether to roll back.
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyProg.Mdl_公共子程序

Partial Public Class frmyw_scrkys
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the header and every line have loaded; any failure shows a message
    ''' and returns False. The grid is initialised only the first time, when it has no DataSource
    ''' yet.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        Dim IntI As Integer

        ' Nothing is turned into "" so one check covers both, and an empty number returns before
        ' the grid or any reader is touched.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        If DGV.DataSource Is Nothing Then Dgv_init()

        Dim MyCn_Rd1 As OleDb.OleDbDataReader = Nothing
        IntI = -1
        Try
            ' Single quotes are doubled so a number such as A'1 stays inside the SQL literal. The
            ' aliases give the header columns the names that the rest of the method reads.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,单据备注 ,合计数量 as 合计总数量,合计盘点前数量 as 合计不合格数量,合计盈亏数量 as 合计合格数量,经手人,制单人,有效日期,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,生产任务单_单据编号 from 业务单据 where 业务类型='生产验收单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()
            CNmain.RunSql(SqlStr, MyCn_Rd1)
            If Not MyCn_Rd1.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If

            ' Only the first header row is used, even though the query is ordered by id.
            MyCn_Rd1.Read()

            Sou_djbh = MyCn_Rd1.Item("单据编号")

            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = MyCn_Rd1.Item("日期")


            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("制单人"))

            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("生产任务单_单据编号"))

            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(MyCn_Rd1.Item("合计总数量")).ToString(OC_format_Num)
            lbhjhgsl.Text = OC_DbFiledVal_Ret_DecimalVal(MyCn_Rd1.Item("合计不合格数量")).ToString(OC_format_Num)
            lbhjbhgsl.Text = OC_DbFiledVal_Ret_DecimalVal(MyCn_Rd1.Item("合计合格数量")).ToString(OC_format_Num)

            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("单据状态"))

            ' The Sou_ flags keep the state as loaded, and the Dj_ copies are the working values;
            ' Prn_Dj reads Dj_ZF_Flag to print the void mark.
            Sou_Dj_Sh_Flag = MyCn_Rd1.Item("已审核")
            Sou_Dj_ZF_Flag = MyCn_Rd1.Item("作废")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag


            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("推送备注"))
            ' The audit and status panels appear only for audited bills, and the void panel also
            ' needs the void flag, so a voided but unaudited bill shows none of them.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("推送接收日期"))

                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("审核人"))

                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(MyCn_Rd1.Item("作废日期"))
                End If


                ' These dates arrive as text and are reformatted only when IsDate parses them, so
                ' empty or non-date text is shown as read.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)

            End If

            ' A shared helper prepares the grid for this bill before the lines are added. A False
            ' result aborts the load, and Finally still runs.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("生产验收单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量 as 总数量 ,盘点前数量 as 不合格数量,盈亏数量 as 合格数量,备注,订单单据编号   from 业务单据明细 where 业务类型='生产验收单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()

            CNmain.RunSql(SqlStr, MyCn_Rd1)
            ' IntI starts at -1 and is incremented before Add_row, so the first line, in id order,
            ' fills grid row 0, the second fills row 1, and so on.
            Do While MyCn_Rd1.Read()
                IntI = IntI + 1
                DGV.YwDjTable.Add_row(DGV, MyCn_Rd1.Item("产品编号"), IntI, "生产验收单", "")
                DGV.Rows(IntI).Cells("总数量").Value = MyCn_Rd1.Item("总数量")
                DGV.Rows(IntI).Cells("不合格数量").Value = MyCn_Rd1.Item("不合格数量")
                DGV.Rows(IntI).Cells("合格数量").Value = MyCn_Rd1.Item("合格数量")
                DGV.Rows(IntI).Cells("备注").Value = MyCn_Rd1.Item("备注")
                ' Each quantity column is recomputed only after all three values and the remark
                ' have been written into the row.
                Re_Cmp_RowVal(IntI, "总数量")
                Re_Cmp_RowVal(IntI, "不合格数量")
                Re_Cmp_RowVal(IntI, "合格数量")

            Loop
            ywdj_pic.load_ywdj_pic("生产验收单", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            lbdispic_text()
            ' Only voided bills are locked, and the change button is shown only for audited ones.
            If Dj_ZF_Flag Then Lock_All()
            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch MyEx As Exception
            MessageBox.Show("装入单据失败！" & vbNewLine & MyEx.Message)
            Return False

        Finally
            ' Finally runs on every exit, including the early Return False paths, so the reader is
            ' closed and the totals are recomputed from whatever the grid holds.
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()
            Re_Cmp_HjVal()

            ' This reads the Sou_ flags, so a load that fails before they are set reuses the
            ' values left by the previous load. It only ever shows the button, never hides it.
            If Sou_Dj_Sh_Flag And Not Sou_Dj_ZF_Flag Then btncreat_scrkd.Visible = True

        End Try
    End Function


    ''' <summary>
    ''' Both branches call Prn_Dj with no arguments, so this button always takes the print-dialog
    ''' path.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub
    ''' <summary>
    ''' Has three modes. With no arguments it asks for options in a dialog. With _PrinterName set,
    ''' it prints the default template to that printer. With _Edit_Flag set, it opens _FrxFilename
    ''' in the designer. In the last two modes MyFrmPrn is disposed and set to Nothing, so it is
    ''' read later only on the dialog path.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim MyFrmPrn As frmprndj = Nothing
        Dim MyRpt As FastReport.Report = Nothing
        Dim myds As DataSet
        Dim GsDt As DataTable, DjDt As DataTable, DjMxDt As DataTable

        Try

            MyFrmPrn = New frmprndj(DGV, LOC_Str_PrnFile_scrkys, "生产验收单")
            ' Comparison binds tighter than Not, so the second test means _PrinterName = "".
            If (Not _Edit_Flag) And (Not _PrinterName <> "") Then
                If Not MyFrmPrn.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
                If MyFrmPrn.chkpic.Checked Then
                    ' Picture paths are pushed into the grid only when the user ticks the picture
                    ' option in the dialog.
                    CPBH_SET_PICPATH_TO_DGV(DGV, True)
                End If
            Else
                MyFrmPrn.Dispose()
                MyFrmPrn = Nothing

            End If

            ' After RegisterData, the report sees these three tables under these names.
            myds = New DataSet
            GsDt = New DataTable
            GsDt.TableName = "公司信息"
            myds.Tables.Add(GsDt)
            DjDt = New DataTable
            DjDt.TableName = "单据汇总"
            myds.Tables.Add(DjDt)
            DjMxDt = New DataTable
            DjMxDt.TableName = "明细记录"
            myds.Tables.Add(DjMxDt)

            Prn_Fill_Gsxx(GsDt)
            Dt_Add_ColAndVal_Str(DjDt, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(DjDt, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(DjDt, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(DjDt, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(DjDt, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(DjDt, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(DjDt, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(DjDt, "生产任务单号", txtscrwdh.Text)


            Dt_Add_ColAndVal_Str(DjDt, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(DjDt, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(DjDt, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(DjDt, "总数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(DjDt, "不合格数量合计", lbhjbhgsl.Text)
            Dt_Add_ColAndVal_Str(DjDt, "合格数量合计", lbhjhgsl.Text)

            ' The detail table is built from the grid rows, with 产品编号 passed as the key column.
            Prn_Fill_Dgv_To_DataTable(DjMxDt, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            MyRpt = New FastReport.Report
            MyRpt.RegisterData(myds)
            MyRpt.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                MyRpt.Load(_FrxFilename)
                MyRpt.Design()
            Else
                ' The default template is loaded first, and on the dialog path it is replaced by
                ' the file chosen there.
                MyRpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_scrkys)
                MyRpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    MyRpt.Load(Application.StartupPath & "\" & MyFrmPrn.cmbprnfilename.Text)
                    MyRpt.PrintSettings.Printer = MyFrmPrn.CmbPrinter.Text
                    MyRpt.PrintSettings.Copies = MyFrmPrn.NUDcopierNum.Value
                    ' A preview returns without printing, and Finally still disposes the report
                    ' and the dialog.
                    If MyFrmPrn.Pre_Flag Then
                        MyRpt.Show(True)
                        Exit Sub
                    End If

                Else
                    MyRpt.PrintSettings.Printer = _PrinterName
                End If
                MyRpt.Print()
            End If

        Catch MyEx As Exception
            MessageBox.Show("打印失败！" & vbNewLine & MyEx.Message)
        Finally
            ' This runs on every path, including a cancelled dialog and the preview exit.
            If Not IsNothing(MyRpt) Then MyRpt.Dispose()
            If Not IsNothing(MyFrmPrn) Then MyFrmPrn.Dispose()
        End Try

    End Sub



    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub


    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button stays disabled while saving so a second click cannot start another save.
            ' Exit Sub inside Try still reaches Finally, which enables it again.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            '检测录入完整性
            If Not Check_Save() Then Exit Sub
            ' Save_dj returns a string, and the form is cleared only when that string is
            ' non-empty.
            If Not Save_dj() = "" Then Clear_val()

        Catch MyEx As Exception
            MessageBox.Show("保存单据失败！" & vbNewLine & MyEx.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub


    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Applies the rules in order: bill number, a handler number that exists, no repeated product,
    ''' valid line quantities, then at least one line. The first rule that fails shows its message
    ''' and returns False, and an exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim Bln_Have_Mx As Boolean
        Dim Str_Cpbh As String
        Dim DghjMxRow As DataGridViewRow
        Dim Dec As Decimal, Dec_dghjsl As Decimal
        Dim Test_bhgsl As Decimal
        Try


            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Not MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If Check_DGV_Re_Record("生产验收单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Bln_Have_Mx = False
            For Each DghjMxRow In DGV.Rows 'DGV单行


                Str_Cpbh = DghjMxRow.Cells("产品编号").Value.ToString()


                Dec_dghjsl = 0
                ' Rows with an empty 产品编号 are skipped and do not count as lines.
                If Str_Cpbh = "" Then
                    Continue For
                End If

                ' A non-numeric value counts as 0, so a blank 总数量 fails the greater-than-zero
                ' rule.
                If IsNumeric(DghjMxRow.Cells("总数量").Value.ToString()) Then Dec_dghjsl = CDec(DghjMxRow.Cells("总数量").Value.ToString())
                If Dec_dghjsl <= 0 Then
                    ' Grid rows are numbered from 0, so Index 0 is reported as row 1.
                    MessageBox.Show("第 " & CDbl(DghjMxRow.Index) + CInt(1.ToString) & " 行的产品的总数量要求大于0！")
                    Return False
                End If


                Dec = 0
                If IsNumeric(DghjMxRow.Cells("合格数量").Value.ToString()) Then Dec = CDec(DghjMxRow.Cells("合格数量").Value.ToString())
                Test_bhgsl = 0
                If IsNumeric(DghjMxRow.Cells("不合格数量").Value.ToString()) Then Test_bhgsl = CDec(DghjMxRow.Cells("不合格数量").Value.ToString())


                ' With 总数量 10, 合格 7 plus 不合格 3 passes, while 7 plus 2 fails. Non-numeric cells
                ' count as 0 here too.
                If Dec + Test_bhgsl <> Dec_dghjsl Then
                    MessageBox.Show("合格+不合格 的数量 要求等于 总数量！")
                    Return False
                End If


                Bln_Have_Mx = True

            Next


            ' Bln_Have_Mx is set only after a row passes every check, so a grid with only blank
            ' product rows is rejected.
            If Bln_Have_Mx = False Then ' 如果没有明细行数
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            Return True

        Catch MyEx As Exception
            MessageBox.Show("检测保存条件时出错！" & vbNewLine & MyEx.Message)
            Return False

        End Try
    End Function

    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim MyCn_Rd1 As OleDb.OleDbDataReader = Nothing
        Dim InTr As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, "生产验收单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' InTr marks an open transaction. Any Return False before Commit leaves it True, so
            ' Finally rolls back.
            CNmain.BeginTransaction()
            InTr = True

            ' Dj_UNDo runs inside the same transaction, so the void flag and the history entry are
            ' written only if it succeeds, and all of them commit together.
            If Dj_UNDo(Djbh) = False Then Return False


            If Not Ywdj_Set_State(Djbh, "生产验收单", "作废", True) Then Return False
            '添加操作历史
            If Not Dj_Operation_History_Add("生产验收单", Djbh, "作废单据", "") Then Return False
            ' InTr is cleared right after Commit so Finally does not roll back work that is
            ' already committed.
            CNmain.Commit()
            InTr = False
            Return True
        Catch MyEx As Exception
            If InTr = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbNewLine & MyEx.Message)
            Return False
        Finally
            If InTr = True Then CNmain.Rollback()
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Dj_ZF: it requires the bill to be voided, runs Dj_Do, clears the void flag and logs
    ''' the change, all in one transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim MyCn_Rd1 As OleDb.OleDbDataReader = Nothing
        Dim InTr As Boolean = False
        Try
            If Not Ywdj_Read_State(Djbh, "生产验收单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If
            CNmain.BeginTransaction()
            InTr = True

            ' True is passed as the second argument here, whereas DJ_SH passes the caller's
            ' Check_FKC_Flag.
            If Dj_Do(Djbh, True) = False Then Return False

            If Not Ywdj_Set_State(Djbh, "生产验收单", "作废", False) Then Return False
            '添加操作历史
            If Not Dj_Operation_History_Add("生产验收单", Djbh, "撤消作废", "") Then Return False
            If InTr = True Then CNmain.Commit()
            InTr = False
            Return True
        Catch MyEx As Exception
            If InTr = True Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbNewLine & MyEx.Message)
            Return False
        Finally
            If InTr = True Then CNmain.Rollback()
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()
        End Try
    End Function



    ''' <summary>
    ''' The permission check comes first, the state checks are optional, and then the work, state
    ''' change and history are committed as one transaction.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim MyCn_Rd1 As OleDb.OleDbDataReader = Nothing
        Dim InTr As Boolean = False
        Try
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("生产验收单_存为正式单", True, "") Then Return False
            ' When Check_Dj_State_Flag is False, the void and audit checks are skipped, so the
            ' caller must already know the bill's state.
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "生产验收单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If
                If Ywdj_Read_State(Djbh, "生产验收单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            InTr = True

            If Dj_Do(Djbh, Check_FKC_Flag) = False Then Return False


            If Not Ywdj_Set_State(Djbh, "生产验收单", "已审核", True) Then Return False
            '添加操作历史
            If Not Dj_Operation_History_Add("生产验收单", Djbh, "审核单据", "") Then Return False

            CNmain.Commit()
            InTr = False
            ' Creat_scrkd runs after Commit and after InTr is cleared, so nothing it does can roll
            ' back the audit.
            Creat_scrkd(Djbh)
            Return True
        Catch MyEx As Exception
            If InTr = True Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbNewLine & MyEx.Message)
            Return False
        Finally
            If InTr = True Then CNmain.Rollback()
            If Not IsNothing(MyCn_Rd1) Then MyCn_Rd1.Close()
        End Try
    End Function


End Class
