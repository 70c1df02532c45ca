' Loads a borrow/lend stock document (header plus detail rows) from the database into this form,
' prints it through FastReport, validates and saves it, voids it, and posts or reverses its stock
' movements. Load_Dj fills the header controls and the grid, and Prn_Dj later reads those same
' controls and grid to build its print data. DjYwlx chooses among the four business types "借入",
' "借入还回", "借出" and "借出还回". That choice sets the print template, the sign of each stock movement
' and the direction of the stock check. Dj_ZF wraps Dj_UnDo and the state and history writes in
' one transaction on CNmain. Dj_Do and Dj_UnDo both re-read the saved document and resize the
' shared Sp.Kcdtb_Arr before touching stock.
Imports lanrinia.MyProg
Imports lanrinia.ywdj_pic
Imports lanrinia.Fastreport_Prn
Imports lanrinia.MyDJ

Partial Public Class frmyw_jq
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False with no database access when Djbh is Nothing or empty. Otherwise it reads the
    ''' header row, then the detail rows in id order, into the controls and the grid. Any exception
    ''' is reported and turns into False. The grid is initialised only when it has no DataSource
    ''' yet, so repeated loads reuse the same grid setup.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        If IsNothing(Djbh) Then
            Djbh = ""
        End If
        If Djbh = "" Then Return (False)
        If IsNothing(DGV.DataSource) Then
            Dgv_init()
        End If

        Dim dr As OleDb.OleDbDataReader = Nothing
        ' Row counter starts at -1 so the first detail row read becomes grid row 0 after the
        ' increment.
        Dim r As Integer = -1
        Try
            SqlStr = "select 仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额,经手人,制单人," _
                   & " 单据状态,领料人,领用车间  from 业务单据 where 业务类型='" & DjYwlx & "' and 单据编号='" & Djbh.Replace("'", "''") & "'" _
                   & " order by id"
            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)
            ' HasRows is checked before Read, so an unknown document number ends with a message
            ' and False instead of an exception.
            If Not dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            dr.Read()

            Sou_djbh = dr.Item("单据编号")
            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = dr.Item("日期")
            Me.cmbck.Text = dr.Item("仓库")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(dr.Item("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(dr.Item("单据备注"))
            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(dr.Item("制单人"))
            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(dr.Item("单据状态"))
            cmbjqr.Text = OC_DbFiledVal_Ret_StrVal(dr.Item("单位编号"))

            ' The Sou_ flags keep the approval and void state as loaded, and the working flags
            ' start equal to them.
            Me.Sou_Dj_Sh_Flag = dr.Item("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Me.Sou_Dj_ZF_Flag = dr.Item("作废")
            Me.Dj_ZF_Flag = Me.Sou_Dj_ZF_Flag

            Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(dr.Item("合计数量")).ToString(OC_format_Num)
            Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(dr.Item("合计重量")).ToString(OC_format_Num)
            Me.lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(dr.Item("合计成本金额")).ToString(LOA_Str_dj_xsd)
            '***************************************************************************************************

            If Me.DGV.YwDjTable.Dgv_Set_Rows_From_Djbh(DjYwlx, Djbh, Me.DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return (False)

            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次,生产日期,到期日期   from 业务单据明细 where 业务类型='" & DjYwlx & "' and 单据编号='" & Djbh.Replace("'", "''") & "'" _
                   & " order by id"

            If Not IsNothing(dr) Then dr.Close()
            CNmain.RunSql(SqlStr, dr)

            Do While dr.Read
                r += 1

                ' Each row is created through Add_row with the product code, and then the stored
                ' quantity, weight, cost, note and batch overwrite its cells.
                Me.DGV.YwDjTable.Add_row(Me.DGV, dr.Item("产品编号"), r, DjYwlx, "")
                Me.DGV.Rows(r).Cells("数量").Value = dr.Item("数量")
                Me.DGV.Rows(r).Cells("单品重量").Value = dr.Item("单品重量")
                Me.DGV.Rows(r).Cells("成本单价").Value = dr.Item("成本单价")
                Me.DGV.Rows(r).Cells("备注").Value = dr.Item("备注")
                Me.DGV.Rows(r).Cells("批次").Value = dr.Item("批次")

                ' Recomputes the row's derived values from the quantity just written, so the row
                ' totals match the stored figures.
                Me.Re_Cmp_RowVal(r, "数量")

                ' Production and expiry dates are loaded only for "借入". An unapproved document has
                ' its due date recomputed, while an approved one keeps the stored date.
                If Me.DjYwlx = "借入" Then
                    Me.DGV.Rows(r).Cells("生产日期").Value = dr.Item("生产日期")
                    Me.DGV.Rows(r).Cells("到期日期").Value = dr.Item("到期日期")
                    '未审核的,计算到期日期
                    If Me.Dj_Sh_Flag = False Then
                        Me.DGV.YwDjTable.cmp_dqrq(Me.DGV, r)
                    End If
                End If
            Loop

            load_ywdj_pic(DjYwlx, Djbh, UC_ywdj_pic_list1)
            set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is locked after loading so it cannot be edited.
            If Dj_ZF_Flag = True Then
                Lock_All()
            End If
            Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")

            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(dr) Then dr.Close()
            Re_Cmp_HjVal()
        End Try
    End Function


    ''' <summary>
    ''' Both branches print the same way, with the selection dialog shown and no fixed printer or
    ''' template.
    ''' </summary>
    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            Prn_Dj("", False, "")
        Else
            Prn_Dj("", False, "")
        End If
    End Sub

    ''' <summary>
    ''' 打印单据
    ''' </summary>
    ''' <param name="_PrinterName">从参数指定的名称打印，不调用打印选择</param>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False,
                      Optional ByVal _FrxFilename As String = "")
        ' The template name comes from DjYwlx. For example, "借出还回" uses LOC_Str_PrnFile_JCHH, and
        ' any other value leaves the name empty. The dialog appears only for normal printing with
        ' no printer name given. If it is cancelled, the method returns and Finally disposes it.
        ' When a printer name or edit mode is given, the dialog is disposed at once, and only the
        ' branches that do not read it are taken later.
        Dim frmprn As frmprndj = Nothing
        Dim rep As FastReport.Report = Nothing
        Try

            '判断是否要打印，求出打印文件名
            Dim Prn_Filename As String = ""
            Select Case DjYwlx
                Case "借入"
                    Prn_Filename = LOC_Str_PrnFile_JR
                Case "借入还回"
                    Prn_Filename = LOC_Str_PrnFile_JRHH
                Case "借出"
                    Prn_Filename = LOC_Str_PrnFile_JC
                Case "借出还回"
                    Prn_Filename = LOC_Str_PrnFile_JCHH
            End Select
            frmprn = New frmprndj(Me.DGV, Prn_Filename, DjYwlx)
            If _Edit_Flag = False And _PrinterName = "" Then ' 编辑打印模板时不提示
                If frmprn.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
                ' When the picture option is ticked, product picture paths are written into the
                ' grid before it is copied into the print data.
                If frmprn.chkpic.Checked Then cpbh_set_picpath_to_DGV(Me.DGV, True)
            Else
                frmprn.Dispose()
                frmprn = Nothing
            End If
            '建立打印的数据源
            Dim ds As New DataSet

            ' The report receives one DataSet with three tables: company info, a one-row header
            ' and the detail records. Template fields must use these table and column names.
            Dim DtGsxx As New DataTable
            DtGsxx.TableName = "公司信息"
            ds.Tables.Add(DtGsxx)
            '单头表
            Dim Dt_bill As New DataTable
            Dt_bill.TableName = "单据汇总"
            ds.Tables.Add(Dt_bill)
            '明细表
            Dim DtSource As New DataTable
            DtSource.TableName = "明细记录"
            ds.Tables.Add(DtSource)

            '填充数据
            Prn_Fill_Gsxx(DtGsxx)
            '单头表-------------------------
            Dt_Add_ColAndVal_Str(Dt_bill, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "制单姓名", MyYgxx.Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(Dt_bill, "经手人", Me.CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(Dt_bill, "经手人姓名", Me.CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(Dt_bill, "经手人部门", Me.CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(Dt_bill, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))

            Dt_Add_ColAndVal_Str(Dt_bill, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(Dt_bill, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "借取人或出借人", cmbjqr.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "数量合计", LBhjsl.Text)
            ' Unlike the other totals, the second quantity total is recalculated from the grid
            ' rather than taken from a label.
            Dt_Add_ColAndVal_Str(Dt_bill, "数量合计2", (DGV_SL2_hj(Me.DGV)).ToString(OC_format_Num))
            Dt_Add_ColAndVal_Str(Dt_bill, "成本合计", lbhjcb.Text)
            Dt_Add_ColAndVal_Str(Dt_bill, "重量合计", lbhjzl.Text)
            '明细表------------------------------
            Prn_Fill_Dgv_To_DataTable(DtSource, DGV, (LOC_Int_Prn_Emp_Row <> 0), "产品编号")
            rep = New FastReport.Report
            rep.RegisterData(ds)
            rep.PrintSettings.ShowDialog = False
            ' Edit mode opens the template named by _FrxFilename in the designer instead of
            ' printing.
            If _Edit_Flag Then
                rep.Load(_FrxFilename)
                rep.Design()
            Else
                rep.Load(Application.StartupPath & "\" & Prn_Filename)
                rep.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    ' For dialog printing, the template chosen in the dialog is loaded over the
                    ' default one, and the printer and copy count come from the dialog.
                    rep.Load(Application.StartupPath & "\" & frmprn.cmbprnfilename.Text)
                    rep.PrintSettings.Printer = frmprn.CmbPrinter.Text
                    rep.PrintSettings.Copies = frmprn.NUDcopierNum.Value
                    ' Preview mode shows the report and returns without calling Print.
                    If frmprn.Pre_Flag Then
                        rep.Show(True)
                        Return
                    End If
                Else
                    rep.PrintSettings.Printer = _PrinterName
                End If
                rep.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rep) Then rep.Dispose()
            If Not IsNothing(frmprn) Then frmprn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub
    '**************************************************************************************************************
    '================================================================================================
    '单据的保存，审核，作废操作
    '**************************************************************************************************************
    '================================================
    '保存按扭
    '------------------------------------------------
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled for the duration of the save so a second click cannot start
            ' another save. Finally re-enables it on every path.
            If Me.BtnSave.Enabled = False Then Exit Sub
            Me.BtnSave.Enabled = False

            '检测单据保存条件
            If Check_Save() = False Then Exit Sub
            ' Save_dj signals failure with an empty string. The form is cleared only after a
            ' successful save.
            If Me.Save_dj = "" Then Exit Sub
            '清空单据
            Me.Clear_val()
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(Me.CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks, in order: a document number, no repeated product code, an existing handler employee
    ''' code, at least one product row with quantity above zero, and a warehouse. The first failure
    ''' shows a message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try


            If Me.TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If
            If Mdl_公共子程序.Check_DGV_Re_Record(Me.DjYwlx, Me.DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If
            '判断工号是否存在
            If Not MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(Me.CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If
            '表身至少一条数据
            Dim Row_num As Boolean = False
            Dim Spbh As String
            Dim SL As Decimal
            For Each dgvrow As DataGridViewRow In DGV.Rows
                Spbh = dgvrow.Cells("产品编号").Value.ToString
                SL = 0
                ' Rows with an empty product code are skipped, so blank trailing rows neither fail
                ' the check nor count as content.
                If Spbh = "" Then Continue For
                '数量要求大于0
                If IsNumeric(dgvrow.Cells("数量").Value.ToString) Then SL = dgvrow.Cells("数量").Value.ToString
                If SL <= 0 Then : MessageBox.Show("第 " & dgvrow.Index + 1.ToString & " 行的产品的数量要求大于0！") : Return False
                End If
                Row_num = True
            Next
            If Not Row_num Then : MessageBox.Show("没有产品清单录入，不能保存！") : Return False
            End If
            '仓库
            If cmbck.Text = "" Then : MessageBox.Show("仓库不能为空！") : Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 一般业务单据的作废
    ''' </summary>
    ''' <param name="Djbh">单据编号</param>
    ''' <returns> True =作废成功 False=作废不成功</returns>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        ' Ts is True only while the transaction is open. Any Return False after BeginTransaction
        ' leaves it True, so Finally rolls the transaction back, and Commit clears it so the
        ' commit is kept.
        Dim Ts As Boolean = False '事务处理需要
        Dim dr As OleDb.OleDbDataReader = Nothing

        Try
            Dim sh_flag As Boolean

            ' A document that is already void is refused before any transaction starts. The
            ' approval state is also read beforehand, so a later check knows whether stock must be
            ' reversed.
            If Ywdj_Read_State(Djbh, DjYwlx, "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return (False)
            End If
            sh_flag = Ywdj_Read_State(Djbh, DjYwlx, "已审核") '原始审核状态

            CNmain.BeginTransaction()
            Ts = True
            '------已审核的要反审核---
            If sh_flag Then
                ' An approved document has its stock postings reversed inside the same
                ' transaction, so the reversal, the void flag and the history entry all commit or
                ' roll back together.
                If Me.Dj_UnDo(Djbh, "作废") = False Then Return (False)
            End If
            '-------写入作废状态-----
            If Not Ywdj_Set_State(Djbh, DjYwlx, "作废", True) Then Return (False)
            '------历史记录---------
            If Not Dj_Operation_History_Add(DjYwlx, Djbh, "作废单据", "") Then Return (False)

            CNmain.Commit()
            Ts = False

            Return (True)
        Catch ex As Exception
            If Ts Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return (False)
        Finally
            If Ts Then CNmain.Rollback()
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' 单据的记帐
    ''' </summary>
    ''' <param name="djbh">单据编号</param>
    ''' <param name="Work_Type">动作(如设置为审核，作废性质)</param>
    ''' <param name="Check_FKC_Flag">是否需要进行负库存检查的flag,true要检查，false不检查</param>
    ''' <returns> True =记帐成功 </returns>
    Private Function Dj_Do(ByVal djbh As String, ByVal Work_Type As String, ByVal Check_FKC_Flag As Boolean)
        ' Posts one document to stock. It re-reads the saved document rather than the grid,
        ' optionally checks for negative stock, and then builds one Sp.Kcdtb_Arr entry per detail
        ' record, each written by kcdtb_add_And_AddKcSL. The first failed write returns False, and
        ' rows already written are left for the caller's transaction to handle.
        Try
            Dim frmdj As New frmFrom_djbh_in(DjYwlx)
            frmdj.Read_Dj(djbh, DjYwlx)

            ' Rec_num is the last detail index, with -1 meaning nothing was read. ReDim below
            ' therefore gives Rec_num+1 slots; for example, 3 detail rows give Rec_num 2 and slots
            ' 0 to 2.
            If frmdj.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，操作失败！")
                Return (False)
            End If
            If Check_FKC_Flag Then
                ' The fourth argument is True for "借出" and "借入还回", the types whose quantities are
                ' negated below.
                If Not Sp.SPKC_Check_FKC(frmdj.Spbh, frmdj.SL, frmdj.Ret_ck, IIf(DjYwlx = "借出" Or DjYwlx = "借入还回", True, False)) Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Type & "】，操作失败！")
                    Return (False)
                End If
            End If
            ReDim Sp.Kcdtb_Arr(frmdj.Rec_num)
            '检查dgv中的编号是否有不符合要求，有则报错
            If Not Check_Dgv_Cpbh_Exist(Nothing, frmdj.Spbh) Then Return (False)

            Dim SL As Decimal
            Dim JE As Decimal
            For i As Integer = 0 To frmdj.Rec_num
                SL = frmdj.SL(i)
                JE = frmdj.JE(i)
                ' "借入" and "借出还回" keep their signs, while "借出" and "借入还回" are negated. For
                ' example, a "借出" row with quantity 5 and amount 50 is posted as -5 and -50. The
                ' cost fields then copy the signed values.
                Select Case DjYwlx
                    Case "借入", "借出还回"

                    Case "借出", "借入还回"
                        SL = SL * -1
                        JE = JE * -1
                End Select
                Sp.Kcdtb_Arr(i).Ywlx = DjYwlx
                Sp.Kcdtb_Arr(i).Djbh = djbh
                Sp.Kcdtb_Arr(i).Dwlx = ""
                Sp.Kcdtb_Arr(i).Dwlx_dwbh = ""
                Sp.Kcdtb_Arr(i).Dwlx_dwmc = frmdj.Ret_Dwbh
                Sp.Kcdtb_Arr(i).Rq = frmdj.Ret_Rq
                Sp.Kcdtb_Arr(i).Ck = frmdj.Ret_ck
                Sp.Kcdtb_Arr(i).Cpbh = frmdj.Spbh(i)
                Sp.Kcdtb_Arr(i).Sl = SL
                Sp.Kcdtb_Arr(i).Dj = frmdj.Dj(i)
                Sp.Kcdtb_Arr(i).Je = JE
                Sp.Kcdtb_Arr(i).Cbdj = Sp.Kcdtb_Arr(i).Dj
                Sp.Kcdtb_Arr(i).Cbje = Sp.Kcdtb_Arr(i).Je
                Sp.Kcdtb_Arr(i).Gh = frmdj.Ret_ZDR
                Sp.Kcdtb_Arr(i).Jqbh = frmdj.Ret_Jqbh
                Sp.Kcdtb_Arr(i).PC = frmdj.PC(i)
                Sp.Kcdtb_Arr(i).Scrq = frmdj.Scrq(i)
                Sp.Kcdtb_Arr(i).Dqrq = frmdj.Dqrq(i)

                If Not Sp.kcdtb_add_And_AddKcSL(Sp.Kcdtb_Arr(i)) Then
                    Return (False)
                End If
            Next
            Return (True)
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbCrLf & ex.Message)
            Return (False)
        End Try
    End Function
    ''' <summary>
    ''' 单据的撤帐
    ''' </summary>
    ''' <param name="djbh">单据编号</param>
    ''' <param name="Work_Type">动作(如设置为反审核，作废性质)</param>
    ''' <returns> True =撤帐成功 </returns>
    Private Function Dj_UnDo(ByVal djbh As String, ByVal Work_Type As String)
        ' Reverses a document's stock postings. It re-reads the document, runs the stock check
        ' with the direction opposite to Dj_Do, and deletes its postings with
        ' kcdtb_del_And_DecKcSL. For example, undoing a "借入" removes stock it had added, so the
        ' fourth argument is True there and False for "借出" and "借入还回".
        Try
            Dim frmdj As New frmFrom_djbh_in("")
            frmdj.Read_Dj(djbh, DjYwlx)

            If frmdj.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return (False)
            End If
            If Not Sp.SPKC_Check_FKC(frmdj.Spbh, frmdj.SL, frmdj.Ret_ck, IIf(Not (DjYwlx = "借出" Or DjYwlx = "借入还回"), True, False)) Then
                MessageBox.Show("单据:" & djbh & ",【" & Work_Type & "】，操作失败！")
                Return (False)
            End If
            ' The shared array is resized even though the reversal below works from the document
            ' number and type.
            ReDim Sp.Kcdtb_Arr(frmdj.Rec_num)
            '检查dgv中的编号是否有不符合要求，有则报错
            If Not Check_Dgv_Cpbh_Exist(Nothing, frmdj.Spbh) Then Return (False)

            If Not Sp.kcdtb_del_And_DecKcSL(djbh, DjYwlx) Then Return (False)

            Return (True)
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" & vbCrLf & ex.Message)
            Return (False)
        End Try
    End Function
    '------------------------------------------------
End Class
