' Loads one production inbound document, prints it, validates and saves it, and voids it. Load_Dj
' reads the header row and then the detail rows of 业务单据 and 业务单据明细 into the form controls and the
' DGV grid, and keeps each loaded flag in a Sou_ copy next to the working one. Prn_Dj copies the
' current control values and the grid into a three-table DataSet for a FastReport template.
' BtnSave runs Check_Save before Save_dj. Dj_ZF reads the state from the database and changes it
' inside one transaction on CNmain.
Imports System.Data
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.Fastreport_Prn
Imports lanrinia.ywdj_pic

Partial Public Class frmyw_scrkd
    Inherits System.Windows.Forms.Form

    '数据库查询语句
    '用于判断是否从业务单据查询窗口中调用，调用后会不可写

    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        ' One reader serves both the header query and the detail query, so it is closed before
        ' each reuse and again in Finally.
        Dim Rs As OleDbDataReader = Nothing
        ' Starts at -1 so the first detail row gets index 0; the same index addresses that row's
        ' cells in the grid.
        Dim tmp_paixu As Integer
        ' A null number is treated as empty, and an empty number returns False without a query or
        ' a message.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        If DGV.DataSource Is Nothing Then Dgv_init()
        tmp_paixu = -1
        Try
            ' Quotes are doubled to keep the number inside the SQL literal. 领料人 is aliased to 入库人,
            ' the name read below. Only the first row in id order is used.
            SqlStr = _
            "select 单位编号,退货,单据编号,仓库,领用车间,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额,经手人,制单人, 单据状态,领料人 as 入库人,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 " & _
            "where 业务类型='生产入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If IsNothing(Rs) = False Then Rs.Close()
            CNmain.RunSql(SqlStr, Rs)
            ' The Finally block still runs on this early return, so totals are recomputed even
            ' when nothing loaded.
            If Rs.HasRows() = False Then MessageBox.Show("不能读取到单据:" & Djbh & " !") : Return False
            Rs.Read()
            Sou_djbh = Rs("单据编号")
            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = Rs("日期")
            cmbck.Text = Rs("仓库")
            cmbgx.Text = Rs("领用车间").ToString
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Rs("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Rs("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Rs("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Rs("单据状态"))
            cmbrkr.SetGh(OC_DbFiledVal_Ret_StrVal(Rs("入库人")))             '领料人就是入库人
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Rs("生产任务单_单据编号"))
            ' Each flag is stored twice: the Sou_ value keeps the state as loaded, and the Dj_
            ' value is the working copy used by printing and locking.
            Sou_Dj_Sh_Flag = Rs("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = Rs("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            Sou_Dj_TH_Flag = Rs("退货")
            Dj_TH_Flag = Sou_Dj_TH_Flag
            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Rs("推送备注"))
            ' Audit, push and void details appear only for an audited document, so the void panel
            ' is never shown for an unaudited one.
            If Dj_Sh_Flag = True Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Rs("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Rs("推送接收日期"))
                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Rs("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(Rs("审核人"))
                If Dj_ZF_Flag = True Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Rs("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Rs("作废日期"))
                End If
                ' Each date label is reformatted only when its text parses as a date; empty
                ' database values stay empty.
                If IsDate(lbDj_Staterq.Text) = True Then
                    lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbrecrq.Text) = True Then
                    lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbshrq.Text) = True Then
                    lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbzfrq.Text) = True Then
                    lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Rs("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Rs("合计重量")).ToString(OC_format_Num)
            ' The cost total uses the LOA_Str_dj_xsd format, while quantity and weight use
            ' OC_format_Num.
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(Rs("合计成本金额")).ToString(LOA_Str_dj_xsd)
            ' The grid is prepared with Not Sou_Dj_Sh_Flag. If this call fails, loading stops
            ' before any detail row is added.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("生产入库单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            '从明细记录中装入数据
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次,生产日期,到期日期 " & _
            "  from 业务单据明细 where 业务类型='生产入库单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If IsNothing(Rs) = False Then Rs.Close()
            CNmain.RunSql(SqlStr, Rs)
            ' Rows are appended in id order. tmp_paixu is both the position passed to Add_row and
            ' the grid row index used by the cell assignments.
            Do While Rs.Read()
                tmp_paixu = tmp_paixu + 1
                Me.DGV.YwDjTable.Add_row(Me.DGV, Rs("产品编号"), tmp_paixu, "生产入库单", "")
                '.Cells("数量").Value.ToString   用这个只能取到文本值，可能是空值
                DGV.Rows.Item(tmp_paixu).Cells("数量").Value = Rs("数量")
                DGV.Rows.Item(tmp_paixu).Cells("单品重量").Value = Rs("单品重量")
                DGV.Rows.Item(tmp_paixu).Cells("入库单价").Value = Rs("成本单价")
                DGV.Rows.Item(tmp_paixu).Cells("备注").Value = Rs("备注")
                DGV.Rows.Item(tmp_paixu).Cells("批次").Value = Rs("批次")
                ' The row is recalculated once quantity, weight, price, remark and batch are set,
                ' and before the dates are filled.
                Re_Cmp_RowVal(tmp_paixu, "数量")
                DGV.Rows.Item(tmp_paixu).Cells("生产日期").Value = Rs("生产日期")
                DGV.Rows.Item(tmp_paixu).Cells("到期日期").Value = Rs("到期日期")
                ' Expiry is recomputed only for unaudited documents; audited ones keep their
                ' stored dates.
                If Dj_Sh_Flag = False Then
                    Me.DGV.YwDjTable.cmp_dqrq(DGV, tmp_paixu)
                End If
            Loop
            load_ywdj_pic("生产入库单", Djbh, Me.UC_ywdj_pic_list1)
            set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is loaded read-only by locking every control.
            If Dj_ZF_Flag = True Then Lock_All()
            ' An error here, for example when there is no row 0, falls to the Catch, which shows a
            ' message and returns False.
            Me.DGV.CurrentCell = DGV.Rows.Item(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If IsNothing(Rs) = False Then Rs.Close()
            ' Totals are recomputed on every exit path, including failure.
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' Both branches make the same call, so the print dialog is shown in either case.
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' There are three modes. With no printer and no edit flag, the dialog is shown. With a printer
    ''' name, printing goes straight to that printer with the default template. With the edit flag,
    ''' the report designer opens on _FrxFilename.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", _
            Optional ByVal _Edit_Flag As Boolean = False, _
            Optional ByVal _FrxFilename As String = "")
        Dim frm As frmprndj = Nothing
        Dim Fr_Rep As FastReport.Report = Nothing
        Try
            frm = New frmprndj(DGV, LOC_Str_PrnFile_Scrkd, "生产入库单")
            ' Cancelling the dialog exits here, and Finally disposes frm. In the other modes frm
            ' is disposed at once, and later code reads frm only in the dialog mode.
            If _Edit_Flag = False And _PrinterName = "" Then
                If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' Picture paths go into the grid before the grid is copied into the detail table,
                ' so they can be printed.
                If frm.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                frm.Dispose()
                frm = Nothing
            End If
            ' The report sees these table names once the DataSet is registered.
            Dim Fr_Ds As DataSet
            Dim Dt_Base As DataTable            '主表
            Dim Dt_Detail As DataTable          '明细表
            Dim Dt_Gsxx As DataTable            '公司信息
            Fr_Ds = New DataSet
            Dt_Gsxx = New DataTable
            Dt_Gsxx.TableName = "公司信息"
            Fr_Ds.Tables.Add(Dt_Gsxx)

            Dt_Base = New DataTable
            Dt_Base.TableName = "单据汇总"
            Fr_Ds.Tables.Add(Dt_Base)

            Dt_Detail = New DataTable
            Dt_Detail.TableName = "明细记录"
            Fr_Ds.Tables.Add(Dt_Detail)

            Prn_Fill_Gsxx(Dt_Gsxx)
            ' Header values come from the current controls, not the database, so unsaved edits are
            ' printed.
            Dt_Add_ColAndVal_Str(Dt_Base, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(Dt_Base, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(Dt_Base, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(Dt_Base, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(Dt_Base, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "出货工序", Me.cmbgx.Text)
            ' Each flag becomes text: empty when false, otherwise a label the template can show.
            Dt_Add_ColAndVal_Str(Dt_Base, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(Dt_Base, "是否退货", IIf(Dj_TH_Flag = False, "", "退货单"))
            Dt_Add_ColAndVal_Str(Dt_Base, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(Dt_Base, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "入库人", cmbrkr.GetGh)
            Dt_Add_ColAndVal_Str(Dt_Base, "入库人姓名", cmbrkr.GetXm)
            Dt_Add_ColAndVal_Str(Dt_Base, "入库人部门", cmbrkr.GetBm)
            Dt_Add_ColAndVal_Str(Dt_Base, "生产任务单号", txtscrwdh.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            Dt_Add_ColAndVal_Str(Dt_Base, "成本合计", lbhjcb.Text)
            Dt_Add_ColAndVal_Str(Dt_Base, "重量合计", lbhjzl.Text)

            ' A nonzero LOC_Int_Prn_Emp_Row is passed as True.
            Prn_Fill_Dgv_To_DataTable(Dt_Detail, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            Fr_Rep = New FastReport.Report
            Fr_Rep.RegisterData(Fr_Ds)
            Fr_Rep.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                Fr_Rep.Load(_FrxFilename)
                Fr_Rep.Design()
            Else
                ' The default template is loaded first. In dialog mode it is replaced by the
                ' template chosen in the dialog, along with the chosen printer and copies.
                Fr_Rep.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Scrkd)
                Fr_Rep.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    Fr_Rep.Load(Application.StartupPath & "\" & frm.cmbprnfilename.Text)
                    Fr_Rep.PrintSettings.Printer = frm.CmbPrinter.Text             '设置代码打印机
                    Fr_Rep.PrintSettings.Copies = CInt(frm.NUDcopierNum.Value)    '设定参数值
                    ' Preview returns without calling Print; Finally still disposes the report and
                    ' the dialog.
                    If frm.Pre_Flag = True Then         '如果是使用打印预览的话
                        Fr_Rep.Show(True)
                        Return
                    End If
                Else
                    Fr_Rep.PrintSettings.Printer = _PrinterName          '设置代码打印机'
                End If
                Fr_Rep.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Runs on every path, including the early Exit Sub after a cancelled dialog.
            If Fr_Rep IsNot Nothing Then Fr_Rep.Dispose()
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        '关闭窗体
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button stays disabled during the save to block repeated clicks, and Finally
            ' re-enables it even when validation fails.
            Me.BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' A non-empty result from Save_dj counts as success and is the only case that clears
            ' the form; on failure the entries are kept.
            If Me.Save_dj("") <> "" Then Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_rkr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh_rkr.Click
        ' The picker starts from the current number, and its result is written back.
        Me.cmbrkr.SetGh(Select_gh(cmbrkr.GetGh))
    End Sub

    Private Sub BtnSelect_yggh_jsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh_jsr.Click
        Me.CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message and returns False. Any
    ''' exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim Tmp_Cpbh As String
        Dim Tmp_Sl As Decimal
        Dim Tmp_Flag As Boolean
        Try
            If Me.TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Mdl_公共子程序.Check_DGV_Re_Record("生产入库单", Me.DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            If Check_Gh_Exist(Me.cmbrkr.GetGh) = False Then
                MessageBox.Show("入库人工号不存在，请检查！")
                Return False
            End If
            If Check_Gh_Exist(Me.CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            ' The process name is checked only when one is entered; an empty value is allowed.
            If Me.cmbgx.Text <> "" Then
                If Check_arr_samp_strval(Mdl_填充.SysVal_scgx_name, Me.cmbgx.Text) = False Then
                    MessageBox.Show("您录入的工序名称不存在,请重新选择!" & vbCrLf & vbCrLf & "可以在【基础资料维护】--【产品辅助信息】--【生产工序】窗口添加")
                    Return False
                End If
            End If

            Tmp_Flag = False
            ' Rows with an empty product code are skipped. A non-numeric quantity counts as 0 and
            ' is rejected, so "abc" fails like 0 does. At least one row with a positive quantity
            ' is required.
            For Each row As DataGridViewRow In DGV.Rows
                Tmp_Cpbh = row.Cells("产品编号").Value.ToString
                Tmp_Sl = 0
                If Tmp_Cpbh = "" Then Continue For                           '对行数据进行一个判断
                If IsNumeric(row.Cells("数量").Value.ToString) Then Tmp_Sl = CDec(row.Cells("数量").Value.ToString)
                If Tmp_Sl <= 0 Then
                    ' The row number shown is 1-based, so grid index 0 is reported as row 1.
                    MessageBox.Show("第 " & row.Index + 1.ToString & " 行的产品的数量要求大于0！")
                    Return False
                Else
                    Tmp_Flag = True
                End If
            Next
            If Tmp_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            If Me.cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            Else
                ' The warehouse must match an entry in the combo box's own list.
                If Check_CMB_samp_strval(Me.cmbck, Me.cmbck.Text) = False Then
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

    '=已经确认过可以作废时调用此函数========================================================================
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' The reader is never opened in this function; it is only closed in Finally.
        Dim Rs As OleDb.OleDbDataReader = Nothing
        Dim Tmp_IntransactionFlag As Boolean = False
        ' This local hides the form field of the same name, so voiding does not change the form's
        ' loaded state.
        Dim Sou_Dj_Sh_Flag As Boolean
        Try
            ' State is read from the database, not from the form flags, so a stale form cannot
            ' void a document twice.
            If Ywdj_Read_State(Djbh, "生产入库单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            '从数据库判断原单据状态是已审核单据
            Sou_Dj_Sh_Flag = Ywdj_Read_State(Djbh, "生产入库单", "已审核")
            ' From here on, any exit must either commit or be rolled back.
            CNmain.BeginTransaction()
            Tmp_IntransactionFlag = True
            If Sou_Dj_Sh_Flag = True Then
                '在库存作废转单据前，必须要先进行转单据处理
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If
            ' 更新数据状态
            If Ywdj_Set_State(Djbh, "生产入库单", "作废", True) = False Then Return False
            '添加操作历史
            If Dj_Operation_History_Add("生产入库单", Djbh, "作废单据", "") = False Then Return False
            ' The flag is cleared right after the commit so that Finally does not roll back the
            ' committed work.
            CNmain.Commit()
            Tmp_IntransactionFlag = False
            Dj_ZF = True
        Catch ex As Exception
            If Tmp_IntransactionFlag = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Covers the early Return False paths inside the transaction, which bypass the Catch.
            If Tmp_IntransactionFlag = True Then CNmain.Rollback()
            If IsNothing(Rs) = False Then Rs.Close()
        End Try
    End Function
End Class
