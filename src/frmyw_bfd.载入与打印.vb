' Loads, checks, saves, prints, voids and posts stock for a scrap document (报废单) on a partial
' form. Load_Dj fills the header controls from one 业务单据 row and the grid DGV from its 业务单据明细 rows.
' It also sets the source and working audit and void flags that drive the panels, Lock_All and
' btnchg. Prn_Dj copies the form and grid into a three-table DataSet for a FastReport report to
' preview, print or design. BtnSave_Click runs Check_Save before Save_dj, and Dj_ZF voids a
' document inside a CNmain transaction. Dj_Do builds one negated stock record per detail line and
' passes each one to Sp.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Partial Public Class frmyw_bfd
    Inherits System.Windows.Forms.Form

    '相关表STRING

    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        '传入  参数:单据编号

        Dim Cur_IDX As Integer
        Dim rs As OleDb.OleDbDataReader = Nothing
        ' Nothing is turned into an empty string, so one check rejects both, and it returns False
        ' without a message.
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then Return False

        ' The grid is initialised only while no data source is bound, so reloading reuses the
        ' existing setup.
        If DGV.DataSource Is Nothing Then Dgv_init()
        ' Starting at -1 and incrementing before each row puts the first detail row at index 0.
        Cur_IDX = -1

        Try
            ' Single quotes in Djbh are doubled, so A'1 becomes 'A''1' inside the literal; with
            ' order by id and a single Read, only the first matching header row is used.
            SqlStr = "select 仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额," &
                "经手人,制单人, 单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期," &
                "审核日期,审核人,作废日期,作废人 " &
                 "from 业务单据 where 业务类型='报废单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            ' A missing document returns False after a message, and Finally still closes the
            ' reader and recalculates totals.
            If rs.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            rs.Read()
            Sou_djbh = rs("单据编号")

            '装载单头信息
            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = CDate(rs("日期"))
            cmbck.Text = rs("仓库")
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(rs("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(rs("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(rs("制单人"))

            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(rs("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(rs("生产任务单_单据编号"))
            ' The Sou_ flags keep the values as loaded, while the Dj_ copies are the working state
            ' the rest of the form reads.
            Sou_Dj_Sh_Flag = rs("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = rs("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag

            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rs("推送备注"))
            '已审核,显示面板.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(rs("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(rs("推送接收日期"))

                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(rs("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(rs("审核人"))

                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(rs("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(rs("作废日期"))
                End If

                ' Text dates are reformatted with OC_format_Date only when IsDate parses them, so
                ' empty or unparsable text is left unchanged.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)

                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
            End If


            '合计重量,数量,成本,
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计重量")).ToString(OC_format_Num)
            ' The cost total uses the LOA_Str_dj_xsd format, unlike the quantity and weight
            ' totals, which use OC_format_Num.
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计成本金额")).ToString(LOA_Str_dj_xsd)

            ' The fifth argument is True only when the loaded document is not audited, and a False
            ' result aborts the load with Finally still running.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("报废单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次  " &
                " from 业务单据明细 where 业务类型='报废单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            ' Each detail row appends a grid row at Cur_IDX, copies its columns, then has
            ' Re_Cmp_RowVal recompute the row starting from 数量.
            While rs.Read
                Cur_IDX += 1
                DGV.YwDjTable.Add_row(DGV, rs("产品编号"), Cur_IDX, "报废单", "")

                DGV.Rows(Cur_IDX).Cells("数量").Value = rs("数量")
                DGV.Rows(Cur_IDX).Cells("单品重量").Value = rs("单品重量")
                DGV.Rows(Cur_IDX).Cells("成本单价").Value = rs("成本单价")
                DGV.Rows(Cur_IDX).Cells("备注").Value = rs("备注")
                DGV.Rows(Cur_IDX).Cells("批次").Value = rs("批次")
                Re_Cmp_RowVal(Cur_IDX, "数量")
            End While

            ' A voided document has all its controls locked after loading.
            If Dj_ZF_Flag Then Lock_All()

            btnchg.Visible = Dj_Sh_Flag
            ' If the grid has no row 0, this throws, and the Catch reports the failure and returns
            ' False.
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True

        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs) Then rs.Close()
            ' Totals are recalculated on every exit path, including failures.
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' Both branches make the same call, so printing does not depend on the save button's
        ' state.
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub
    ''' <summary>
    ''' With no arguments it shows the print dialog, with _PrinterName it prints straight to that
    ''' printer, and with _Edit_Flag it opens _FrxFilename in the designer.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '_Edit_Flag为true时,将直接进入编辑状态
        '_PrinterName 不为空时,将直接打印到指定的打印机 
        Dim Frm_prn As frmprndj = Nothing
        Dim frx_new As FastReport.Report = Nothing
        Dim ds_prn As DataSet
        Dim dt1, dt2, dt3 As DataTable

        Try
            Frm_prn = New frmprndj(DGV, LOC_Str_PrnFile_Bfd, "报废单")
            If Not _Edit_Flag And _PrinterName = "" Then
                ' Cancelling the dialog exits before any report is built, and Finally disposes the
                ' dialog.
                If Not Frm_prn.ShowDialog() = DialogResult.OK Then Exit Sub
                If Frm_prn.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' The dialog is disposed and set to Nothing up front, so Finally does not dispose
                ' it a second time.
                Frm_prn.Dispose()
                Frm_prn = Nothing
            End If

            ' The report template binds to the table names 公司信息, 单据汇总 and 明细记录, so renaming them
            ' breaks its data sources.
            ds_prn = New DataSet
            dt3 = New DataTable
            dt3.TableName = "公司信息"
            ds_prn.Tables.Add(dt3)

            dt1 = New DataTable
            dt1.TableName = "单据汇总"
            ds_prn.Tables.Add(dt1)

            dt2 = New DataTable
            dt2.TableName = "明细记录"
            ds_prn.Tables.Add(dt2)

            Prn_Fill_Gsxx(dt3)
            Dt_Add_ColAndVal_Str(dt1, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt1, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt1, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt1, "经手人部门", CmbJsr.GetBm)

            Dt_Add_ColAndVal_Str(dt1, "单据状态", cmbDj_State.Text)
            ' 是否作废 is empty unless the document is voided.
            Dt_Add_ColAndVal_Str(dt1, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt1, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt1, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(dt1, "单据备注", cmbdjbz.Text)

            Dt_Add_ColAndVal_Str(dt1, "生产任务单号", txtscrwdh.Text)
            Dt_Add_ColAndVal_Str(dt1, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt1, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))

            Dt_Add_ColAndVal_Str(dt1, "成本合计", lbhjcb.Text)
            Dt_Add_ColAndVal_Str(dt1, "重量合计", lbhjzl.Text)

            Prn_Fill_Dgv_To_DataTable(dt2, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            frx_new = New FastReport.Report
            frx_new.RegisterData(ds_prn)
            frx_new.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                frx_new.Load(_FrxFilename)
                frx_new.Design()
            Else
                ' The default template is loaded first, and on the dialog path it is replaced by
                ' the file chosen in the dialog.
                frx_new.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Bfd)
                frx_new.PrintSettings.ShowDialog = False

                If _PrinterName = "" Then
                    ' Frm_prn is non-Nothing here, because an empty _PrinterName with _Edit_Flag
                    ' False means the dialog path was taken.
                    frx_new.Load(Application.StartupPath & "\" & Frm_prn.cmbprnfilename.Text)
                    frx_new.PrintSettings.Printer = Frm_prn.CmbPrinter.Text
                    frx_new.PrintSettings.Copies = Convert.ToInt32(Frm_prn.NUDcopierNum.Value)

                    If Frm_prn.Pre_Flag Then
                        ' Preview is shown modally and exits before Print, and the report is
                        ' disposed in Finally once the preview closes.
                        frx_new.Show(True)
                        Exit Sub
                    End If
                Else
                    frx_new.PrintSettings.Printer = _PrinterName

                End If
                frx_new.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbNewLine & ex.Message)
        Finally
            If Not IsNothing(frx_new) Then frx_new.Dispose()
            If Not IsNothing(Frm_prn) Then Frm_prn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        '检测完整性

        Dim rds As String
        Try
            ' Disabling the button on entry ignores repeated clicks while a save runs, and Finally
            ' re-enables it on every path.
            If BtnSave.Enabled Then
                BtnSave.Enabled = False
            Else
                Exit Sub
            End If

            If Not Check_Save() Then Exit Sub

            rds = Save_dj()
            ' The form is cleared only when Save_dj returns a non-empty string.
            If rds <> "" Then Clear_val()

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbNewLine & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    'BtnSelect_yggh_Click
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The picker starts from the current handler's number, and its result replaces it.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub
    'Check_Save
    Private Function Check_Save() As Boolean
        'SPXX
        Dim SpMC As String
        Dim loc_dec1 As Decimal
        Dim flag_has_sp As Boolean
        Try
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            ' Each product may appear in only one row.
            If Check_DGV_Re_Record("报废单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Not Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            flag_has_sp = False
            For Each Row_SPXX As DataGridViewRow In DGV.Rows
                ' Rows with an empty product are skipped. A non-numeric or non-positive quantity
                ' stops the check with a 1-based row number, so row Index 2 is reported as row 3.
                SpMC = Row_SPXX.Cells("产品编号").Value.ToString
                loc_dec1 = Decimal.Zero
                If SpMC = "" Then Continue For
                If IsNumeric(Row_SPXX.Cells("数量").Value.ToString) Then
                    loc_dec1 = Row_SPXX.Cells("数量").Value.ToString
                End If
                If loc_dec1 <= Decimal.Zero Then
                    MessageBox.Show("第 " & (Row_SPXX.Index + 1.ToString) & " 行的产品的数量要求大于0！")
                    Return False
                End If
                flag_has_sp = True
            Next

            ' At least one product row is required.
            If flag_has_sp = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If


            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            Else
                ' The warehouse text must match one of the combo box's own items.
                If Not Check_CMB_samp_strval(cmbck, cmbck.Text) Then
                    MessageBox.Show("仓库不存在!")
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    Function Dj_ZF(ByVal Djbh As String) As Boolean

        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim Tran_Beign As Boolean = False
        Dim flag_Sh As Boolean

        Try
            ' An already voided document is rejected before any transaction opens.
            If Ywdj_Read_State(Djbh, "报废单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            flag_Sh = Ywdj_Read_State(Djbh, "报废单", "已审核")

            ' Tran_Beign records an open transaction, so any Return False or exception before
            ' Commit leads to Rollback in Finally.
            CNmain.BeginTransaction()
            Tran_Beign = True

            If flag_Sh Then
                ' An audited document is first reversed through Dj_UnDo with the 作废单据 mode, then
                ' marked void and logged in the history.
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "报废单", "作废", True) Then Return False
            If Not Dj_Operation_History_Add("报废单", Djbh, "作废单据", "") Then Return False

            CNmain.Commit()
            Tran_Beign = False
            Dj_ZF = True
            Return True

        Catch ex As Exception
            If Tran_Beign Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Tran_Beign Then CNmain.Rollback()
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Dj_Do opens no transaction of its own, reads the document through frmFrom_djbh_in, and posts
    ''' one stock record per detail line.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Mode As String, ByVal Check_FKC_Flag As Boolean)
        '参数"审核"或"反审"
        '反审与审核相反,增加扣减,扣减增加
        Dim Dd_child_Ck As frmFrom_djbh_in
        Dim LOC_spkc As Decimal
        Dim j As Integer
        Dim loc_Sl1, loc_Je1 As Decimal
        Try
            Dd_child_Ck = New frmFrom_djbh_in("")
            Dd_child_Ck.Read_Dj(djbh, "报废单")
            ' Rec_num is -1 when the document is not found; otherwise it is the last line index,
            ' so ReDim to Rec_num gives exactly the entries for 0 To Rec_num.
            If Dd_child_Ck.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            If Check_FKC_Flag Then
                ' The stock check runs only when the caller passes Check_FKC_Flag.
                If Not Sp.SPKC_Check_FKC(Dd_child_Ck.Spbh, Dd_child_Ck.SL, Dd_child_Ck.Ret_ck, True) Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If

            ReDim Sp.Kcdtb_Arr(Dd_child_Ck.Rec_num)

            '检测产品是否
            If Not Check_Dgv_Cpbh_Exist(Nothing, Dd_child_Ck.Spbh) Then Return False
            For j = 0 To Dd_child_Ck.Rec_num
                ' Positive stock is capped at the line quantity and recorded negated with its
                ' batch: stock 5 on a line of 8 adds -5, stock 10 adds -8, and stock 0 adds
                ' nothing.
                LOC_spkc = Sp.Get_SP_KCSL(Dd_child_Ck.Spbh(j), Dd_child_Ck.Ret_ck, 3)
                If LOC_spkc > Decimal.Zero Then
                    If LOC_spkc > Dd_child_Ck.SL(j) Then LOC_spkc = Dd_child_Ck.SL(j)
                    Sp.Kcbs_add(Dd_child_Ck.Spbh(j), LOC_spkc * -1, Dd_child_Ck.Ret_ck, Dd_child_Ck.PC(j))
                End If

                ' The line quantity and amount are negated, so SL 8 and JE 40 become Sl -8 and Je
                ' -40, and the cost price and cost amount copy Dj and Je.
                loc_Sl1 = Dd_child_Ck.SL(j) * -1
                loc_Je1 = Dd_child_Ck.JE(j) * -1

                Sp.Kcdtb_Arr(j).Ywlx = "报废单"
                Sp.Kcdtb_Arr(j).Djbh = djbh
                Sp.Kcdtb_Arr(j).Dwlx = ""
                Sp.Kcdtb_Arr(j).Dwlx_dwbh = ""
                Sp.Kcdtb_Arr(j).Dwlx_dwmc = ""
                Sp.Kcdtb_Arr(j).Rq = Dd_child_Ck.Ret_Rq
                Sp.Kcdtb_Arr(j).Ck = Dd_child_Ck.Ret_ck
                Sp.Kcdtb_Arr(j).Cpbh = Dd_child_Ck.Spbh(j)
                Sp.Kcdtb_Arr(j).Sl = loc_Sl1
                Sp.Kcdtb_Arr(j).Dj = Dd_child_Ck.Dj(j)
                Sp.Kcdtb_Arr(j).Je = loc_Je1
                Sp.Kcdtb_Arr(j).Cbdj = Sp.Kcdtb_Arr(j).Dj
                Sp.Kcdtb_Arr(j).Cbje = Sp.Kcdtb_Arr(j).Je
                Sp.Kcdtb_Arr(j).Gh = Dd_child_Ck.Ret_ZDR
                Sp.Kcdtb_Arr(j).Jqbh = Dd_child_Ck.Ret_Jqbh
                Sp.Kcdtb_Arr(j).PC = Dd_child_Ck.PC(j)
                ' The loop stops at the first record that fails to post, returning False after the
                ' earlier lines were already passed on.
                If Not Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(j)) Then Return False
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbNewLine & ex.Message)
            Return False
        End Try

    End Function
End Class
