' Loads a stored 其它入库 or 其它出库 document (header row plus detail rows) into the form's controls and
' grid, then prints, validates, saves and voids it. Load_Dj fills the controls and sets the 已审核
' and 作废 flags; those flags then decide which panels show, whether expiry dates are recomputed and
' whether the form is locked. Prn_Dj builds its print data from the controls and grid, not from
' the database, so it prints whatever is currently on screen. The save button runs Check_Save
' before Save_dj. Dj_ZF runs the optional undo, the state change and the history entry inside one
' CNmain transaction.
Imports System.Data.OleDb

Partial Public Class frmyw_qtcrk
    Inherits Form

    Function Load_Dj(ByVal Djbh As String) As Boolean
        '根据传入的单据编号,装入主、从表的单据数据
        Dim myRdr As OleDbDataReader = Nothing
        ' Starts at -1 so the first detail row read gets grid index 0.
        Dim DGVChildRowIndex As Integer = -1
        ' A Nothing number is turned into "" so that both Nothing and "" take the same early False
        ' return.
        If (Djbh Is Nothing) Then Djbh = ""
        If (Djbh = "") Then Return False
        ' The grid is set up only the first time, so that later loads reuse its columns.
        If DGV.DataSource Is Nothing Then Call Dgv_init()
        Try
            '读主表
            SqlStr = "select 仓库,单位编号,单据编号,单位类型 as 出入库类型,已审核,作废,日期,单据备注,合计数量,合计金额,合计重量,合计成本金额,经手人,制单人, " &
                     "单据状态,领料人,领用车间,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人   from 业务单据 " &
                     "where 业务类型='" & DjYwlx & "' and 单据编号='" & Replace(Djbh, "'", "''") & "' order by id"
            ' myRdr is still Nothing here; the same close-before-run pattern is repeated before
            ' the detail query, where it releases the header reader.
            If Not IsNothing(myRdr) Then myRdr.Close()
            CNmain.RunSql(SqlStr, myRdr)
            If Not myRdr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ' Only the first matching header row is used; any later rows with the same number are
            ' ignored.
            myRdr.Read()

            Sou_djbh = myRdr("单据编号")
            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = myRdr("日期")
            cmbck.Text = myRdr("仓库")
            CmbJsr.SetGh(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("经手人")))

            cmbdjbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("单据备注"))
            Lbgh.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("制单人"))
            cmbDj_State.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("单据状态"))
            cmbjqr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("单位编号"))
            cmbcrktype.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("出入库类型"))
            ' The Sou_ copies keep the values as loaded, while Dj_Sh_Flag and Dj_ZF_Flag are the
            ' working values used by the rest of this method and by printing.
            Sou_Dj_Sh_Flag = myRdr("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = myRdr("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            cmbsendywlx.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("推送给业务"))
            cmbsendbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("推送备注"))
            ' The send-state and audit panels are shown only for audited documents, and the void
            ' panel is shown only when the document is also voided.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("状态更新日期"))
                lbrecrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("推送接收日期"))


                Pansh.Visible = True
                lbshrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("审核日期"))
                lbshr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("审核人"))
                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("作废人"))
                    lbzfrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(myRdr("作废日期"))

                End If
                ' Each date label is reformatted only when its text parses as a date, so empty or
                ' non-date database values stay as they were read.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)

                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)


            End If
            ' Quantity and weight totals use OC_format_Num, while the amount and cost totals use
            ' the LOA_Str_dj_xsd decimal format.
            LBhjsl.Text = CDec(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(myRdr("合计数量"))).ToString(OC_format_Num)
            lbhjje.Text = CDec(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(myRdr("合计金额"))).ToString(LOA_Str_dj_xsd)
            lbhjzl.Text = CDec(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(myRdr("合计重量"))).ToString(OC_format_Num)
            lbhjcb.Text = CDec(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(myRdr("合计成本金额"))).ToString(LOA_Str_dj_xsd)
   
            '--读取子表，复制行到datagridview
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh(DjYwlx, Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,成本单价,备注,批次,生产日期,到期日期   " &
  "from 业务单据明细 where 业务类型='" & DjYwlx & "' and 单据编号='" & Replace(Djbh, "'", "''") & "' order by id"
            If Not IsNothing(myRdr) Then myRdr.Close()
            CNmain.RunSql(SqlStr, myRdr)
            While myRdr.Read
                DGVChildRowIndex += 1
                With DGV
                    ' Add_row creates the grid row for the product first, then the stored
                    ' quantity, price, discount, tax, note, batch, weight and cost overwrite its
                    ' cells.
                    .YwDjTable.Add_row(DGV, myRdr("产品编号"), DGVChildRowIndex, DjYwlx, "")
                    .Rows(DGVChildRowIndex).Cells("数量").Value = myRdr("数量")
                    .Rows(DGVChildRowIndex).Cells("单价").Value = myRdr("单价")
                    .Rows(DGVChildRowIndex).Cells("折扣").Value = myRdr("折扣")
                    .Rows(DGVChildRowIndex).Cells("税率").Value = myRdr("税率")
                    .Rows(DGVChildRowIndex).Cells("备注").Value = myRdr("备注")
                    .Rows(DGVChildRowIndex).Cells("批次").Value = myRdr("批次")
                    .Rows(DGVChildRowIndex).Cells("单品重量").Value = myRdr("单品重量")
                    .Rows(DGVChildRowIndex).Cells("成本单价").Value = myRdr("成本单价")
                   
                End With
                ' The row values are recomputed with 数量 as the changed column, so the row's
                ' derived cells follow the loaded values.
                Re_Cmp_RowVal(DGVChildRowIndex, "数量")
                ' Only 其它入库 carries production and expiry dates, and the expiry date is recomputed
                ' only while the document is unaudited.
                If DjYwlx = "其它入库" Then
                    DGV.Rows(DGVChildRowIndex).Cells("生产日期").Value = myRdr("生产日期")
                    DGV.Rows(DGVChildRowIndex).Cells("到期日期").Value = myRdr("到期日期")
                    If Not Dj_Sh_Flag Then DGV.YwDjTable.cmp_dqrq(DGV, DGVChildRowIndex)
                End If
            End While
            '--------------装入图片
            ywdj_pic.ywdj_pic.load_ywdj_pic(DjYwlx, Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is locked after it loads, so it cannot be edited.
            If Dj_ZF_Flag Then Lock_All()
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(myRdr) Then myRdr.Close()
            ' Runs on every exit, including the early False returns inside Try, so the totals are
            ' recomputed from whatever the grid holds.
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' Both branches call Prn_Dj with no arguments, so a button press always goes through the
        ' interactive print dialog.
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' Called with no arguments it shows the dialog. With _PrinterName it prints the default
    ''' template to that printer without asking. With _Edit_Flag it opens _FrxFilename in the
    ''' FastReport designer.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim Prn_dlg As frmprndj = Nothing
        Dim frxrpt As FastReport.Report = Nothing
        Dim sds As DataSet
        Dim DtGs, DtDjhz, DtDjDetail As DataTable, PrnFileName As String = ""

        Try
            ' The template follows the business type; any other type leaves PrnFileName as "".
            Select Case DjYwlx
                Case "其它入库"
                    PrnFileName = LOC_Str_PrnFile_qtrk
                Case "其它出库"
                    PrnFileName = LOC_Str_PrnFile_qtck
            End Select
            Prn_dlg = New frmprndj(DGV, PrnFileName, DjYwlx)
            ' The dialog is shown only for an interactive print; Cancel leaves through Exit Sub,
            ' and Finally still disposes it.
            If Not _Edit_Flag And _PrinterName = "" Then
                If Prn_dlg.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub '显示对话框,并返回是否继续打印的标志
                ' When the picture option is ticked, product picture paths are written into the
                ' grid before it is copied into the print data.
                If Prn_dlg.chkpic.Checked Then Call MyProg.Mdl_公共子程序.cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' In the designer and direct-printer paths the dialog is not used, so it is
                ' released at once and set to Nothing, which keeps Finally from disposing it
                ' twice.
                Prn_dlg.Dispose()
                Prn_dlg = Nothing
            End If
            '建立dataset和三个datatable用来装入打印数据
            sds = New DataSet
            DtGs = New DataTable
            DtGs.TableName = "公司信息"
            sds.Tables.Add(DtGs)
            DtDjhz = New DataTable
            DtDjhz.TableName = "单据汇总"
            sds.Tables.Add(DtDjhz)
            DtDjDetail = New DataTable
            DtDjDetail.TableName = "明细记录"
            sds.Tables.Add(DtDjDetail)
            '装入公司信息
            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(DtGs)
            '---------装入单据汇总
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "单据编号", TxtDjbh.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "制单工号", Lbgh.Text)
            ' The maker's name is looked up from the work number shown on the form at print time.
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "经手人", CmbJsr.GetGh)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "经手人姓名", CmbJsr.GetXm)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "经手人部门", CmbJsr.GetBm)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "单据状态", cmbDj_State.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "是否作废", IIf(Dj_ZF_Flag, "作废", ""))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "仓库", cmbck.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "单据备注", cmbdjbz.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "出入库类型", cmbcrktype.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "接收人或出库人", cmbjqr.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "数量合计", LBhjsl.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "数量合计2", MyProg.Mdl_公共子程序.DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The amount total is read back from its label text and reformatted with the print
            ' decimal format, which can differ from the on-screen format.
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "金额合计", CDec(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text)).ToString(LOC_Str_Prn_JE_Xsd))
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "成本合计", lbhjcb.Text)
            Call Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(DtDjhz, "重量合计", lbhjzl.Text)
            '-----装入datatable:DtDjDetail
            Call Fastreport_Prn.Mdl_prn.Prn_Fill_Dgv_To_DataTable(DtDjDetail, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            frxrpt = New FastReport.Report()
            frxrpt.RegisterData(sds)
            frxrpt.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                frxrpt.Load(_FrxFilename)
                frxrpt.Design()
            Else
                ' The type's default template is loaded first; in the dialog path it is then
                ' replaced by the template picked in the dialog, together with the printer and
                ' copy count.
                frxrpt.Load(Application.StartupPath & "\" & PrnFileName)
                frxrpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    frxrpt.Load(Application.StartupPath & "\" & Prn_dlg.cmbprnfilename.Text)
                    frxrpt.PrintSettings.Printer = Prn_dlg.CmbPrinter.Text
                    frxrpt.PrintSettings.Copies = CInt(Prn_dlg.NUDcopierNum.Value)
                    ' Pre_Flag from the dialog chooses a modal preview instead of sending the
                    ' report straight to the printer.
                    If Prn_dlg.Pre_Flag Then
                        frxrpt.Show(True)
                    Else
                        frxrpt.Print()
                    End If
                Else
                    frxrpt.PrintSettings.Printer = _PrinterName
                    frxrpt.Print()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(frxrpt) Then frxrpt.Dispose()
            If Not IsNothing(Prn_dlg) Then Prn_dlg.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled during the save so a second click cannot start another save;
            ' Finally enables it again on every path.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' Save_dj returns a non-empty string on success, and only then is the form cleared for
            ' a new document.
            If Save_dj() <> "" Then Call Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' The picker opens with the current work number and writes back whatever it returns.
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure with a message: document number,
    ''' in/out type, handler, duplicate products, the detail rows, then the warehouse.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            Dim djcpbh As String
            Dim dgvrowsel As DataGridViewRow
            Dim dqty As Decimal
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If cmbcrktype.Text = "" Then
                MessageBox.Show("请选择一个出入库的类型!")
                Return False
            End If
            If Not MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            If MyProg.Mdl_公共子程序.Check_DGV_Re_Record(DjYwlx, DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim Flag As Boolean = False
            For Each dgvrowsel In DGV.Rows
                djcpbh = dgvrowsel.Cells("产品编号").Value.ToString
                dqty = 0
                ' Rows with an empty product code are skipped and do not count toward the
                ' at-least-one-row check.
                If djcpbh = "" Then Continue For
                ' A non-numeric quantity stays 0, so it gets the zero-quantity prompt rather than
                ' an error.
                If IsNumeric(dgvrowsel.Cells("数量").Value.ToString) Then dqty = CDec(dgvrowsel.Cells("数量").Value.ToString)
                If dqty > 0 Then
                Else
                    If dqty = 0 Then
                        ' The row number shown is Index plus 1; for example grid index 2 is
                        ' reported as row 3.
                        If MessageBox.Show("第 " & dgvrowsel.Index + Val(1.ToString) & " 行的产品的数量=0 ，您确认要保存吗?", "确认", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            Return False
                        End If
                    Else
                        MessageBox.Show("第 " & dgvrowsel.Index + Val(1.ToString) & " 行的产品的数量不能小于0！")
                        Return False
                    End If
                End If
                ' Reached by each non-empty row that has a positive quantity or whose zero
                ' quantity the user confirmed.
                Flag = True
            Next
            If Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            End If
            ' A typed warehouse name must also pass this check against the combo box entries, not
            ' just be non-empty.
            If Not MyProg.Mdl_公共子程序.Check_CMB_samp_strval(cmbck, cmbck.Text) Then
                MessageBox.Show("仓库不存在!")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim myrdr As OleDbDataReader = Nothing, Traflag As Boolean = False
        Try
            ' An already voided document is refused before any transaction is opened.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, DjYwlx, "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If
            ' This local variable hides the form's Dj_Sh_Flag field and holds the audit state read
            ' from the database, not the state shown on screen.
            Dim Dj_Sh_Flag As Boolean = MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, DjYwlx, "已审核")
            Mdl_数据库相关.CNmain.BeginTransaction()
            Traflag = True
            ' Only an audited document has its effects undone before it is voided; an unaudited
            ' one only gets its state flag set.
            If Dj_Sh_Flag Then '已审核单据作废，才回滚库存和盘点单 
                If Dj_UnDo(Djbh, "作废") = False Then Return False
            End If

            ' Any False return from here on leaves Traflag True, so Finally rolls back the undo
            ' and any partial state change.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, DjYwlx, "作废", True) = False Then Return False
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add(DjYwlx, Djbh, "作废单据", "") = False Then Return False
            Mdl_数据库相关.CNmain.Commit()
            ' Cleared right after Commit so that Finally does not roll back work that has already
            ' been committed.
            Traflag = False
            Return True
        Catch ex As Exception
            If Traflag Then Mdl_数据库相关.CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Traflag Then Mdl_数据库相关.CNmain.Rollback()
            If Not IsNothing(myrdr) Then myrdr.Close()
        End Try
    End Function

  
End Class
