' Loads, prints, saves, voids and restores one document of 业务类型 '外加工验收单'. Load_Dj reads the header
' from 业务单据 and the lines from 业务单据明细 into the form's controls and the grid DGV. Prn_Dj copies
' those controls and the grid back into a DataSet for a FastReport report. Load_Dj also sets the
' flags Sou_Dj_Sh_Flag, Sou_Dj_ZF_Flag, Dj_Sh_Flag and Dj_ZF_Flag, which later decide which panels
' and buttons appear and whether the printout is marked void. Check_Save must pass before Save_dj
' runs. Dj_ZF and Dj_CXZF run their steps inside one CNmain transaction, so the stock reversal,
' the state flag and the history entry commit together or not at all.
Imports System.Data
Imports System.Data.OleDb
Imports lanrinia.Fastreport_Prn.Mdl_prn
Imports FastReport
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.MyProg
Imports lanrinia.ywdj_pic


Partial Public Class frmyw_wjgys
    Inherits System.Windows.Forms.Form

    '供应商基础信息

    Public Function Load_Dj(ByVal Djbh As String) As Boolean

        ' A null number is turned into an empty string so that one check rejects both cases, and
        ' nothing is read.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then
            Return False
        End If

        ' Rows are added below by copying the grid's column structure, so the grid is initialised
        ' here if it has not been bound yet.
        If DGV.DataSource Is Nothing Then
            Call Me.Dgv_init()
        End If

        Dim DR As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Rows As Integer = -1

        Try
            ' Header columns are aliased to the names this form uses: 合计盘点前数量 is read as the
            ' unqualified total and 合计盈亏数量 as the qualified total, and the detail query uses the
            ' same mapping. Quotes in Djbh are doubled so the number stays inside the SQL literal.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,单据备注" _
                   & " ,合计数量 as 合计总数量,合计盘点前数量 as 合计不合格数量,合计盈亏数量 as 合计合格数量" _
                   & ",经手人,制单人,有效日期,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人" _
                   & ",生产任务单_单据编号" _
                   & " from 业务单据 where 业务类型='外加工验收单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(DR) Then DR.Close()
            Call CNmain.RunSql(SqlStr, DR)
            ' With no header row for this 业务类型, the method returns False, but the Finally block
            ' still closes the reader and recomputes the totals.
            If Not DR.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return (False)
            End If
            DR.Read()

            ' Sou_djbh keeps the number exactly as stored, separate from the text box that the
            ' user can edit.
            Sou_djbh = DR.Item("单据编号") : Me.TxtDjbh.Text = Sou_djbh
            Me.Uc_Gys1.SetBh(DR("单位编号").ToString)

            ' Raw field values go straight into the date pickers, so a null date throws here and
            ' is handled by the Catch block.
            Me.DTPrq.Value = DR.Item("日期")
            Me.DTPyxrq.Value = DR.Item("有效日期")

            '内部员工
            '变更员工编号所在的TXT值
            Me.CmbJsr.SetGh(MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("经手人")))
            Me.cmbdjbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("单据备注"))
            '制单工号
            Me.Lbgh.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("制单人"))
            '生产任务单号
            Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("生产任务单_单据编号"))

            '合计数量
            Me.LBhjsl.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DR.Item("合计总数量")).ToString(OC_format_Num)
            '合计不合格数量
            Me.lbhjhgsl.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DR.Item("合计不合格数量")).ToString(OC_format_Num)
            '合计合格数量
            Me.lbhjbhgsl.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DR.Item("合计合格数量")).ToString(OC_format_Num)

            '单据状态
            Me.cmbDj_State.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("单据状态"))


            ' The Sou_ flags hold the stored state, while the Me. copies drive the panels, the
            ' locking and the void mark on the printout.
            Sou_Dj_Sh_Flag = DR.Item("已审核")
            Sou_Dj_ZF_Flag = DR.Item("作废")

            Me.Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Me.Dj_ZF_Flag = Sou_Dj_ZF_Flag

            '推送信息显示
            Me.cmbsendywlx.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("推送给业务"))
            Me.cmbsendbz.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("推送备注"))
            ' Push, audit and void details appear only for audited documents, and the void panel
            ' appears only when the document is also void.
            If Me.Dj_Sh_Flag Then
                Me.Pansendstate.Visible = True
                Me.lbDj_Staterq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("状态更新日期"))
                Me.lbrecrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("推送接收日期"))
                Me.Pansh.Visible = True
                Me.lbshrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("审核日期"))
                Me.lbshr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("审核人"))
                If Me.Dj_ZF_Flag Then
                    Me.Panzf.Visible = True
                    Me.lbzfr.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("作废人"))
                    Me.lbzfrq.Text = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DR.Item("作废日期"))
                End If
                '格式化时间显示
                If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                ' These lines and the one above reformat a label with OC_format_Date only when its
                ' text parses as a date. An empty label from a null field is left as it is.
                If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)
            End If

            '填充单据单号
            If Me.DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("外加工验收单", Djbh, Me.DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False


            ' The Dgv_Set_Rows_From_Djbh call above prepares the grid, passing Not Sou_Dj_Sh_Flag
            ' so editing depends on the audit state, and a False result aborts the load before any
            ' line is read.
            SqlStr = "select 单据编号,产品编号,数量 as 总数量 ,盘点前数量 as 不合格数量,盈亏数量 as 合格数量,备注,订单单据编号 " _
                & "  from 业务单据明细 where 业务类型='外加工验收单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(DR) Then DR.Close()
            Call CNmain.RunSql(SqlStr, DR)
            While DR.Read

                ' Rows starts at -1, so the first detail record gets index 0 and each later record
                ' the next index. Cells are then written through that index, which depends on
                ' Add_row appending rows in reader order.
                Rows += 1
                '方法一，从DGV表结构拷贝增加行 对DGV要求是已经有列结构存在 
                Me.DGV.YwDjTable.Add_row(Me.DGV, DR.Item("产品编号"), Rows, "外加工验收单", Me.Uc_Gys1.GetBh)
                Me.DGV.Rows(Rows).Cells("总数量").Value = DR.Item("总数量")
                Me.DGV.Rows(Rows).Cells("不合格数量").Value = DR.Item("不合格数量")
                Me.DGV.Rows(Rows).Cells("合格数量").Value = DR.Item("合格数量")
                Me.DGV.Rows(Rows).Cells("备注").Value = DR.Item("备注")

                '重新绑定关联信息
                Call Re_Cmp_RowVal(Rows, "总数量")
                ' Each quantity column is passed to Re_Cmp_RowVal only after all three quantity
                ' cells and the note already hold their loaded values.
                Call Re_Cmp_RowVal(Rows, "不合格数量")
                Call Re_Cmp_RowVal(Rows, "合格数量")

            End While

            '读取图片资料
            Call load_ywdj_pic("外加工验收单", Djbh, Me.UC_ywdj_pic_list1)
            ' The picture list is loaded for this document and then tagged with the number shown
            ' in TxtDjbh.
            Call set_djbh(TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            Call lbdispic_text()

            ' A void document has all its controls locked, and btnchg is shown only for audited
            ' documents.
            If Me.Dj_ZF_Flag Then
                '作废单据
                Call Me.Lock_All()
            End If
            Me.btnchg.Visible = Me.Dj_Sh_Flag

            '设置光标到单元格
            Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")


            Return (True)
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return (False)
        Finally
            ' This block runs on every exit, including early Returns. It closes the reader and
            ' recomputes the footer totals from the grid. It shows btncreat_wjgrkd only for
            ' documents that are audited and not void, and it never hides the button.
            If Not IsNothing(DR) Then DR.Close()
            Call Me.Re_Cmp_HjVal()
            '显示生成收货入库单按钮
            If Sou_Dj_Sh_Flag And (Not Sou_Dj_ZF_Flag) Then
                Me.btncreat_wjgrkd.Visible = True
            End If
        End Try

    End Function


    ''' <summary>
    ''' Both branches call Prn_Dj with default arguments, so printing behaves the same for an
    ''' unsaved entry as for a browsed document.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        '打印单据

        If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
            '未保存 为单据录入状态

            Call Prn_Dj()

            Exit Sub
        End If

        '已保存的 浏览单据时可以打印


        Call Prn_Dj()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Has three modes. With no arguments it shows frmprndj, where the user picks the report file,
    ''' printer, copies and preview. With a printer name it prints straight to that printer using
    ''' LOC_Str_PrnFile_wjgys. With _Edit_Flag it opens _FrxFilename in the FastReport designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '打印单据

        Dim FDJ As frmprndj = Nothing
        Dim rp As FastReport.Report = Nothing
        Try
            FDJ = New frmprndj(Me.DGV, LOC_Str_PrnFile_wjgys, "外加工验收单")
            If Not _Edit_Flag And _PrinterName = "" Then
                ' Cancelling the dialog leaves before any data is built, and Finally still
                ' disposes the dialog. If chkpic is ticked, picture paths are written into the
                ' grid before the grid is copied.
                If FDJ.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                If FDJ.chkpic.Checked Then
                    Call MyProg.Mdl_公共子程序.cpbh_set_picpath_to_DGV(Me.DGV, True)
                End If
            Else
                FDJ.Dispose()
                FDJ = Nothing
            End If

            ' The four table names below are the data source names that the report layouts bind
            ' to.
            Dim DS As New DataSet()

            Dim DT_Gsxx As New DataTable()  '公司信息
            DT_Gsxx.TableName = "公司信息"
            DS.Tables.Add(DT_Gsxx)
            Dim DT_Kfxx As New DataTable()  '供应商信息
            DT_Kfxx.TableName = "供应商信息"
            DS.Tables.Add(DT_Kfxx)
            '=====
            '单据汇总信息
            Dim Dt_Sumdj As New DataTable() '单据汇总信息
            Dt_Sumdj.TableName = "单据汇总"
            DS.Tables.Add(Dt_Sumdj)
            '=====
            '明细信息
            Dim DT_MX As New DataTable()
            DT_MX.TableName = "明细记录"
            DS.Tables.Add(DT_MX)

            '填充公司信息
            Call Prn_Fill_Gsxx(DT_Gsxx)
            '填充供应商信息 
            Call Prn_Fill_Gysxx(DT_Kfxx, Me.Uc_Gys1.GetBh)
            '=======

            '填充单据汇总信息
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "单据编号", Me.TxtDjbh.Text)
            ' Each call adds one string column to the single row of 单据汇总, with values taken from
            ' the controls as displayed, so unsaved edits print as well.
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "制单工号", Me.Lbgh.Text)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Me.Lbgh.Text))
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "经手人", Me.CmbJsr.GetGh)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "经手人姓名", Me.CmbJsr.GetXm)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "经手人部门", Me.CmbJsr.GetBm)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "单据状态", cmbDj_State.Text)

            '生产任务单号
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "生产任务单号", Me.txtscrwdh.Text)

            ' The void column holds 作废 for a void document and is empty otherwise.
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "是否作废", IIf(Not Me.Dj_ZF_Flag, "", "作废"))
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "制单日期", Me.DTPrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "有效日期", Me.DTPyxrq.Value.ToString(OC_format_Date))
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "单据备注", Me.cmbdjbz.Text)

            ' The footer totals print as the already formatted label text.
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "总数量合计", Me.LBhjsl.Text)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "不合格数量合计", Me.lbhjbhgsl.Text)
            Call Dt_Add_ColAndVal_Str(Dt_Sumdj, "合格数量合计", Me.lbhjhgsl.Text)

            '===========
            '填充单据明细信息 
            Call Prn_Fill_Dgv_To_DataTable(DT_MX, Me.DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")
            ' The detail table was filled from the grid keyed on 产品编号, with LOC_Int_Prn_Emp_Row <>
            ' 0 passed as a flag. The DataSet is registered before any layout is loaded.
            rp = New FastReport.Report()
            rp.RegisterData(DS)
            rp.PrintSettings.ShowDialog = False
            If _Edit_Flag Then
                rp.Load(_FrxFilename)
                rp.Design()
            Else
                ' The default layout is loaded first. On the dialog path it is replaced by the
                ' file chosen in cmbprnfilename, and Pre_Flag decides between preview and a direct
                ' print.
                rp.Load(System.Windows.Forms.Application.StartupPath & "\" & LOC_Str_PrnFile_wjgys)
                rp.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    rp.Load(System.Windows.Forms.Application.StartupPath & "\" & FDJ.cmbprnfilename.Text)
                    rp.PrintSettings.Printer = FDJ.CmbPrinter.Text
                    rp.PrintSettings.Copies = Convert.ToInt32(FDJ.NUDcopierNum.Value)

                    If FDJ.Pre_Flag Then
                        rp.Show(True)
                    Else
                        rp.Print()
                    End If
                Else
                    rp.PrintSettings.Printer = _PrinterName
                    rp.Print()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' Both the dialog and the report are disposed on every path, including a cancelled
            ' dialog and a failed print.
            If FDJ IsNot Nothing Then FDJ.Dispose()
            If rp IsNot Nothing Then rp.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        '关闭
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        Try

            ' The button is disabled while saving so repeated clicks cannot start a second save,
            ' and Finally enables it again even after a failed check.
            If Not Me.BtnSave.Enabled Then Exit Sub
            Me.BtnSave.Enabled = False

            '检测保存的条件是否具备
            If Not Me.Check_Save() Then Exit Sub

            '执行保存
            If Me.Save_dj <> "" Then
                ' A non-empty result from Save_dj counts as success, and the form is then cleared
                ' for the next entry.
                Call Clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        '选择员工工号
        Me.CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(Me.CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks, in order, that the supplier exists and is not stopped, that a number is entered,
    ''' that the handler ID exists, that no product appears twice, that the lines are valid and that
    ''' the dates are in order. The first failure shows a message and returns False, and an
    ''' exception also returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        '检测保存的条件是否具备
        Try
            If Not Me.Uc_Gys1.Check_gys_Exist() Then
                MessageBox.Show("供应商编号不存在，请重新选择！") : Return (False)
            End If

            If Gys.Check_Stop_gysbh_FLag(Me.Uc_Gys1.GetBh) Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Me.Uc_Gys1.cmbgys.Focus()
                Return (False)
            End If

            If Me.TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return (False)

            If Not lanrinia.MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(Me.CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！") : Return (False)
            End If

            '检测是否有相同的产品编号出现
            If Mdl_公共子程序.Check_DGV_Re_Record("外加工验收单", Me.DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！") : Return (False)
            End If

            Dim sum_rows As Boolean = False '表格中有真实行

            Dim CPbh As String

            Dim RowAmount As Decimal
            Dim RowHgAmount As Decimal
            Dim RowBhgAmount As Decimal

            ' Rows with an empty product are skipped. Every other row needs a total above 0, and a
            ' non-numeric total counts as 0 and is rejected. Qualified plus unqualified must equal
            ' the total: a total of 10 with 7 and 3 passes, while 7 and 2 fails.
            For Each DRv As DataGridViewRow In Me.DGV.Rows

                CPbh = DRv.Cells("产品编号").Value.ToString

                '对存在产品编号的行进行保存检测
                RowAmount = 0
                If CPbh = "" Then Continue For
                If IsNumeric(DRv.Cells("总数量").Value.ToString) Then
                    RowAmount = CDec(DRv.Cells("总数量").Value.ToString)
                End If
                If RowAmount <= 0 Then
                    MessageBox.Show("第 " & (DRv.Index + CInt(1).ToString) & " 行的产品的总数量要求大于0！") : Return (False)
                End If

                RowHgAmount = 0
                If IsNumeric(DRv.Cells("合格数量").Value.ToString) Then
                    RowHgAmount = CDec(DRv.Cells("合格数量").Value.ToString)
                End If
                RowBhgAmount = 0
                If IsNumeric(DRv.Cells("不合格数量").Value.ToString) Then
                    RowBhgAmount = CDec(DRv.Cells("不合格数量").Value.ToString)
                End If
                If (RowHgAmount + RowBhgAmount) <> RowAmount Then
                    MessageBox.Show("合格+不合格 的数量 要求等于 总数量！") : Return (False)
                End If
                sum_rows = True

            Next

            ' At least one row with a product code must have passed the checks above.
            If Not sum_rows Then
                MessageBox.Show("没有产品清单录入，不能保存！") : Return (False)
            End If


            '检查日期关系是否错误
            If Me.DTPyxrq.Value.ToString(OC_format_Date) < Me.DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！") : Return (False)
            End If

            Return (True)
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Voiding is refused if the document is already void. Otherwise Dj_UNDo, the 作废 flag and the
    ''' history entry run in one transaction.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        '作废单据
        Dim DR As System.Data.OleDb.OleDbDataReader = Nothing

        Dim T As Boolean = False
        Try
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工验收单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！") : Return (False)
            End If

            CNmain.BeginTransaction()
            T = True
            ' If any step returns False, T is still True, so Finally rolls the transaction back.
            If Dj_UNDo(Djbh) = False Then Return (False)

            If Not Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工验收单", "作废", True) Then Return (False)

            If Not MyProg.Mdl_公共子程序.Dj_Operation_History_Add("外加工验收单", Djbh, "作废单据", "") Then
                Return (False)
            End If

            ' T is cleared right after Commit so that Finally does not roll back a committed
            ' transaction.
            CNmain.Commit()
            T = False

            Return (True)
        Catch ex As Exception
            If T Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message) : Return (False)
        Finally
            If T Then CNmain.Rollback()
            If Not IsNothing(DR) Then DR.Close()
        End Try

    End Function

    ''' <summary>
    ''' Mirrors Dj_ZF. It is refused unless the document is void, then reapplies the document
    ''' through Dj_Do(Djbh, True), clears the flag and logs 撤消作废, all in one transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        '撤消作废
        Dim DR As System.Data.OleDb.OleDbDataReader = Nothing

        Dim T As Boolean = False
        Try
            If Not Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "外加工验收单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！") : Return (False)
            End If
            CNmain.BeginTransaction()
            T = True
            If Dj_Do(Djbh, True) = False Then Return (False)

            If Not Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "外加工验收单", "作废", False) Then Return (False)

            If Not MyProg.Mdl_公共子程序.Dj_Operation_History_Add("外加工验收单", Djbh, "撤消作废", "") Then
                Return (False)
            End If
            ' Commits only while the transaction is still open, then clears T so that Finally
            ' leaves it alone.
            If T Then CNmain.Commit() : T = False
            Return (True)

        Catch ex As Exception
            If T Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message) : Return (False)
        Finally
            If T Then CNmain.Rollback()
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function
End Class
