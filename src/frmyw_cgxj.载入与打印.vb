' Loads a stored purchase-inquiry document (业务类型 '采购询价') into the form, prints it through
' FastReport, saves it after validation, and voids it. Load_Dj reads one header row from 业务单据 and
' fills the controls and the shared flags Sou_Dj_Sh_Flag, Dj_Sh_Flag and Dj_ZF_Flag. It then has
' the grid's YwDjTable prepare the rows and adds one grid row per record in 业务单据明细. Prn_Dj reads
' those same controls and the grid back into a DataSet of four named tables that the report file
' binds to. BtnSave_Click runs Check_Save before Save_dj, and Dj_ZF changes the void state and
' writes its history entry inside one transaction on CNmain.
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Partial Public Class frmyw_cgxj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the header was found and every step through the detail rows finished;
    ''' any exception shows a message and returns False. The Finally block closes the reader and
    ''' calls Re_Cmp_HjVal even after a failure, so the total labels are recomputed from whatever
    ''' rows were loaded.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        ' Nothing is turned into an empty string, so both a missing and an empty number end here
        ' with False.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' The grid is built only on the first load, when it has no data source yet.
        If DGV.DataSource Is Nothing Then
            Dgv_init()
        End If
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim RowIndex = -1
        Try
            ' Single quotes are doubled, so a number such as A'1 becomes A''1 inside the SQL
            ' literal. The order by id decides which header row the single Read below picks if
            ' several match.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,转入仓库,单据备注,合计数量,合计重量,合计金额,生产状态,经手人,制单人,有效日期,付款方式,交货方式,负责人,单据状态,其它约定事项,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='采购询价' and 单据编号='" & Djbh.Replace("'", "''") & "'" & " order by id"
            If Not IsNothing(Dr) Then
                Dr.Close()
            End If
            ' RunSql hands back the open reader through Dr, which is then tested for rows.
            CNmain.RunSql(SqlStr, Dr)
            If Not Dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            Dr.Read()
            ' The number is taken from the stored row rather than from the argument.
            Sou_djbh = Dr.Item("单据编号")
            TxtDjbh.Text = Sou_djbh
            Uc_Gys1.SetBh(Dr("单位编号").ToString)
            DTPrq.Value = Dr.Item("日期")
            DTPyxrq.Value = Dr.Item("有效日期")
            CmbJsr.SetGh(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("经手人")))
            cmbdjbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("单据备注"))
            cmbcg_type.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("转入仓库"))
            Lbgh.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("制单人"))
            cmbDj_State.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("单据状态"))
            cmbfkfs.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("付款方式"))
            cmbjhfs.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("交货方式"))
            cmbfzr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("负责人"))
            TxtOther_ydsx.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("其它约定事项"))
            LBhjsl.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计重量")).ToString(OC_format_Num)
            lbhjje.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(Dr.Item("合计金额")).ToString(OC_format_Num)
            ' The Sou_ flags keep the state as loaded and the Dj_ flags are the working copies;
            ' both start out equal here.
            Sou_Dj_Sh_Flag = Dr.Item("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = Dr.Item("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            cmbsendywlx.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("推送给业务"))
            cmbsendbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("推送备注"))
            ' The push, approval and void details are filled only for an approved document.
            ' Because the void panel is nested inside, a voided but unapproved document shows no
            ' void details, yet it is still locked further down.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("状态更新日期"))
                lbrecrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("推送接收日期"))
                Pansh.Visible = True
                lbshrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("审核日期"))
                lbshr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("审核人"))
                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("作废人"))
                    lbzfrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(Dr.Item("作废日期"))
                End If
                ' Only text that parses as a date is reformatted with OC_format_Date; an empty
                ' field leaves its label empty.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
            End If
            ' Not Sou_Dj_Sh_Flag is passed, so this call gets a different argument for approved
            ' and unapproved documents. A False result ends the load before any detail row is
            ' added.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("采购询价", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,备注,税后单价 " &
                      " from 业务单据明细 where 业务类型='采购询价' and 单据编号='" & Djbh.Replace("'", "''") & "'" & " order by id"
            If Not IsNothing(Dr) Then
                Dr.Close()
            End If
            CNmain.RunSql(SqlStr, Dr)
            ' RowIndex starts at -1, so the first detail record goes into grid row 0.
            Do While Dr.Read
                RowIndex = RowIndex + 1
                DGV.YwDjTable.Add_row(DGV, Dr.Item("产品编号"), RowIndex, "采购询价", Uc_Gys1.GetBh())
                DGV.Rows(RowIndex).Cells("数量").Value = Dr("数量")
                DGV.Rows(RowIndex).Cells("不含税单价").Value = Dr("单价")
                DGV.Rows(RowIndex).Cells("折扣").Value = Dr.Item("折扣")
                DGV.Rows(RowIndex).Cells("税率").Value = Dr.Item("税率")
                DGV.Rows(RowIndex).Cells("备注").Value = Dr.Item("备注")
                DGV.Rows(RowIndex).Cells("单品重量").Value = Dr.Item("单品重量")
                ' The row is first recomputed from quantity and the pre-tax price. The stored
                ' after-tax price is then written and the row recomputed again, keyed on 含税单价, so
                ' that stored price is applied after the pre-tax values.
                Re_Cmp_RowVal(RowIndex, "数量")
                DGV.Rows(RowIndex).Cells("含税单价").Value = Dr.Item("税后单价")
                Re_Cmp_RowVal(RowIndex, "含税单价")
            Loop
            '装入图片
            ywdj_pic.ywdj_pic.load_ywdj_pic("采购询价", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is locked once all of its values are in place.
            If Dj_ZF_Flag Then Lock_All()
            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(Dr) Then
                Dr.Close()
            End If
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' Works in three modes. With no printer and no edit flag, the frmprndj dialog picks the report
    ''' file, printer, copies and preview. A given _PrinterName prints straight to that printer.
    ''' _Edit_Flag opens _FrxFilename in the designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim FrmPrn As frmprndj = Nothing
        Try
            '初始化数据--------------------------------------------------------------------------------------------------------------------
            FrmPrn = New frmprndj(DGV, LOC_Str_PrnFile_Cgxj, "采购询价")
            ' The dialog is shown only in interactive mode; cancelling it leaves without printing.
            ' In the other modes it is disposed at once and set to Nothing.
            If Not _Edit_Flag And _PrinterName = "" Then
                If FrmPrn.ShowDialog <> DialogResult.OK Then Exit Sub
                ' Picture paths are put into the grid before the grid is copied into 明细记录, so the
                ' report can reach them.
                If FrmPrn.chkpic.Checked Then
                    cpbh_set_picpath_to_DGV(DGV, True)
                End If
            Else
                FrmPrn.Dispose()
                FrmPrn = Nothing
            End If
            ' The table names are what the report file binds to, so renaming a table breaks the
            ' matching report fields.
            Dim dataset As New DataSet
            Dim dt_gsxx, dt_gysxx, dt_djhz, dt_mxjl As DataTable
            dt_gsxx = New DataTable
            dt_gsxx.TableName = "公司信息"
            dataset.Tables.Add(dt_gsxx)
            dt_gysxx = New DataTable
            dt_gysxx.TableName = "供应商信息"
            dataset.Tables.Add(dt_gysxx)
            dt_djhz = New DataTable
            dt_djhz.TableName = "单据汇总"
            dataset.Tables.Add(dt_djhz)
            dt_mxjl = New DataTable
            dt_mxjl.TableName = "明细记录"
            dataset.Tables.Add(dt_mxjl)
            Prn_Fill_Gsxx(dt_gsxx)
            Prn_Fill_Gysxx(dt_gysxx, Uc_Gys1.GetBh)
            Dt_Add_ColAndVal_Str(dt_djhz, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_djhz, "经手人", CmbJsr.GetGh())
            Dt_Add_ColAndVal_Str(dt_djhz, "经手人姓名", CmbJsr.GetXm())
            Dt_Add_ColAndVal_Str(dt_djhz, "经手人部门", CmbJsr.GetBm())
            Dt_Add_ColAndVal_Str(dt_djhz, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt_djhz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_djhz, "有效日期", DTPyxrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_djhz, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "采购类型", cmbcg_type.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "付款方式", cmbfkfs.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "交货方式", cmbjhfs.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "负责人", cmbfzr.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "其它约定事项", TxtOther_ydsx.Text)
            Dt_Add_ColAndVal_Str(dt_djhz, "数量合计", LBhjsl.Text)
            ' The second quantity total is summed from the grid itself, not read from a label.
            Dt_Add_ColAndVal_Str(dt_djhz, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The tax-inclusive total from lbhjje and the pre-tax total from lbhjsqje are each
            ' written under two column names. All four use the LOC_Str_Prn_JE_Xsd format.
            Dt_Add_ColAndVal_Str(dt_djhz, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_djhz, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_djhz, "税前金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_djhz, "不含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjsqje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_djhz, "重量合计", lbhjzl.Text)
            ' Grid rows are copied into 明细记录 keyed on 产品编号, with LOC_Int_Prn_Emp_Row passed along.
            Prn_Fill_Dgv_To_DataTable(dt_mxjl, DGV, LOC_Int_Prn_Emp_Row, "产品编号")
            Using rpt As New FastReport.Report()
            rpt.RegisterData(dataset)
            rpt.PrintSettings.ShowDialog = False
            '设置报表源------------------------------------------------------------------------------------------------------------------------------------------------------
            If _Edit_Flag Then
                rpt.Load(_FrxFilename)
                rpt.Design()
            Else
                rpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Cgxj)
                rpt.PrintSettings.ShowDialog = False
                ' The dialog is still alive here, because an empty printer name without the edit
                ' flag took the dialog branch. The report file chosen in the dialog replaces the
                ' one loaded just above.
                If _PrinterName = "" Then
                    rpt.Load(Application.StartupPath & "\" & FrmPrn.cmbprnfilename.Text)
                    rpt.PrintSettings.Printer = FrmPrn.CmbPrinter.Text
                    rpt.PrintSettings.Copies = CInt(FrmPrn.NUDcopierNum.Value)
                    If FrmPrn.Pre_Flag Then
                        ' Preview returns without printing, and the Using block and Finally still
                        ' dispose the report and dialog.
                        rpt.Show(True)
                        Exit Sub
                    End If
                Else
                    rpt.PrintSettings.Printer = _PrinterName
                End If
                rpt.Print()
            End If
            End Using
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Disposes the dialog on every path that kept it, including preview and errors.
            If FrmPrn IsNot Nothing Then FrmPrn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            ' Disabling the button while saving stops repeated clicks from starting a second save.
            ' Finally re-enables it even when validation fails or Save_dj throws.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' The form is cleared only when Save_dj returns a non-empty string.
            If Save_dj() <> "" Then Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure with a message: supplier
    ''' chosen, supplier not stopped, number entered, handler exists, no duplicate product, each
    ''' product row with quantity above 0, at least one product row, then the validity date.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim barcode As String
        Try
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("请先选择供应商！")
                Return False
            End If
            If Gys.Check_Stop_gysbh_FLag(Uc_Gys1.GetBh()) = True Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Uc_Gys1.cmbgys.Focus()
                Return False
            End If
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh()) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If Check_DGV_Re_Record("采购询价", DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            Dim p_exist As Boolean = False
            For Each Dr As DataGridViewRow In DGV.Rows
                barcode = Dr.Cells("产品编号").Value.ToString
                Dim sl As Decimal = 0
                ' Rows with an empty product number are skipped, such as a blank entry row. They
                ' are neither checked nor counted as products.
                If barcode = "" Then
                    Continue For
                Else
                    ' A quantity that is not numeric stays 0 and therefore fails the
                    ' greater-than-0 check.
                    If IsNumeric(Dr.Cells("数量").Value.ToString) Then sl = CDec(Dr.Cells("数量").Value.ToString)
                    If sl <= 0 Then
                        MessageBox.Show("第 " & Dr.Index + 1.ToString & " 行的产品的数量要求大于0！")
                        Return False
                    End If
                End If
                p_exist = True
            Next
            If p_exist = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            ' The dates are compared as strings formatted with OC_format_Date, so the result
            ' follows the text order of that format's output.
            If DTPyxrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns False without opening a transaction when the document is already voided.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim TransFlag As Boolean = False
        Try
            If Ywdj_Read_State(Djbh, "采购询价", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' TransFlag marks that a transaction is open. If setting the state or adding the
            ' history entry returns False, the Return leaves the flag True and Finally rolls back,
            ' so neither change is kept without the other.
            CNmain.BeginTransaction()
            TransFlag = True
            If Ywdj_Set_State(Djbh, "采购询价", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("采购询价", Djbh, "作废单据", "") = False Then Return False
            CNmain.Commit()
            ' The flag is cleared after Commit so that Finally does not roll back a committed
            ' void.
            TransFlag = False
            Return True
        Catch ex As Exception
            If TransFlag Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If TransFlag Then CNmain.Rollback()
            If Not IsNothing(Dr) Then
                Dr.Close()
            End If
        End Try
    End Function
End Class
