' Loads an arrival document of business type "外加工到货单" from the 业务单据 header table and the 业务单据明细
' detail table into the form. It also prints the document through FastReport, validates and saves
' it, and moves it between the approved and voided states. Load_Dj fills the header controls and
' then the grid, and sets the shared flags Sou_Dj_Sh_Flag/Dj_Sh_Flag and
' Sou_Dj_ZF_Flag/Dj_ZF_Flag, which decide the visible panels and buttons. Prn_Dj builds its data
' from the controls on screen, not from the stored record. Dj_ZF, Dj_CXZF and DJ_SH each check the
' stored state, then run Dj_UNDo or Dj_Do, the state change and a history entry inside one CNmain
' transaction, and commit only if every step returns True.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJ
Imports lanrinia.Fastreport_Prn
Partial Public Class frmyw_wjgdhd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False for a null or empty number, a missing header row, a failed grid fill or any
    ''' exception. With Copy_Flag True it copies the supplier, handler, remarks, status and lines,
    ''' but keeps the form's own number and dates and leaves the copy unapproved and not voided.
    ''' </summary>
    Public Function Load_Dj(Djbh As String, Copy_Flag As Boolean) As Boolean
        If Djbh Is Nothing Then Djbh = ""
        ' This check runs before the Try, so the Finally block that recomputes totals and sets
        ' btncreat_wjgysd is skipped on an empty number.
        If Djbh = "" Then Return False

        ' The grid columns must exist before Dgv_Set_Rows_From_Djbh and Add_row write cells by
        ' column name.
        If DGV.DataSource Is Nothing Then
            Dgv_init()
        End If

        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim R As Integer = -1
        Try
            ' Single quotes in Djbh are doubled, so a number such as A'1 becomes 'A''1' inside the
            ' SQL literal and cannot end it early.
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量 ,生产状态,经手人,制单人,交货日期, " & _
                "单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人,生产任务单_单据编号" & _
                " from 业务单据 where 业务类型='外加工到货单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(Dr) Then Dr.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, Dr)
            If Not Dr.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If

            ' Only one Read is done, so only the first header row is used; "order by id" makes
            ' that the row with the lowest id.
            Dr.Read()
            If Not Copy_Flag Then
                Sou_djbh = Dr("单据编号")
                TxtDjbh.Text = Sou_djbh
                DTPrq.Value = Dr("日期")
                DTPjhrq.Value = Dr("交货日期")
            End If
            Uc_Gys1.SetBh(Dr("单位编号").ToString)
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(Dr("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(Dr("制单人"))
            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(Dr("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(Dr("生产任务单_单据编号"))

            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(Dr("合计重量")).ToString(OC_format_Num)

            ' In copy mode Sou_Dj_Sh_Flag and Sou_Dj_ZF_Flag are reset, since the copy is a new
            ' unapproved draft.
            If Copy_Flag Then
                Sou_Dj_Sh_Flag = False
                Sou_Dj_ZF_Flag = False
                Me.Dj_Sh_Flag = False
                Me.Dj_ZF_Flag = False
            Else
                ' These values are taken straight from the stored booleans, and both the Sou_ and
                ' Me. copies are kept equal here.
                Sou_Dj_Sh_Flag = Dr("已审核")
                Me.Dj_Sh_Flag = Sou_Dj_Sh_Flag
                Sou_Dj_ZF_Flag = Dr("作废")
                Me.Dj_ZF_Flag = Sou_Dj_ZF_Flag
                cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送给业务"))
                cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送备注"))
                ' The approval, push and void details are filled only for an approved document.
                ' The void panel sits inside this branch, so it appears only when the document is
                ' both approved and voided.
                If Me.Dj_Sh_Flag Then
                    Pansendstate.Visible = True
                    lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(Dr("状态更新日期"))
                    lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("推送接收日期"))
                    Pansh.Visible = True
                    lbshrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核日期"))
                    lbshr.Text = OC_DbFiledVal_Ret_StrVal(Dr("审核人"))
                    If Me.Dj_ZF_Flag Then
                        Panzf.Visible = True
                        lbzfr.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废人"))
                        lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(Dr("作废日期"))
                    End If
                    ' A date text is reformatted with OC_format_Date only when it parses as a
                    ' date; any other text is left as read.
                    If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                    If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                    If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                    If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If

            ' A False result ends loading before any detail line is added. The Finally block still
            ' runs afterwards.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("外加工到货单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量 ,单品重量,备注,订单单据编号   " & _
            "from 业务单据明细 where 业务类型='外加工到货单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(Dr) Then Dr.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, Dr)

            ' R starts at -1, so the first detail row goes to grid index 0. Three detail rows fill
            ' indexes 0, 1 and 2, and each row is recomputed from 到货数量 right after its values are
            ' set.
            Do While Dr.Read
                R += 1
                DGV.YwDjTable.Add_row(DGV, Dr("产品编号"), R, "外加工到货单", Uc_Gys1.GetBh())
                DGV.Rows(R).Cells("到货数量").Value = Dr("数量")
                DGV.Rows(R).Cells("备注").Value = Dr("备注")
                DGV.Rows(R).Cells("单品重量").Value = Dr("单品重量")
                Re_Cmp_RowVal(R, "到货数量")
            Loop
            ' Pictures are loaded under the source Djbh but then tied to TxtDjbh.Text. In copy
            ' mode that is the form's own number, not the source number.
            ywdj_pic.load_ywdj_pic("外加工到货单", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided document is opened read-only.
            If Me.Dj_ZF_Flag Then
                Lock_All()
            End If
            Me.btnchg.Visible = Me.Dj_Sh_Flag   '经过还原后的单据 解除锁定后才可以修改  增加这个按钮
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True

        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(Dr) Then Dr.Close()
            ' Totals and the visibility of btncreat_wjgysd are set on every exit after the Try
            ' starts, including failures, using whatever flags held at that point.
            Re_Cmp_HjVal()

            ' The button is shown only for an approved, non-voided source and hidden otherwise.
            btncreat_wjgysd.Visible = Me.Sou_Dj_Sh_Flag And Not Me.Sou_Dj_ZF_Flag
        End Try
    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' There are three modes. With no printer and no edit flag it shows the settings dialog. With a
    ''' printer name it prints straight to that printer using the default layout file. With
    ''' _Edit_Flag it opens _FrxFilename in the designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional _Edit_Flag As Boolean = False, Optional _FrxFilename As String = "")
        Dim Frm_prnset As frmprndj = Nothing
        Dim Report As FastReport.Report = Nothing
        Try
            Frm_prnset = New frmprndj(Me.DGV, LOC_Str_PrnFile_wjgdhd, "外加工到货单")
            If _Edit_Flag = False And _PrinterName = "" Then
                If Frm_prnset.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                If Frm_prnset.chkpic.Checked = True Then
                    cpbh_set_picpath_to_DGV(Me.DGV, True)   '设置产品编号为答单据明细中
                End If
            Else
                ' In direct-print and edit modes the dialog is never shown, so it is disposed at
                ' once.
                Frm_prnset.Dispose()
                Frm_prnset = Nothing
            End If

            ' The report template binds to these tables by name through RegisterData, so renaming
            ' a table or column breaks that binding.
            Dim Dst As New DataSet
            Dim Dt_Gsxx As New DataTable
            Dim Dt_Gysxx As New DataTable
            Dim Dt_Dj As New DataTable
            Dim Dt_Dj_Mx As New DataTable

            Dt_Gsxx.TableName = "公司信息"
            Dst.Tables.Add(Dt_Gsxx)
            Dt_Gysxx.TableName = "供应商信息"
            Dst.Tables.Add(Dt_Gysxx)
            Dt_Dj.TableName = "单据汇总"
            Dst.Tables.Add(Dt_Dj)
            Dt_Dj_Mx.TableName = "明细记录"
            Dst.Tables.Add(Dt_Dj_Mx)


            Prn_Fill_Gsxx(Dt_Gsxx)
            Prn_Fill_Gysxx(Dt_Gysxx, Uc_Gys1.GetBh)

            Dt_Add_ColAndVal_Str(Dt_Dj, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(Dt_Dj, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(Dt_Dj, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(Dt_Dj, "经手人", CmbJsr.GetGh())
            Dt_Add_ColAndVal_Str(Dt_Dj, "经手人姓名", CmbJsr.GetXm())
            Dt_Add_ColAndVal_Str(Dt_Dj, "经手人部门", CmbJsr.GetBm())
            Dt_Add_ColAndVal_Str(Dt_Dj, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(Dt_Dj, "生产任务单号", txtscrwdh.Text)
            ' 是否作废 is blank unless the form's void flag is set.
            Dt_Add_ColAndVal_Str(Dt_Dj, "是否作废", IIf(Me.Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(Dt_Dj, "制单日期", Me.DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(Dt_Dj, "交货日期", Me.DTPjhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(Dt_Dj, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(Dt_Dj, "数量合计", LBhjsl.Text)

            Prn_Fill_Dgv_To_DataTable(Dt_Dj_Mx, Me.DGV, (LOC_Int_Prn_Emp_Row <> 0), "产品编号")
            Report = New FastReport.Report
            Report.RegisterData(Dst)
            ' With ShowDialog False, Print goes straight to the configured printer without asking.
            Report.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                Report.Load(_FrxFilename)
                Report.Design()
            Else
                Report.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_wjgdhd)
                Report.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    ' In dialog mode the layout chosen there replaces the default loaded just
                    ' before, and the printer and copy count come from the dialog too.
                    Report.Load(Application.StartupPath & "\" & Frm_prnset.cmbprnfilename.Text)
                    Report.PrintSettings.Printer = Frm_prnset.CmbPrinter.Text
                    Report.PrintSettings.Copies = Frm_prnset.NUDcopierNum.Value

                    ' Preview shows the report modally and ends without printing. The Finally
                    ' block still disposes the report and the dialog.
                    If Frm_prnset.Pre_Flag Then
                        Report.Show(True)
                        Exit Sub
                    End If
                Else
                    Report.PrintSettings.Printer = _PrinterName
                End If
                Report.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            If Report IsNot Nothing Then Report.Dispose()
            If Frm_prnset IsNot Nothing Then Frm_prnset.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is disabled during the save so repeated clicks are ignored, and it is re-enabled
    ''' in Finally even on failure. The form is cleared only when Save_dj returns a non-empty
    ''' string.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            If Save_dj() <> "" Then
                Clear_val()   '清空
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' The checks run in this order: supplier exists, supplier not stopped, document number
    ''' present, handler exists, no repeated product, and every line with a product has a quantity
    ''' above 0. At least one such line is required, and the first failure shows its message and
    ''' stops the save.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If

            If Gys.Check_Stop_gysbh_FLag(Uc_Gys1.GetBh()) Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Uc_Gys1.cmbgys.Focus()
                Return False
            End If

            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return Nothing
            End If
            If Check_Gh_Exist(Me.CmbJsr.GetGh()) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            If Check_DGV_Re_Record("外加工到货单", Me.DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim Dj_Flag As Boolean = False
            For Each DR As DataGridViewRow In DGV.Rows
                Dim Pdm As String = DR.Cells("产品编号").Value.ToString
                Dim Hsl As Decimal = 0
                ' Rows with a blank product code are skipped and do not count as entered lines.
                If Pdm = "" Then Continue For
                ' A non-numeric quantity leaves Hsl at 0 and is rejected. For example, "abc" on
                ' grid index 2 is reported as row 3.
                If IsNumeric(DR.Cells("到货数量").Value.ToString) Then Hsl = DR.Cells("到货数量").Value.ToString
                If Hsl <= 0 Then
                    MessageBox.Show("第 " & (DR.Index + 1).ToString + " 行的产品的到货数量要求大于0！")
                    Return False
                End If

                Dj_Flag = True
            Next
            If Dj_Flag = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refuses a document that is already voided. Inside a transaction it reverses the document's
    ''' effects through Dj_UNDo, sets 作废 to True and logs "作废单据". Any False result leaves Trans_Flag
    ''' True, so the Finally block rolls back.
    ''' </summary>
    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False
        Dj_ZF = False
        Try
            If Ywdj_Read_State(Djbh, "外加工到货单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            Trans_Flag = True
            If Dj_UNDo(Djbh) = False Then
                Return False
            End If

            If Ywdj_Set_State(Djbh, "外加工到货单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("外加工到货单", Djbh, "作废单据", "") = False Then Return False

            ' Trans_Flag is cleared after the commit so the Finally block does not roll back
            ' committed work.
            CNmain.Commit()
            Trans_Flag = False

            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()

            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirrors Dj_ZF. It requires a voided document, reapplies its effects through Dj_Do with True
    ''' as the second argument, sets 作废 back to False and logs "撤消作废", all in one transaction.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False
        Dj_CXZF = False
        Try
            If Ywdj_Read_State(Djbh, "外加工到货单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            Trans_Flag = True
            If Dj_Do(Djbh, True) = False Then
                Return False
            End If
            If Ywdj_Set_State(Djbh, "外加工到货单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("外加工到货单", Djbh, "撤消作废", "") = False Then Return False

            If Trans_Flag Then CNmain.Commit()
            Trans_Flag = False
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' The permission check always runs first. The void and approved checks run only when
    ''' Check_Dj_State_Flag is True, and Check_FKC_Flag is passed on to Dj_Do unchanged.
    ''' </summary>
    Public Function DJ_SH(ByVal Djbh As String, ByVal Prompt_Sh_Select_Window_Flag As Boolean, ByVal Check_Dj_State_Flag As Boolean, ByVal Check_FKC_Flag As Boolean) As Boolean
        Dim dr As OleDb.OleDbDataReader = Nothing
        Dim Trans_Flag As Boolean = False
        DJ_SH = False
        Try
            If OC_Check_Ygqx("外加工到货单_存为正式单", True, "") = False Then
                Return False
            End If
            If Check_Dj_State_Flag Then
                If Ywdj_Read_State(Djbh, "外加工到货单", "作废") = True Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "外加工到货单", "已审核") = True Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            Trans_Flag = True
            ' Dj_Do, the state flag and the history entry succeed or fail together, because a
            ' False from any of them returns before Commit and the Finally rolls back.
            If Dj_Do(Djbh, Check_FKC_Flag) = False Then Return False
            If Ywdj_Set_State(Djbh, "外加工到货单", "已审核", True) = False Then Return False
            If Dj_Operation_History_Add("外加工到货单", Djbh, "审核单据", "") = False Then Return False

            CNmain.Commit()
            Trans_Flag = False
            ' Creat_wjgysd runs after the commit and outside the transaction. If it throws, the
            ' Catch shows a failure and returns False, but the approval is already stored and is
            ' not rolled back, since Trans_Flag is False.
            Creat_wjgysd(Djbh)
            Return True
        Catch ex As Exception
            If Trans_Flag Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Trans_Flag Then CNmain.Rollback()
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function
End Class
