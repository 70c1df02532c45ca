' Loads a saved purchase-arrival document (采购到货单) into this form, prints it through FastReport,
' checks and saves edits, and voids or un-voids it. Load_Dj reads one header row from 业务单据 into
' the form's controls and sets the approval and void flags. It then adds one grid row per record
' in 业务单据明细 and recalculates each row and the totals. Prn_Dj builds its report data from what is
' on screen, not from the database. Dj_ZF and Dj_CXZF each open a transaction on CNmain, call
' Dj_UNDo or Dj_Do, change the void flag and log the operation, and commit only when every step
' returns True.
Imports lanrinia.MyDJ
Imports lanrinia.MyPb
Imports lanrinia.MyProg
Imports lanrinia.MyQuery
Imports lanrinia.MyInv
Imports lanrinia.MyYgxx
Imports lanrinia.MyDb

Partial Public Class frmyw_cgdhd
    Inherits System.Windows.Forms.Form

    '装入单据的ID号
    '装入单据的作废标记

    ' 装入单据
    Public Function Load_Dj(ByVal Djbh As String, ByVal Copy_Flag As Boolean) As Boolean
        ' Res is reused for the header query and then the detail query, and the Finally block
        ' closes whichever reader is open.
        Dim Res As OleDb.OleDbDataReader
        Dim i As Integer
        Dim temp_decimal_ddsl As Decimal ' 订单数量需求
        Dim temp_decimal_alreadyrksl As Decimal '已入库数量
        Dim temp_decimal_alreadycksl As Decimal '已出库数量
        Dim temp_decimal_pdqsl As Decimal '盘点区数量
        Dim temp_decimal_pdqje As Decimal '盘点区金额
        Dim temp_decimal_yksl As Decimal '亏损数量

        ' A Nothing number becomes "" so one check covers both; an empty number returns False
        ' before the form or the database is touched.
        If Djbh Is Nothing Then
            Djbh = ""
        End If
        If Djbh = "" Then
            Load_Dj = False
            Exit Function
        End If
        ' The grid columns are set up only when the grid has no data source, so that the named
        ' cells used below, such as 到货数量, exist before any rows are added.
        If Me.DGV.DataSource Is Nothing Then
            Dgv_init() '初始化dgv
        End If
        Res = Nothing
        ' i starts at -1 because it is incremented before each row is added, so the first detail
        ' record goes into grid row 0.
        i = -1
        Try
            ' Single quotes in Djbh are doubled so the number stays inside the SQL string literal.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,转入仓库,单据备注,合计数量,合计重量 ,生产状态,经手人,制单人,交货日期, 单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,生产任务单_单据编号 from 业务单据 where 业务类型='采购到货单' and 单据编号='" + Djbh.Replace("'", "''") + "' order by id"
            If Not IsNothing(Res) Then
                Res.Close()
            End If
            Call CNmain.RunSql(SqlStr, Res)
            ' No matching header returns False, but the Finally block still runs and recalculates
            ' the totals.
            If Not Res.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Load_Dj = False
                Exit Function
            End If
            ' Only the first header row is used.
            Call Res.Read()
            ' With Copy_Flag False the document's own number and dates are shown and kept in
            ' Sou_djbh. With Copy_Flag True the form keeps its current number and dates, so the
            ' content is loaded under a different number.
            If Copy_Flag = False Then
                Sou_djbh = CType(Res("单据编号"), String)
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = CType(Res("日期"), DateTime)
                DTPjhrq.Value = CType(Res("交货日期"), DateTime)
            End If
            Uc_Gys1.SetBh(Res("单位编号").ToString)
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Res("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Res("单据备注"))
            cmbcg_type.Text = OC_DbFiledVal_Ret_StrVal(Res("转入仓库"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Res("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Res("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Res("生产任务单_单据编号"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Res("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Res("合计重量")).ToString(OC_format_Num)
            ' A copy starts as neither approved nor voided. The Sou_ flags are not assigned in
            ' this branch, so they keep whatever values they held before.
            If Copy_Flag = True Then
                Dj_Sh_Flag = False
                Dj_ZF_Flag = False
            Else
                Sou_Dj_Sh_Flag = CType(Res("已审核"), Boolean)
                Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = CType(Res("作废"), Boolean)
                Dj_ZF_Flag = Sou_Dj_ZF_Flag

                cmbsendywlx.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("推送给业务"))
                cmbsendbz.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("推送备注"))
                ' The send, approval and void panels appear only for approved documents, so a void
                ' flag on an unapproved document shows no void panel.
                If Dj_Sh_Flag Then
                    Pansendstate.Visible = True

                    lbDj_Staterq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("状态更新日期"))
                    lbrecrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("推送接收日期"))

                    Pansh.Visible = True
                    lbshrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("审核日期"))
                    lbshr.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("审核人"))

                    If Dj_ZF_Flag Then
                        Panzf.Visible = True

                        lbzfr.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("作废人"))
                        lbzfrq.Text = Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Res("作废日期"))
                    End If

                    ' Each date is reformatted only when its text parses as a date, so empty or
                    ' unparseable values are shown as read.
                    If IsDate(lbDj_Staterq.Text) Then
                        lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(Mdl_全局变量.OC_format_Date)
                    End If
                    If IsDate(lbrecrq.Text) Then
                        lbrecrq.Text = CDate(lbrecrq.Text).ToString(Mdl_全局变量.OC_format_Date)
                    End If
                    If IsDate(lbshrq.Text) Then
                        lbshrq.Text = CDate(lbshrq.Text).ToString(Mdl_全局变量.OC_format_Date)
                    End If
                    If IsDate(lbzfrq.Text) Then
                        lbzfrq.Text = CDate(lbzfrq.Text).ToString(Mdl_全局变量.OC_format_Date)
                    End If
                End If
            End If
            ' The setting passed here depends on whether the source document was approved. If this
            ' call fails, loading stops with False.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购到货单", Djbh, Me.DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then
                Load_Dj = False
                Exit Function
            End If
            ' Details are ordered by id so the grid rows keep the order in which they were stored.
            SqlStr = "select 单据编号,产品编号,数量 ,单品重量,备注,订单单据编号   from 业务单据明细 where 业务类型='采购到货单' and 单据编号='" + Djbh.Replace("'", "''") + "' order by id"
            If Not IsNothing(Res) Then
                Res.Close()
            End If
            Call CNmain.RunSql(SqlStr, Res)
            Do While Res.Read
                i += 1
                ' Each new row gets index i and the current supplier number, so it lines up with
                ' Me.DGV.Rows(i) below.
                DGV.YwDjTable.Add_row(Me.DGV, CType(Res("产品编号"), String), i, "采购到货单", Uc_Gys1.GetBh)

                Me.DGV.Rows(i).Cells("到货数量").Value = Res("数量")
                Me.DGV.Rows(i).Cells("备注").Value = Res("备注")
                Me.DGV.Rows(i).Cells("采购订单编号").Value = Res("订单单据编号")
                temp_decimal_ddsl = 0
                temp_decimal_alreadyrksl = 0
                temp_decimal_alreadycksl = 0
                temp_decimal_pdqsl = 0
                temp_decimal_pdqje = 0
                temp_decimal_yksl = 0
                ' Looks up figures for this product on the linked 采购订单. Only the order quantity
                ' and pdqsl are shown, the latter as 已到货数. If the lookup returns False, both cells
                ' show 0.
                If Mdl_公共子程序.Get_YwdjMx_Cp_sl_alreadyrksl_alreadycksl_pdqsl_pdqje_yksl_from_DjbhANDCpbh("采购订单", "采购到货单", CType(Res("订单单据编号"), String), CType(Res("产品编号"), String), temp_decimal_ddsl, temp_decimal_alreadyrksl, temp_decimal_alreadycksl, temp_decimal_pdqsl, temp_decimal_pdqje, temp_decimal_yksl) Then
                    Me.DGV.Rows(i).Cells("订单数").Value = temp_decimal_ddsl
                    Me.DGV.Rows(i).Cells("已到货数").Value = temp_decimal_pdqsl
                Else
                    Me.DGV.Rows(i).Cells("订单数").Value = 0
                    Me.DGV.Rows(i).Cells("已到货数").Value = 0
                End If

                Me.DGV.Rows(i).Cells("单品重量").Value = Res("单品重量")
                ' The row is recalculated only after quantity and unit weight are both set, since
                ' these feed the row values.
                Me.Re_Cmp_RowVal(i, "到货数量") '更新行金额汇总
            Loop
            ' Pictures are loaded by the source number Djbh but then tied to TxtDjbh.Text, which
            ' for a copy is the form's own number.
            Call ywdj_pic.load_ywdj_pic("采购到货单", Djbh, UC_ywdj_pic_list1)
            Call ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            Call lbdispic_text()
            ' A voided document locks every control, and the change button is offered only for
            ' approved documents.
            If Dj_ZF_Flag Then Call Lock_All()
            btnchg.Visible = Dj_Sh_Flag
            Me.DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Load_Dj = True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & ControlChars.CrLf & ex.Message)
            Load_Dj = False
        Finally
            ' Finally runs on every exit, including the early Exit Function paths. It closes the
            ' reader, recalculates the totals, and shows the create-receipt button only when the
            ' source was approved and not voided.
            If Not IsNothing(Res) Then
                Res.Close()
            End If
            Me.Re_Cmp_HjVal()
            If Sou_Dj_Sh_Flag And Not Sou_Dj_ZF_Flag Then Me.btncreat_cgysd.Visible = True
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' There are three modes. With no printer and no edit flag, the print dialog is shown first.
    ''' With a printer name, the report prints straight to it. With the edit flag, the designer
    ''' opens on _FrxFilename.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim prndj As frmprndj = Nothing
        Dim rpt As FastReport.Report = Nothing
        Dim ds As DataSet
        Dim dt_dwxx As DataTable
        Dim dt_gysxx As DataTable
        Dim dt_djhz As DataTable
        Dim dt_mxjl As DataTable
        Try
            prndj = New frmprndj(DGV, LOC_Str_PrnFile_Cgdhd, "采购到货单")
            If _Edit_Flag = False And _PrinterName = "" Then
                If prndj.ShowDialog <> DialogResult.OK Then
                    Exit Sub
                End If
                If prndj.chkpic.Checked = True Then '产品编号设置为照片路径
                    Mdl_公共子程序.cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                ' When the dialog is not used it is disposed and set to Nothing, so later code and
                ' the Finally block must not rely on it.
                prndj.Dispose()
                prndj = Nothing
            End If
            ' RegisterData exposes each table under its TableName, so these four names are what
            ' the report template sees.
            ds = New DataSet
            dt_dwxx = New DataTable
            dt_dwxx.TableName = "公司信息"
            ds.Tables.Add(dt_dwxx)
            dt_gysxx = New DataTable
            dt_gysxx.TableName = "供应商信息"
            ds.Tables.Add(dt_gysxx)
            dt_djhz = New DataTable
            dt_djhz.TableName = "单据汇总"
            ds.Tables.Add(dt_djhz)
            dt_mxjl = New DataTable
            dt_mxjl.TableName = "明细记录"
            ds.Tables.Add(dt_mxjl)
            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(dt_dwxx)
            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gysxx(dt_gysxx, Uc_Gys1.GetBh)
            ' The 单据汇总 table gets one row of string columns taken from the current on-screen
            ' values, so unsaved edits are printed.
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "单据编号", TxtDjbh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "制单工号", Lbgh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "制单姓名", Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "经手人", CmbJsr.GetGh())
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "经手人姓名", CmbJsr.GetXm())
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "经手人部门", CmbJsr.GetBm())
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "单据状态", cmbDj_State.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "生产任务单号", txtscrwdh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "是否作废", IIf(Dj_ZF_Flag, "作废", ""))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "交货日期", DTPjhrq.Value.ToString(OC_format_Date))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "单据备注", cmbdjbz.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "采购类型", cmbcg_type.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(dt_djhz, "数量合计", LBhjsl.Text)
            ' A non-zero LOC_Int_Prn_Emp_Row passes True, and 产品编号 is the column handed to the
            ' fill routine.
            Fastreport_Prn.Mdl_prn.Prn_Fill_Dgv_To_DataTable(dt_mxjl, Me.DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            rpt = New FastReport.Report
            rpt.RegisterData(ds)
            rpt.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                rpt.Load(_FrxFilename)
                rpt.Design()
            Else
                ' The default template is always loaded first; in dialog mode the template chosen
                ' in the dialog is then loaded over it, along with the printer and copy count.
                rpt.Load(Application.StartupPath + "\" + LOC_Str_PrnFile_Cgdhd)
                rpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    rpt.Load(Application.StartupPath + "\" + prndj.cmbprnfilename.Text)
                    rpt.PrintSettings.Printer = prndj.CmbPrinter.Text
                    rpt.PrintSettings.Copies = prndj.NUDcopierNum.Value
                    ' Preview shows the report and returns without printing; the Finally block
                    ' still disposes the report and the dialog.
                    If prndj.Pre_Flag Then
                        rpt.Show(True)
                        Exit Sub
                    End If
                Else
                    rpt.PrintSettings.Printer = _PrinterName
                End If
                rpt.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & ControlChars.CrLf & ex.Message)
        Finally
            If Not IsNothing(rpt) Then rpt.Dispose()
            If Not IsNothing(prndj) Then prndj.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Disabling the button blocks a second click while saving, and Finally turns it back on even
    ''' when validation exits early. The form is cleared only when Save_dj returns a non-empty
    ''' value.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If Me.BtnSave.Enabled = False Then Exit Sub
            Me.BtnSave.Enabled = False
            If Not Check_Save() Then Exit Sub
            If Save_dj() <> "" Then Call Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: supplier exists, supplier not
    ''' stopped, number present, handler exists, no duplicate products, then per-row quantities. Any
    ''' exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim sr As DataGridViewRow
        Dim temp_cpbh As String
        Dim flag_have_cpdm As Boolean
        Dim temp_decimal As Decimal
        Try
            If Me.Uc_Gys1.Check_gys_Exist = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If
            If Gys.Check_Stop_gysbh_FLag(Me.Uc_Gys1.GetBh) Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Me.Uc_Gys1.cmbgys.Focus()
                Return False
            End If
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Not Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If Mdl_公共子程序.Check_DGV_Re_Record("采购到货单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            flag_have_cpdm = False
            For Each sr In Me.DGV.Rows
                temp_cpbh = sr.Cells("产品编号").Value.ToString
                temp_decimal = 0
                If temp_cpbh = "" Then
                Else
                    ' A quantity that is not numeric stays 0 and is rejected as zero.
                    If IsNumeric(sr.Cells("到货数量").Value.ToString) Then
                        temp_decimal = sr.Cells("到货数量").Value.ToString
                    End If
                    If temp_decimal = 0 Then
                        ' "1" is converted to a number and added to the zero-based index, so row
                        ' index 0 is reported as row 1.
                        MessageBox.Show("第 " & sr.Index + "1".ToString & " 行的产品的数量不能为0！")
                        Return False
                    End If
                    ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is
                    ' non-zero; zero is rejected either way.
                    If temp_decimal < 0 And Mdl_全局变量.LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                        MessageBox.Show("第 " & sr.Index + "1".ToString & " 行的产品的数量要求大于0！")
                        Return False
                    End If
                    flag_have_cpdm = True
                End If
            Next
            ' Rows with an empty product number are skipped, but at least one filled row is
            ' required.
            If flag_have_cpdm = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & ControlChars.CrLf & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Voiding is refused if the document is already void. Otherwise the undo call, the state
    ''' change and the history entry run in one transaction, and any False result returns early.
    ''' </summary>
    Public Function Dj_ZF(Djbh As String) As Boolean
        Dim Res As OleDb.OleDbDataReader = Nothing
        Dim tran_flag As Boolean
        tran_flag = False
        Try
            If Ywdj_Read_State(Djbh, "采购到货单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' tran_flag marks an open transaction. Every early Return leaves it True, so Finally
            ' rolls back and nothing is committed unless all three steps succeed.
            CNmain.BeginTransaction()
            tran_flag = True

            If Dj_UNDo(Djbh) = False Then
                Return False
            End If
            If Ywdj_Set_State(Djbh, "采购到货单", "作废", True) = False Then
                Return False
            End If
            '写操作历史
            If Dj_Operation_History_Add("采购到货单", Djbh, "作废单据", "") = False Then
                Return False
            End If

            CNmain.Commit()
            tran_flag = False
            Return True
        Catch ex As Exception
            If tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_flag Then CNmain.Rollback()
            If Not IsNothing(Res) Then
                Res.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Un-voiding is refused unless the document is currently void. It follows the same transaction
    ''' pattern as Dj_ZF but calls Dj_Do with True instead of Dj_UNDo.
    ''' </summary>
    Public Function Dj_CXZF(Djbh As String) As Boolean
        Dim Res As OleDb.OleDbDataReader = Nothing
        Dim tran_flag As Boolean
        tran_flag = False
        Try
            If Ywdj_Read_State(Djbh, "采购到货单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            tran_flag = True

            '入库单更新入库库存
            If Dj_Do(Djbh, True) = False Then
                Return False
            End If
            If Ywdj_Set_State(Djbh, "采购到货单", "作废", False) = False Then
                Return False
            End If
            '写操作历史
            If Dj_Operation_History_Add("采购到货单", Djbh, "撤消作废", "") = False Then
                Return False
            End If
            ' Clearing tran_flag after the commit stops Finally from rolling back work that is
            ' already committed.
            If tran_flag Then CNmain.Commit()
            tran_flag = False
            Return True
        Catch ex As Exception
            If tran_flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If tran_flag Then CNmain.Rollback()
            If Not IsNothing(Res) Then
                Res.Close()
            End If
        End Try
    End Function

End Class
