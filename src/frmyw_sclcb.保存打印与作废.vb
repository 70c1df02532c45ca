' Saves, prints, voids and un-voids a production process sheet. Save_dj runs Check_Save, asks
' whether to save as audited or pending, then writes the header and the non-blank process rows in
' one transaction; an edit is saved by deleting the rows under the source number and adding them
' again. After the commit it audits the sheet if asked and refreshes its status and current
' process. Prn_Dj fills a four-table DataSet for a FastReport template. Dj_ZF and Dj_CXZF set or
' clear the void state and undo or redo an audited sheet first, each in its own transaction.
Imports System.Data.OleDb

Partial Public Class frmyw_sclcb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the form before saving and shows a message on the first failure. Exit Function in a
    ''' Boolean function returns False, so every failed check returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim Arr_all As String() = Nothing
        Dim Arr_index As Integer = -1

        If TxtDjbh.Text = "" Then
            MessageBox.Show("单据编号不能为空!")
            Return (False)
        End If

        If txtcpbh.Text = "" Then
            MessageBox.Show("请先录入产品编号!")
            Exit Function
        End If

        If MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(Cmbjsr.GetGh) = False Then
            MessageBox.Show("经手人工号不存在，请检查！")
            Return False
        End If


        ' The quantity text is read through OC_DbFiledVal_Ret_DecimalVal, so zero or a negative
        ' value is rejected here.
        If MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txtscsl.Text) <= 0 Then
            MessageBox.Show("生产数量要求大于0!")
            Return (False)
        End If

        ' Both dates are compared as strings formatted with OC_format_Date, so the time of day
        ' plays no part.
        If (DTPJhrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date)) Then
            MessageBox.Show("交货日期不能早于制单日期!")
            Return (False)
        End If


        If Sp.is_Exist_Spbh(txtcpbh.Text) = False Then
            MessageBox.Show("产品编号:" & txtcpbh.Text & " 不存在,请检查!")
            Return (False)
        End If

        ' A task number is optional; it is looked up only when one is entered.
        If txtscrwd_djbh.Text <> "" Then
            If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产任务单", txtscrwd_djbh.Text, -1) = False Then
                MessageBox.Show("任务单号:" & txtscrwd_djbh.Text & " 不存在,请检查!")
                Exit Function
            End If
        End If


        ' Rows with a blank process name are skipped. Each other name is checked against the names
        ' already collected in Arr_all. For example, the names "cut", "", "weld", "cut" report row
        ' 4, because the message uses I + 1.
        For I As Integer = 0 To DGV.Rows.Count - 1
            If DGV.Rows(I).Cells("生产工序").Value.ToString <> "" Then
                If MyProg.Mdl_公共子程序.Check_arr_samp_strval(Arr_all, DGV.Rows(I).Cells("生产工序").Value.ToString) = True Then
                    MessageBox.Show("第 " & (I + 1).ToString & " 行的工序名称重复了,不可以有两个同名的工序!")
                    Return False
                End If


                Arr_index += 1
                ReDim Preserve Arr_all(Arr_index)
                Arr_all(Arr_index) = DGV.Rows(I).Cells("生产工序").Value.ToString
            End If

        Next

        ' Arr_index is still -1 only when every row had a blank process name.
        If Arr_index = -1 Then
            MessageBox.Show("您还没有录入工序流程!")
            Return False
        End If

        Return (True)
    End Function
    ''' <summary>
    ''' Returns the saved document number. It returns "" on any failed check, on cancel or on an
    ''' error. Every early return made after BeginTransaction leaves Flag_Tran True, so the Finally
    ''' block rolls back the partial write.
    ''' </summary>
    Private Function Save_dj() As String
        Dim Flag_Tran As Boolean = False
        Dim Rdr As OleDbDataReader = Nothing
        Dim DjZb As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
        Dim DjMx() As MyDJ.Mdl_金额_收款单_付款单._DJStruct_Sclcb_Mx
        Dim DjMx_Count As Integer = -1
        Dim Sp As New Class_SP


        Try

            ' The period checks run before Check_Save. Any failure returns "" before a dialog or a
            ' transaction is opened.
            If MyProg.Mdl_公共子程序.END_QCJZ(False) = False Then Return ""

            If MyProg.Mdl_公共子程序.Check_JZ_Date(DTPrq.Value) = False Then Return ""


            If Check_Save() = False Then Return ""

            Dim FrmSelect As New Frmdjsavetype_select("生产流程表")
            If FrmSelect Is Nothing OrElse FrmSelect.IsDisposed Then Return ""

            ' When the sheet being edited was already audited, the dialog's btnyd button is
            ' hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag = True Then FrmSelect.btnyd.Visible = False

            Dim Ret_Result As DialogResult = FrmSelect.ShowDialog()
            FrmSelect.Dispose()

            ' Yes saves the sheet as audited and No saves it as pending. Any other result cancels
            ' with nothing written.
            Select Case Ret_Result
                Case DialogResult.Yes
                    Me.Dj_Sh_Flag = True
                Case DialogResult.No
                    Me.Dj_Sh_Flag = False
                Case Else
                    Return ""
            End Select

            Me.Cursor = Cursors.WaitCursor
            CNmain.BeginTransaction()
            Flag_Tran = True

            ' Sou_djbh is non-empty only when an existing sheet is being edited.
            If Sou_djbh <> "" Then
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' A changed number must not belong to another sheet. The comparison ignores case.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产流程表", TxtDjbh.Text, -1) = True Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' When a pending sheet is being saved as audited, its number must not already be
                ' on an audited sheet.
                If Sou_djbh <> "" And Sou_Dj_Sh_Flag = False And Me.Dj_Sh_Flag = True Then
                    If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产流程表", TxtDjbh.Text, 1) = True Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & vbCrLf & vbCrLf & "1.是否重复审核此单据" & vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If


                ' An audited source sheet is voided first, which reverses its audit, before its
                ' rows are deleted.
                If Sou_Dj_Sh_Flag = True Then
                    If Dj_ZF(Sou_djbh) = False Then Return ""
                End If


                Dim str_djbh(0) As String
                str_djbh(0) = Sou_djbh
                ' The edit is saved as delete-then-add: the rows under the source number are deleted.
                If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Del(str_djbh, "生产流程表", True, False, False) = False Then Return ""

            Else
                ' For a new sheet, a number that is already taken is replaced by a freshly
                ' generated one. Otherwise the serial counter is moved up to match the number
                ' typed in.
                If MyProg.Mdl_公共子程序.Check_Djbh_Exist_Flag("生产流程表", TxtDjbh.Text, -1) = True Then
                    TxtDjbh.Text = MyDJBH.Mdl_单据编号.GetORSet_New_Djbh("生产流程表", True, True)
                Else
                    MyDJBH.Mdl_单据编号.Compute_Djbh_Lsh_And_Update_Currlsh("生产流程表", TxtDjbh.Text)
                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If
            ' The header is reset by Ywdj_Zb_Init before any field is set. The product code goes
            ' into Dwbh and the production quantity into Hjsl.
            DjZb = New MyDJ.Mdl_金额_收款单_付款单._DJStruct_Ywdj_ZB
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Zb_Init(DjZb)


            DjMx = Nothing

            DjZb.Ywlx = "生产流程表"
            DjZb.Dwbh = txtcpbh.Text
            DjZb.Scrw_Djbh = txtscrwd_djbh.Text
            DjZb.Dwlx = ""
            DjZb.Djbh = TxtDjbh.Text
            DjZb.ZF = Me.Dj_ZF_Flag
            DjZb.Already_SH_Flag = Me.Dj_Sh_Flag

            DjZb.rq = DTPrq.Value.ToString(OC_format_DateTime)
            DjZb.Jhrq = DTPJhrq.Value.ToString(OC_format_Date)
            DjZb.Jsr = Cmbjsr.GetGh
            DjZb.Jqbh = OC_Curr_jqbh
            DjZb.Zdr = OC_Curr_Gh
            DjZb.djbz = cmbdjbz.Text
            DjZb.Hjsl = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(txtscsl.Text)
            DjZb.Sczt = ""
            DjZb.Sendywlx = cmbsendywlx.Text
            DjZb.SendBz = cmbsendbz.Text
            DjZb.DD_Djbh = txtxsdd_djbh.Text

            ' DjMx gets one element for each row with a process name, so its indexes do not follow
            ' the grid's row indexes once blank rows are skipped.
            DjMx_Count = -1
            For I As Integer = 0 To DGV.Rows.Count - 1

                If DGV.Rows(I).Cells("生产工序").Value.ToString() <> "" Then
                    DjMx_Count = DjMx_Count + 1

                    ReDim Preserve DjMx(DjMx_Count)

                    DjMx(DjMx_Count).djbh = TxtDjbh.Text
                    DjMx(DjMx_Count).Scgx = DGV.Rows(I).Cells("生产工序").Value.ToString
                    DjMx(DjMx_Count).Bz = DGV.Rows(I).Cells("备注").Value.ToString

                    DjMx(DjMx_Count).Get_HGSL = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("到达合格数量").Value.ToString)
                    DjMx(DjMx_Count).Get_BHGSL = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("到达不合格数量").Value.ToString)
                    DjMx(DjMx_Count).Get_Datetime = DGV.Rows(I).Cells("到达时间").Value.ToString

                    DjMx(DjMx_Count).Complete_HGSL = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("完成合格数量").Value.ToString)
                    DjMx(DjMx_Count).Complete_BHGSL = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(I).Cells("完成不合格数量").Value.ToString)
                    DjMx(DjMx_Count).Complete_Datetime = DGV.Rows(I).Cells("完成时间").Value.ToString

                    DjMx(DjMx_Count).Sczt = DGV.Rows(I).Cells("生产状态").Value.ToString
                End If

            Next
            ' The header and the process rows are added together with no second detail array, and
            ' the history entry records new versus changed and audited versus pending. The
            ' pictures are saved under the same number inside the same transaction.
            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Add(DjZb, Nothing, DjMx) = False Then Return ""

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产流程表", DjZb.Djbh, IIf(Sou_djbh = "", "新增单据", "更改单据"), IIf(Dj_Sh_Flag, "正式单", "待审核")) = False Then Return ""

            If ywdj_pic.ywdj_pic.ywdj_save("生产流程表", TxtDjbh.Text, UC_ywdj_pic_list1) = False Then Return ""

            ' Flag_Tran is cleared right after the commit, so the Finally block no longer rolls
            ' back.
            CNmain.Commit()
            Flag_Tran = False

            ' The audit and the status updates run after the commit. If one of them fails, "" is
            ' returned but the saved sheet stays in the database.
            If DjZb.Already_SH_Flag = True Then
                If DJ_SH(DjZb.Djbh, False, False) = False Then Return ""
            End If


            ' Recomputes the sheet's status from the completed quantities, then marks its current
            ' process.
            If MyDJ.Mdl_金额_收款单_付款单.scgxlc_From_CompleteSLAndLastscgxztAndRksl_Update_Djzt(TxtDjbh.Text) = False Then Return ""


            If MyDJ.Mdl_金额_收款单_付款单.scgxlc_Set_CurGx(TxtDjbh.Text) = False Then Return ""


            MessageBox.Show("保存操作完成！")

            If MsgBox("您现在要打印当前单据吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Prn_Dj()
            End If

            Return DjZb.Djbh
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' When the catch block runs, Flag_Tran is still True, so the Finally block also runs
            ' its rollback.
            If Flag_Tran Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return ""
        Finally
            If Not IsNothing(Rdr) Then Rdr.Close()
            Me.Cursor = Cursors.Default
            If Flag_Tran Then CNmain.Rollback()
        End Try
    End Function
    ''' <summary>
    ''' Works in three modes. With no printer name and no edit flag, it asks the user for template,
    ''' printer, copies and preview. With a printer name, it prints the default template directly.
    ''' With the edit flag, it opens _FrxFilename in the designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim FrmPrndj As frmprndj = Nothing
        Dim Frp As FastReport.Report = Nothing
        Try
            Dim ret_Picpath As String = ""
            FrmPrndj = New frmprndj(DGV, LOC_Str_PrnFile_Sclcb, "生产流程表")
            ' FrmPrndj is kept only in the interactive mode. In the other two modes it is disposed
            ' and set to Nothing, so later code may read it only on the interactive path.
            If _Edit_Flag = False And _PrinterName = "" Then
                FrmPrndj.chkpic.Visible = True
                If FrmPrndj.ShowDialog <> DialogResult.OK Then Exit Sub
                ' cpbh_set_picpath_to_cpxx is called only when the picture box is ticked.
                If FrmPrndj.chkpic.Checked = True Then
                    ret_Picpath = MyProg.Mdl_公共子程序.cpbh_set_picpath_to_cpxx(txtcpbh.Text)
                End If
            Else
                FrmPrndj.Dispose()
                FrmPrndj = Nothing
            End If


            ' The table names are the data source names the report templates use. Each is filled
            ' by Dt_Add_ColAndVal_Str with one column per named value.
            Dim DS As New DataSet
            Dim Dt_gsxx As New DataTable
            Dt_gsxx.TableName = "公司信息"
            DS.Tables.Add(Dt_gsxx)

            Dim Dt_kh As New DataTable
            Dt_kh.TableName = "客户信息"
            DS.Tables.Add(Dt_kh)

            Dim Dt_DjHz As New DataTable
            Dt_DjHz.TableName = "单据汇总"
            DS.Tables.Add(Dt_DjHz)

            Dim Dt_DjMx As New DataTable
            Dt_DjMx.TableName = "明细记录"
            DS.Tables.Add(Dt_DjMx)


            Fastreport_Prn.Mdl_prn.Prn_Fill_Gsxx(Dt_gsxx)

            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "单据编号", TxtDjbh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "制单工号", Lbgh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人", Cmbjsr.GetGh)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人姓名", Cmbjsr.GetXm)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "经手人部门", Cmbjsr.GetBm)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "是否作废", IIf(Me.Dj_ZF_Flag = False, "", "作废"))

            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "交货日期", DTPJhrq.Value.ToString(OC_format_Date))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "单据备注", cmbdjbz.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "生产数量", txtscsl.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "产品编号", txtcpbh.Text)

            Dim Sp_Mc As String = ""
            Dim Sp_gg As String = ""
            Dim Sp_Dw As String = ""
            Sp.Get_Sp_mc_ggxh_dw(txtcpbh.Text, Sp_Mc, Sp_gg, Sp_Dw)

            ' The product fields printed below come from Sp.Spxx after SP_Read loads this product
            ' code.
            Sp.SP_Read(txtcpbh.Text, False)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "产品名称", Sp.Spxx.Cpmc)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "规格型号", Sp.Spxx.Ggxh)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "单位", Sp.Spxx.Dw)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "类别", Sp.Spxx.Lb)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "产品简介", Sp.Spxx.SPjj)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "单品重量", Sp.Spxx.Dpzl.ToString(OC_format_Num))
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "工艺1", Sp.Spxx.Gy1)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "工艺2", Sp.Spxx.Gy2)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "工艺3", Sp.Spxx.Gy3)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "工艺4", Sp.Spxx.Gy4)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "工艺5", Sp.Spxx.Gy5)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "产地", Sp.Spxx.Cd)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "品牌", Sp.Spxx.Pp)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "材质", Sp.Spxx.Cz)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "其它属性", Sp.Spxx.Qtsx)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "图片路径", Sp.Spxx.Pic_Path_Filename)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "到期日期", Sp.Spxx.Dqrq_str)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "生产任务单号", txtscrwd_djbh.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "单据状态", cmbdjzt.Text)
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "销售订单单号", txtxsdd_djbh.Text)

            ' The customer name is looked up only when a sales order number is entered and that
            ' order can be read. Otherwise an empty name is printed.
            Dim Ret_Kh_Mc As String = ""
            If txtxsdd_djbh.Text <> "" Then
                Dim Frmfrom_djbh_in As New frmFrom_djbh_in("生产流程表")

                If Frmfrom_djbh_in.Read_Dj(txtxsdd_djbh.Text, "销售订单") = True Then
                    Dim Class_kh As New Class_Kh
                    Ret_Kh_Mc = Class_kh.Get_kh_Mc(Frmfrom_djbh_in.Ret_Dwbh)
                End If
            End If
            Fastreport_Prn.Mdl_prn.Dt_Add_ColAndVal_Str(Dt_DjHz, "销售订单客户名称", Ret_Kh_Mc)

            ' The grid rows are copied into the detail table, with "生产工序" passed as the column
            ' argument.
            Fastreport_Prn.Mdl_prn.Prn_Fill_Dgv_To_DataTable(Dt_DjMx, DGV, False, "生产工序")

            Frp = New FastReport.Report
            Frp.RegisterData(DS)
            Frp.PrintSettings.ShowDialog = False

            If _Edit_Flag = True Then
                Frp.Load(_FrxFilename)
                Frp.Design()
            Else
                ' The default template is loaded first. In interactive mode the template chosen in
                ' the dialog is then loaded over it, with the dialog's printer and copy count.
                Frp.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Sclcb)
                Frp.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    Frp.Load(Application.StartupPath & "\" & FrmPrndj.cmbprnfilename.Text)
                    Frp.PrintSettings.Printer = FrmPrndj.CmbPrinter.Text
                    Frp.PrintSettings.Copies = FrmPrndj.NUDcopierNum.Value

                    ' In preview mode the report is only shown, and Exit Sub skips Print. The
                    ' Finally block still disposes both objects.
                    If FrmPrndj.Pre_Flag = True Then
                        Frp.Show(True)
                        Exit Sub
                    End If
                Else
                    Frp.PrintSettings.Printer = _PrinterName
                End If
                Frp.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' The Finally block disposes the report and the dialog whichever way the method ends.
            If Not IsNothing(Frp) Then Frp.Dispose()
            If Not IsNothing(FrmPrndj) Then FrmPrndj.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Marks a sheet void. A sheet that is already void is refused before any transaction starts.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim Flag_Tran As Boolean = False
        Dim Rdr As OleDbDataReader = Nothing
        Dim DJ_Is_Exist_Flag As Boolean
        Try

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产流程表", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If


            ' The audit state is read before the transaction begins. An audited sheet has its
            ' audit effects reversed by Dj_UnDo before the void flag is set.
            DJ_Is_Exist_Flag = MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产流程表", "已审核")


            CNmain.BeginTransaction()
            Flag_Tran = True


            If DJ_Is_Exist_Flag = True Then
                If Dj_UnDo(Djbh, "作废") = False Then Return False
            End If


            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产流程表", "作废", True) = False Then
                Return (False)
            End If

            ' The history entry is written in the same transaction, so it is kept only if the void
            ' flag is kept.
            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产流程表", Djbh, "作废单据", "") = False Then Return (False)

            CNmain.Commit()
            Flag_Tran = False
            Return (True)

        Catch ex As Exception
            If Flag_Tran Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return (False)
        Finally
            If Flag_Tran Then CNmain.Rollback()
            If Not IsNothing(Rdr) Then Rdr.Close()
        End Try
    End Function


    ''' <summary>
    ''' Clears the void flag. This is the reverse of Dj_ZF: a sheet that is not void is refused, and
    ''' an audited sheet has its effects applied again by Dj_Do before the flag is cleared.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim Flag_Tran As Boolean = False
        Dim Rdr As OleDbDataReader = Nothing
        Dim DJ_Is_Exist_Flag As Boolean
        Try

            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产流程表", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If


            DJ_Is_Exist_Flag = MyDJ.Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "生产流程表", "已审核")


            CNmain.BeginTransaction()
            Flag_Tran = True


            If DJ_Is_Exist_Flag = True Then
                If Dj_Do(Djbh, "撤消作废") = False Then Return False
            End If


            If MyDJ.Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "生产流程表", "作废", False) = False Then
                Return (False)
            End If

            If MyProg.Mdl_公共子程序.Dj_Operation_History_Add("生产流程表", Djbh, "撤消作废", "") = False Then Return (False)

            ' Clearing Flag_Tran after the commit stops the Finally block from rolling back. Any
            ' earlier return leaves it True, so the Finally block rolls back.
            If Flag_Tran Then CNmain.Commit()
            Flag_Tran = False
            Return (True)

        Catch ex As Exception
            If Flag_Tran Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return (False)
        Finally
            If Flag_Tran Then CNmain.Rollback()
            If Not IsNothing(Rdr) Then Rdr.Close()
        End Try
    End Function

End Class
